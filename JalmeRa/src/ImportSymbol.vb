Imports VestLocalization
''' <summary>
''' Dialog state is kept in keyed VB Collections, which are 1-based. mvarSelectedItems and
''' mvarSelectedSymbolImages are always added to and removed from together under the same key (the
''' list item's Tag), so their orders stay aligned.
''' </summary>
Public Class ImportSymbol
    ''' <summary>
    ''' Symbols already in the target library, keyed by Tag. Matching items are hidden from the
    ''' available list.
    ''' </summary>
    Private mvarSymbolsInLibrary As Collection
    Private mvarSelectedItems As Collection
    Private mvarSelectedSymbolImages As Collection
    Private mvarLibraryName As String
    ''' <summary>
    ''' Owned by the dialog and rebuilt from mvarSelectedSymbolImages whenever the selection
    ''' changes. Image index i-1 belongs to the i-th entry of mvarSelectedItems.
    ''' </summary>
    Private ImageListSelectedSymbols As ImageList
    ''' <summary>
    ''' Largest thumbnail width and height seen in any folder so far. Both start at 0 and only ever
    ''' grow, so every selected symbol is redrawn onto one common canvas size.
    ''' </summary>
    Private SelImageWidth As Integer
    Private SelImageHeight As Integer
    ''' <summary>
    ''' Shared across all instances. It must be set through SetResourceManager before any
    ''' ImportSymbol is constructed, because the constructor calls it.
    ''' </summary>
    Private Shared oResManager As ResManager

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    ''' <summary>
    ''' The keys (Tags) of the symbols the user chose. The collection is recreated on every Load, so
    ''' read it after the dialog closes and before it is shown again.
    ''' </summary>
    Public ReadOnly Property SelectedSymbols() As Collection
        Get
            Return mvarSelectedItems
        End Get
    End Property

    ''' <summary>
    ''' Creating the collections here, rather than in the constructor, means every showing of the
    ''' dialog starts with an empty selection.
    ''' </summary>
    Private Sub ImportSymbol_Load(sender As Object, e As EventArgs) Handles Me.Load
        ImageListSelectedSymbols = New ImageList
        mvarSelectedSymbolImages = New Collection
        ListViewSelectedSymbols.LargeImageList = ImageListSelectedSymbols

        'remove previous symbols selected by the user
        '------------------------------------
        mvarSelectedItems = New Collection
        'display parent library name
        '-------------------------
        lblParentLibrary.Text = mvarLibraryName
        'populate libraries and folders
        '------------------------------------
        PopulateLibrary()
        tsbAddSymbols.Enabled = False
        tsmAddSymbols.Enabled = False
        tsbRemove.Enabled = False
        tsmRemove.Enabled = False
    End Sub

    ''' <summary>
    ''' ParentLibrary must not be Nothing, because PopulateLibrary calls Trim on it. Control texts,
    ''' including context menu items, are localised right after InitializeComponent so the resource
    ''' lookup sees the designer-created controls.
    ''' </summary>
    Public Sub New(ByVal ParentLibrary As String, ByVal SymbolsInLibrary As Collection)
        InitializeComponent()
        mvarLibraryName = ParentLibrary
        mvarSymbolsInLibrary = SymbolsInLibrary
        oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)
        oResManager.UpdateContexControls(ContextMenuSelected)
        oResManager.UpdateContexControls(ContextMenuSymbols)
    End Sub

    Public Sub PopulateLibrary()
        Dim LibraryId As Integer
        Dim GenDB As New HyDrawDataManger.HyDrawGenData("")
        LibraryId = GenDB.GetLibraryID(mvarLibraryName)
        GenDB.Dispose()
        GenDB = Nothing
        ' A blank library name leaves the tree and the available list untouched.
        If Not mvarLibraryName.Trim = String.Empty Then
            ListViewHyDwExplorer.Items.Clear()
            PopulateDefaultTreeView(TreeViewHyDwExplorer, mvarLibraryName)
        End If
        ' Starting with no selected node means nothing is listed until the user clicks a folder.
        ' It also keeps removeSelectedSymbols from refreshing a folder the user never opened.
        TreeViewHyDwExplorer.SelectedNode = Nothing
    End Sub

   
    Private Sub TreeViewHyDwExplorer_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeViewHyDwExplorer.NodeMouseClick

        ' The node's Tag carries the integer folder ID that ViewPageDetails expects.
        ViewPageDetails(e.Node.Tag)

    End Sub

    ''' <summary>
    ''' Looks up the catalogue for the parent library, loads the symbols of one folder and hands
    ''' them to ShowSymbols. The available list is rebuilt, so its selection is gone and Add is
    ''' disabled again.
    ''' </summary>
    Public Sub ViewPageDetails(ByVal NodeID As Integer)
        Dim tmpDataLibrary As String = String.Empty
        Dim tmpDBPath As String = String.Empty
        GetDatabaseNamebyLibraryName(mvarLibraryName, tmpDataLibrary, tmpDBPath)
        Dim MLibHyDraw As HyDrawDataManger.LibrariesData
        MLibHyDraw = New HyDrawDataManger.LibrariesData(tmpDBPath, String.Empty)
        Dim MyDTable As DataTable
        MyDTable = MLibHyDraw.GetSymbolListForNodeID(NodeID)
        ShowSymbols(MyDTable)
        MLibHyDraw.Dispose()
        MLibHyDraw = Nothing
        tsbAddSymbols.Enabled = False
        tsmAddSymbols.Enabled = False
    End Sub

    ''' <summary>
    ''' A count of 0 means show every row. Missing columns fall back to an empty name, an empty path
    ''' or display order 0 instead of failing the row.
    ''' </summary>
    Private Sub ShowSymbols(ByVal SymbolsDataTable As DataTable, Optional ByVal numberofSymbolsToShow As Integer = 0)
        Dim Item As Integer = -1
        Dim MSymbolList As CSymbolList = New CSymbolList
        Dim DrawingName As String
        Dim DisplayName As String = String.Empty
        Dim DisplayOrder As Integer
        If numberofSymbolsToShow = 0 Then numberofSymbolsToShow = SymbolsDataTable.Rows.Count
        If SymbolsDataTable.Rows.Count > 0 Then

            For I = 0 To numberofSymbolsToShow - 1

                Try
                    DrawingName = SymbolsDataTable.Rows(I)("DrawingName")
                Catch ex As Exception
                    DrawingName = ""
                End Try

                Dim DrawingPath As String
                Try
                    DrawingPath = SymbolsDataTable.Rows(I)("Path")
                Catch ex As Exception
                    DrawingPath = ""
                End Try

                Try
                    DisplayOrder = SymbolsDataTable.Rows(I)("DisplayOrder")
                Catch ex As Exception
                    DisplayOrder = 0
                End Try
                ' Item runs 0, 1, 2 and so on, giving each row its own slot in the CSymbolList.
                Item = Item + 1
                MSymbolList.DrawingName(Item) = DrawingName
                MSymbolList.DrawingPath(Item) = DrawingPath
                MSymbolList.DisplayOrder(Item) = DisplayOrder

            Next
            PopulateLVWithModelCode(MSymbolList, ListViewHyDwExplorer, mvarLibraryName, True)
            ' Widening SelImageWidth/Height here lets thumbnails taken from this folder fit the
            ' selected list without scaling. For example, 48x48 after an earlier 32x32 folder
            ' makes the canvas 48x48.
            If ListViewHyDwExplorer.LargeImageList.ImageSize.Width > SelImageWidth Then
                SelImageWidth = ListViewHyDwExplorer.LargeImageList.ImageSize.Width
            End If
            If ListViewHyDwExplorer.LargeImageList.ImageSize.Height > SelImageHeight Then
                SelImageHeight = ListViewHyDwExplorer.LargeImageList.ImageSize.Height
            End If

        Else
            ListViewHyDwExplorer.Items.Clear()
        End If
        ' Runs on both branches, so the Select All state is also refreshed when the folder is
        ' empty.
        RemoveSelectedAndExistingSymbols()
    End Sub
    ''' <summary>
    ''' Hides items the user has already picked and items the target library already contains. If
    ''' nothing is left, Select All is disabled.
    ''' </summary>
    Private Sub RemoveSelectedAndExistingSymbols()
        For Each lv As ListViewItem In ListViewHyDwExplorer.Items.Cast(Of ListViewItem).ToArray()
            If mvarSelectedItems.Contains(lv.Tag) Then
                ListViewHyDwExplorer.Items.Remove(lv)
            End If
        Next
        For Each lv As ListViewItem In ListViewHyDwExplorer.Items.Cast(Of ListViewItem).ToArray()
            If mvarSymbolsInLibrary.Contains(lv.Tag) Then
                ListViewHyDwExplorer.Items.Remove(lv)
            End If
        Next
        If ListViewHyDwExplorer.Items.Count = 0 Then 'user has selected all the items that can be imported, thus reset select button
            tsbSelect.Enabled = False
            tsmSelect.Enabled = False
        Else
            tsbSelect.Enabled = True
            tsmSelect.Enabled = True
        End If
    End Sub
    Private Sub tsbAddSymbols_Click(sender As Object, e As EventArgs) Handles tsbAddSymbols.Click, tsmAddSymbols.Click
        For Each li As ListViewItem In ListViewHyDwExplorer.SelectedItems
            ' The Contains check prevents Collection.Add from raising a duplicate-key error. The
            ' item is still removed from the available list either way.
            If Not mvarSelectedItems.Contains(li.Tag) Then
                mvarSelectedItems.Add(li.Tag, li.Tag)
                ' Copies the thumbnail from the source list's ImageList at the item's ImageIndex,
                ' so the selected list no longer depends on the available list's images.
                mvarSelectedSymbolImages.Add(li.ImageList.Images(li.ImageIndex), li.Tag)
            End If
            ListViewHyDwExplorer.Items.Remove(li)
        Next
        UpdateSelectedItemImages()
        ListViewSelectedSymbols.LargeImageList = ImageListSelectedSymbols 'assign selected smbol images to lsitview
        ' Resets the Select All button to its initial Tag and localised text after the available
        ' items have been moved.
        tsbSelect.Tag = 0
        tsbSelect.Text = oResManager.GetString("SelectAll")
        tsbAddSymbols.Enabled = False
        tsmAddSymbols.Enabled = False
    End Sub

    Private Sub ListViewHyDwExplorer_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ListViewHyDwExplorer.ItemCheck
        If ListViewHyDwExplorer.CheckedItems.Count > 1 Then
            tsbAddSymbols.Enabled = True
            tsmAddSymbols.Enabled = True
        Else
            If e.NewValue = CheckState.Checked Then
                tsbAddSymbols.Enabled = True
                tsmAddSymbols.Enabled = True
            Else
                tsbAddSymbols.Enabled = False
                tsmAddSymbols.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is what enables Add. Selecting items with Select All triggers it for each item.
    ''' </summary>
    Private Sub ListViewHyDwExplorer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewHyDwExplorer.SelectedIndexChanged
        If ListViewHyDwExplorer.SelectedItems.Count > 0 Then
            tsbAddSymbols.Enabled = True
            tsmAddSymbols.Enabled = True
        Else
            tsbAddSymbols.Enabled = False
            tsmAddSymbols.Enabled = False
        End If
    End Sub

    Private Sub tsbSelect_Click(sender As Object, e As EventArgs) Handles tsbSelect.Click, tsmSelect.Click
        If ListViewHyDwExplorer.Items.Count = 0 Then Exit Sub
        For Each lvi As ListViewItem In ListViewHyDwExplorer.Items
            lvi.Selected = True
        Next lvi
    End Sub

    Private Sub TreeViewHyDwExplorer_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeViewHyDwExplorer.AfterSelect

    End Sub

    ''' <summary>
    ''' Clears both the list and its images, then rebuilds them so image indices match
    ''' mvarSelectedItems positions again. Each image is drawn at the top-left of a SelImageWidth x
    ''' SelImageHeight canvas. Oversized images are shrunk by the smaller of the two ratios so the
    ''' aspect is kept.
    ''' </summary>
    Private Sub UpdateSelectedItemImages()
        ListViewSelectedSymbols.Items.Clear()
        ImageListSelectedSymbols.Images.Clear()
        ImageListSelectedSymbols.ImageSize = New Size(SelImageWidth, SelImageHeight)
        For Each img As Image In mvarSelectedSymbolImages
            Dim SelImage As New Bitmap(SelImageWidth, SelImageHeight)
            Dim g As Graphics = Graphics.FromImage(SelImage)
            If img.Width <= SelImageWidth And img.Height <= SelImageHeight Then
                g.DrawImage(img, 0, 0)
            Else
                ' Example: a 48x32 canvas and a 96x40 image give 48/96 = 0.5 and 32/40 = 0.8. The
                ' 0.5 ratio is kept and the image is drawn at 47x19.
                Dim ScaleRatio As Double = SelImageWidth / img.Width
                If ScaleRatio > (SelImageHeight / img.Height) Then
                    ScaleRatio = (SelImageHeight / img.Height)
                End If
                g.DrawImage(img, 0, 0, CInt(img.Width * ScaleRatio) - 1, CInt(img.Height * ScaleRatio) - 1)
            End If
            g.Dispose()
            ImageListSelectedSymbols.Images.Add(SelImage)
        Next
        ' Item i uses image i-1, which relies on both collections sharing order, since Collection
        ' is 1-based and ImageList is 0-based.
        For i = 1 To mvarSelectedItems.Count
            Dim lv As New ListViewItem("", i - 1)
            lv.Tag = mvarSelectedItems(i)
            ListViewSelectedSymbols.Items.Add(lv)
        Next
    End Sub

    Private Sub tsbRemove_Click(sender As Object, e As EventArgs) Handles tsbRemove.Click, tsmRemove.Click
        removeSelectedSymbols()
    End Sub

    Private Sub removeSelectedSymbols()
        If ListViewSelectedSymbols.SelectedItems.Count > 0 Then
            For Each li As ListViewItem In ListViewSelectedSymbols.SelectedItems
                ' Removing from both collections by the same key keeps the image order aligned
                ' with the item order.
                mvarSelectedSymbolImages.Remove(li.Tag)
                mvarSelectedItems.Remove(li.Tag)
            Next
        End If
        UpdateSelectedItemImages()
        ListViewSelectedSymbols.LargeImageList = ImageListSelectedSymbols 'assign selected smbol images to lsitview
        tsbRemove.Enabled = False
        tsmRemove.Enabled = False
        ' Reloading the open folder brings the removed symbols back into the available list.
        ' Symbols still selected, or already in the library, stay hidden.
        If Not TreeViewHyDwExplorer.SelectedNode Is Nothing Then
            ViewPageDetails(TreeViewHyDwExplorer.SelectedNode.Tag)
        End If

    End Sub

    Private Sub ListViewSelectedSymbols_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListViewSelectedSymbols.KeyPress

    End Sub

    Private Sub ListViewSelectedSymbols_KeyUp(sender As Object, e As KeyEventArgs) Handles ListViewSelectedSymbols.KeyUp
        If e.KeyCode = Keys.Delete Then
            removeSelectedSymbols()
        End If
    End Sub

    Private Sub ListViewSelectedSymbols_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewSelectedSymbols.SelectedIndexChanged
        If ListViewSelectedSymbols.SelectedItems.Count > 0 Then
            tsbRemove.Enabled = True
            tsmRemove.Enabled = True
        Else
            tsbRemove.Enabled = False
            tsmRemove.Enabled = False
        End If
    End Sub

    Private Sub TreeViewHyDwExplorer_DrawNode(sender As Object, e As DrawTreeNodeEventArgs) Handles TreeViewHyDwExplorer.DrawNode
        ' Only a state exactly equal to Selected gets highlight colours. Every other state,
        ' including combined flags, is reset to window colours. Both branches still let the
        ' default renderer draw the text.
        ' A colour is set only when it changes, since setting one repaints the node.
        If e.State = TreeNodeStates.Selected Then
            e.DrawDefault = True
            If e.Node.ForeColor <> SystemColors.HighlightText Then e.Node.ForeColor = SystemColors.HighlightText
            If e.Node.BackColor <> SystemColors.Highlight Then e.Node.BackColor = SystemColors.Highlight
        Else
            If e.Node.ForeColor <> SystemColors.WindowText Then e.Node.ForeColor = SystemColors.WindowText
            If e.Node.BackColor <> SystemColors.Window Then e.Node.BackColor = SystemColors.Window
            e.DrawDefault = True
        End If
    End Sub
End Class
