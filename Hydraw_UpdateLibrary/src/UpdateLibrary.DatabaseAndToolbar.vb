Imports System
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.ComponentModel
Imports VestLocalization
Imports System.Data.OleDb
Imports Hydraw_UpdateLibrary.HyDrawDataService

Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each picked drawing, climbs the server menu table from the drawing's folder through its
    ''' parents until it reaches a folder the local menu data already has, or a root. It gathers
    ''' each folder on the way in cColl. It then walks cColl backwards so that parents are added
    ''' before their children.
    ''' </summary>
    Private Sub UpdateMenuDataTable()

        Dim drFoldName() As DataRow
        Dim strSrcFolderId As String
        Dim strNodeName As String
        Dim nParentID As Integer
        Dim nSortOrder As Integer
        Dim blnIsStackable As Boolean
        Dim boolValue As Boolean = True
        Dim strNodeID As String = ""
        Dim cColl As New Collection


        For intDr As Integer = 1 To CollDrgNames.Count
            'Get the latest FolderID
            boolValue = True
            ' Only the first matching page row is used to find the folder, and a drawing with no
            ' row in the update table is skipped.
            drFoldName = PageDataTableWithUpdates.Select("DrawingName='" & CollDrgNames.Item(intDr).ToString.Replace("'", "''") & "'")
            If drFoldName.Length > 0 Then
                strNodeID = CType(drFoldName.GetValue(0), DataRow).Item("NodeID").ToString
                ' NodeID is numeric and is filtered without quotes, while FolderID is text and is
                ' quoted in the filters below.
                strSrcFolderId = CType(tempMenuDataTable.Select("NodeID=" & strNodeID).GetValue(0), DataRow).Item("FolderID").ToString
                While boolValue
                    ' The drawing's own folder is always collected, even when it already exists
                    ' locally, so the reverse loop checks each folder again before adding it.
                    cColl.Add(strSrcFolderId)
                    'Check weather folder exist
                    'If so skip 
                    If oLibraryData.GetRowCountInMenuData(strSrcFolderId) > 0 Then
                        ' The climb stops at the first folder already present locally. It stays as
                        ' the last item of cColl and becomes the anchor its children attach to.
                        boolValue = False
                    Else
                        nParentID = CType(tempMenuDataTable.Select("FolderID='" & strSrcFolderId & "'").GetValue(0), DataRow).Item("ParentID")
                        ' A root folder (ParentID 0) also ends the climb, and it is later added
                        ' with parent 0.
                        If nParentID = 0 Then Exit While
                        ' In the server table ParentID holds the parent's NodeID, so the parent
                        ' row is found by NodeID to get the FolderID for the next pass.
                        strSrcFolderId = CType(tempMenuDataTable.Select("NodeID=" & nParentID).GetValue(0), DataRow).Item("FolderID").ToString
                    End If
                End While

                'Add Folder To Menu Data

                For intcColl As Integer = cColl.Count To 1 Step -1
                    ' Example: folder C sits under B, which sits under A, and A is already local,
                    ' so cColl is C, B, A. The loop skips A, adds B under A's local node, and then
                    ' adds C under B's new node.
                    If oLibraryData.GetRowCountInMenuData(cColl.Item(intcColl).ToString) <= 0 Then
                        ' The next item in cColl is always the current folder's parent, and it
                        ' already exists locally by now, so its local node ID can be read. The
                        ' last item has no recorded parent and gets 0.
                        If intcColl < cColl.Count Then
                            nParentID = oLibraryData.GetNodeIdFromMenuData(cColl.Item(intcColl + 1))
                        Else
                            nParentID = 0
                        End If
                        ' Takes the folder's name, stackable flag, sort order, FolderID and server
                        ' parent from the server menu row.
                        Dim nServerParentID As Integer
                        With CType(tempMenuDataTable.Select("FolderID='" & cColl.Item(intcColl).ToString & "'").GetValue(0), DataRow)
                            strNodeID = CStr(.Item("NodeID"))
                            nServerParentID = CInt(.Item("ParentID"))
                            strNodeName = CStr(.Item("NodeName"))
                            blnIsStackable = CBool(.Item("IsStackable"))
                            nSortOrder = CInt(.Item("SortOrder"))
                            strSrcFolderId = .Item("FolderID").ToString
                        End With

                        ' Gets the rows of the server menu table under the same server parent
                        ' whose SortOrder is below the folder's own, highest first, so the first
                        ' row is the sibling that sits just above it.
                        Dim qryHasMaxSortOrderData = From menuRow In tempMenuDataTable.Select("SortOrder< " & nSortOrder & " AND ParentID = " & nServerParentID) Order By menuRow("SortOrder") Descending

                        ' When such a sibling exists, its local sort order is read and
                        ' MakeSpaceForMenuBelow is called with it, and the new folder takes the
                        ' next number. For example, a sibling at local order 4 places the new
                        ' folder at 5. With no such sibling, the server SortOrder is kept.
                        If qryHasMaxSortOrderData.Count > 0 Then
                            Dim dr As DataRow = qryHasMaxSortOrderData.First()
                            Dim strMenudataFolderID As String = dr.Item("FolderID").ToString
                            Dim NodeId As Integer = oLibraryData.GetNodeIdFromMenuData(strMenudataFolderID)
                            nSortOrder = oLibraryData.GetMenuSortOrder(NodeId)
                            oLibraryData.MakeSpaceForMenuBelow(nSortOrder, nParentID)
                            nSortOrder = nSortOrder + 1
                        End If
                        ' The server FolderID is stored, so later GetNodeIdFromMenuData calls find
                        ' this folder by it.
                        oLibraryData.AddMenuItem(nParentID, strNodeName, blnIsStackable, nSortOrder, strSrcFolderId)
                    End If
                Next

                'clear the collection
                cColl.Clear()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Looks for a column named ModifiedBy directly followed by VESTModified, and sets boolValue
    ''' only when that pair is present, and returns it. Otherwise AlterLocalTable is called and its
    ''' result is assigned to the caller's table.
    ''' </summary>
    Private Function ExistColumnsOrNot(ByRef CheckTable As DataTable) As Boolean
        Dim boolValue As Boolean = False
        Dim i As Integer
        Dim Name1, Name2 As String

        ' The loop ends at Count - 2 so that i + 1 stays in range. A table with fewer than two
        ' columns skips it entirely.
        For i = 0 To CheckTable.Columns.Count - 2
            Name1 = CheckTable.Columns(i).ColumnName
            Name2 = CheckTable.Columns(i + 1).ColumnName
            If Name1 = "ModifiedBy" And Name2 = "VESTModified" Then
                '2.1.6 - Add columns
                For Each dc As DataColumn In CheckTable.Columns
                    If dc.ColumnName = "VESTModified" Then
                        boolValue = True
                    End If
                Next
            End If
        Next
        If Not boolValue Then
            CheckTable = oLibraryData.AlterLocalTable
        End If
        Return boolValue
    End Function

    ''' <summary>
    ''' For each picked drawing, finds its server folder and scans that folder's page rows for the
    ''' row with the drawing's name. It then updates the local page record or adds a new one. It
    ''' gets the local node ID by FolderID, so it relies on the folder already existing in the local
    ''' menu data, which UpdateMenuDataTable adds.
    ''' </summary>
    Private Sub UpdatePageDataTable(ByVal PageTable As DataTable)

        Dim drFoldName() As DataRow
        Dim drSrcPage As DataRow
        Dim strFolderID As String
        Dim strSrcFolderId As String
        Dim nNodeID As Integer
        Dim nVersionID As Integer
        Dim blnIsStackable As Boolean
        Dim ComponentOrApplicationID As Integer
        Dim dtCreated, DtModified As DateTime
        ' Source name passed to every add and update call.
        Dim strSourceName As String = "VEST"
        Dim DateValue As DateTime = DateTime.Now
        statuslbl.Text = resManager.GetString("UpdatingLibraryDatabase")
        ' DoEvents lets the status text repaint before the long loop starts.
        Application.DoEvents()
        For intDr As Integer = 1 To CollDrgNames.Count

            drFoldName = PageDataTableWithUpdates.Select("DrawingName='" & CollDrgNames.Item(intDr).ToString.Replace("'", "''") & "'")

            If drFoldName.Length > 0 Then
                'Get the latest FolderID
                drSrcPage = drFoldName.GetValue(0)
                ' Maps the page row's NodeID to its server menu row to get the FolderID, then
                ' fetches all page rows that share that NodeID.
                drSrcPage = CType(tempMenuDataTable.Select("NodeID=" & drSrcPage.Item("NodeID")).GetValue(0), DataRow)
                strSrcFolderId = drSrcPage.Item("FolderID").ToString
                drFoldName = PageDataTableWithUpdates.Select("NodeID=" & drSrcPage.Item("NodeID"))

                'Update Page Data 
                For y As Integer = 0 To drFoldName.Length - 1
                    drSrcPage = drFoldName.GetValue(y)
                    ' Local node ID of the folder, which is the same on every pass.
                    nNodeID = oLibraryData.GetNodeIdFromMenuData(strSrcFolderId)
                    strFolderID = drSrcPage.Item("Path")
                    blnIsStackable = CBool(drSrcPage.Item("IsStackable"))
                    nVersionID = drSrcPage.Item("ComponentTypeID")
                    ComponentOrApplicationID = drSrcPage.Item("ApplicationID")
                    dtCreated = CDate(drSrcPage.Item("DateCreated"))
                    DtModified = CDate(drSrcPage.Item("DateModified"))
                    Dim index As Integer = 1
                    ' TryParse sets index to 0 when DisplayOrder is empty or not a number, so the
                    ' starting value of 1 is replaced either way; "7" gives 7.
                    Integer.TryParse(drSrcPage.Item("DisplayOrder").ToString, index)

                    ' Only the row for the picked drawing is written, and Exit For ends the scan
                    ' once it is done.
                    If CollDrgNames.Item(intDr).ToString = drSrcPage.Item("DrawingName") Then

                        'add the symbol if the symbol is added since the user updated the library in sql database but not the menudata.
                        'check wheather this symbol is already imported into menudata.
                        If oLibraryData.GetCountByDrawingName(drSrcPage.Item("DrawingName")) > 0 Then 'update new symbolto module
                            DateValue = DateTime.Now
                            oLibraryData.UpdatePageDataNew(CollDrgNames.Item(intDr).ToString, nNodeID, strFolderID, blnIsStackable, nVersionID, ComponentOrApplicationID, dtCreated, DtModified, DateValue, strSourceName)
                            Exit For
                        Else 'add new symbol to module
                            ' New drawing: the created date becomes now and DateValue takes the
                            ' server modified date.
                            dtCreated = DateTime.Now
                            DateValue = DtModified
                            oLibraryData.AddNewSymbolDataNew(drSrcPage.Item("DrawingName"), nNodeID, strFolderID, ComponentOrApplicationID, nVersionID, blnIsStackable, dtCreated, DtModified, index, DateValue, strSourceName)
                            Exit For
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Both branches run the worker in mode 3 and lock the library combo. Only IsNewSymbol differs:
    ''' tab index 1 means changed symbols and any other tab means new ones. RunWorkerAsync throws if
    ''' the worker is already busy.
    ''' </summary>
    Private Sub BtnWholeLib_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnWholeLib.Click
        CompareButton.Enabled = False

        If Me.TabControl1.SelectedIndex = 1 Then
            IsNewSymbol = False
            StartProgressBar()
            ModeForbackgrndWorker = 3 'It's mean schudeler is check
            ComLibrary.Enabled = False 'Buggzilla number 9
            backgrndWorker.RunWorkerAsync()
        Else
            IsNewSymbol = True
            StartProgressBar()
            ModeForbackgrndWorker = 3 'It's mean schudeler is check
            ComLibrary.Enabled = False 'Buggzilla number 9
            backgrndWorker.RunWorkerAsync()
        End If

        ' The labels are reset because the select-all handler decides whether to select or
        ' deselect from the menu item's text.
        butSelectAll.Text = resManager.GetString("SelectAll")
        butSelectAll.ToolTipText = resManager.GetString("SelectAll")
        SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll")
    End Sub

    ''' <summary>
    ''' Rebuilds CollDrgNames from scratch on every call, so names from an earlier run don't carry
    ''' over. It returns the same object that is stored in the field.
    ''' </summary>
    Private Function GetTotItemsTobeUpdated() As Collection
        Dim img As HyDrawDataService.ImageData
        CollDrgNames = New Collection
        For i As Integer = 0 To ImageDataCollection.Count - 1
            img = ImageDataCollection.Item(i)
            If img.IsNewSymbols = IsNewSymbol Then
                CollDrgNames.Add(img.DrawingName)
            End If
        Next
        Return CollDrgNames
    End Function

    ''' <summary>
    ''' The menu shows only on a right click over a non-empty list. Its second entry is enabled only
    ''' when CollDrgNames holds names.
    ''' </summary>
    Private Sub LstViewImages_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LstViewImages.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If LstViewImages.Items.Count > 0 Then
                ContextMenuSelect.Show(LstViewImages, New System.Drawing.Point(e.X, e.Y))
                If CollDrgNames.Count = 0 Then
                    ContextMenuSelect.Items(1).Enabled = False
                Else
                    ContextMenuSelect.Items(1).Enabled = True
                End If


            End If
        End If
    End Sub
    ''' <summary>
    ''' Serves both the menu item and the toolbar button, and does nothing while the worker runs.
    ''' The menu item's text holds the toggle state: the Select All text selects every item and
    ''' switches the labels to Deselect, and any other text clears the selection and disables
    ''' Compare.
    ''' </summary>
    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click, butSelectAll.Click
        If Not backgrndWorker.IsBusy Then
            If LstViewImages.Items.Count > 0 Then
                ' On the very first click everything is selected outright, and the text check
                ' below still runs in the same click.
                If CntSel = 0 Then
                    For Each lstitem As ListViewItem In LstViewImages.Items
                        lstitem.Selected = True
                    Next
                    CntSel = 1
                End If
                If SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll") Then
                    For Each lstitem As ListViewItem In LstViewImages.Items
                        lstitem.Selected = True
                    Next
                    butSelectAll.ToolTipText = resManager.GetString("DeselectAllSymbols")
                    SelectAllToolStripMenuItem.Text = resManager.GetString("DeselectAll") 'Buggzilla number 68
                    butSelectAll.Text = resManager.GetString("DeselectAll") 'Bugzilla num:29
                Else
                    For Each lstitem As ListViewItem In LstViewImages.Items
                        lstitem.Selected = False
                    Next
                    CompareButton.Enabled = False
                    butSelectAll.ToolTipText = resManager.GetString("SelectAllSymbols")
                    SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll")
                    butSelectAll.Text = resManager.GetString("SelectAll") 'Bugzilla num:29
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Collects the ImageData for each selected item by matching the item's Name to DrawingName,
    ''' taking the first match. Selected items with no match are left out. It then opens Compare
    ''' modally with them and the full collection.
    ''' </summary>
    Private Sub CompareButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompareButton.Click
        Dim SymDetCollNewsym1 As List(Of HyDrawDataService.ImageData) = New List(Of HyDrawDataService.ImageData)()
        Dim sysNewsym As HyDrawDataService.ImageData
        If LstViewImages.SelectedItems.Count > 0 Then
            sysNewsym = New HyDrawDataService.ImageData
            If ImageDataCollection IsNot Nothing Then
                If ImageDataCollection.Count <> 0 Then
                    For i As Integer = 0 To LstViewImages.Items.Count - 1
                        If LstViewImages.Items.Item(i).Selected = True Then
                            For j As Integer = 0 To ImageDataCollection.Count - 1
                                If LstViewImages.Items.Item(i).Name = ImageDataCollection.Item(j).DrawingName Then
                                    SymDetCollNewsym1.Add(ImageDataCollection.Item(j))
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                    Compare.SetResourceManager(resManager)
                    Dim sysCmp As New Compare(strSymbolLibraryPath, SymDetCollNewsym1, ImageDataCollection, ComLibrary.Text)
                    sysCmp.ShowDialog()
                    SymDetCollNewsym1 = Nothing
                    ' After the dialog, every list item named in RepDrNameColl is removed when
                    ' repCount is not zero.
                    If Not repCount = 0 Then
                        For i As Integer = 0 To RepDrNameColl.Count - 1
                            ' Walking backwards keeps indexes valid after Remove, and Exit For
                            ' removes one item per name.
                            For j As Integer = LstViewImages.Items.Count - 1 To 0 Step -1
                                If LstViewImages.Items.Item(j).Name = RepDrNameColl.Item(i) Then
                                    LstViewImages.Items.Item(j).Remove()
                                    Exit For
                                End If
                            Next
                        Next
                    End If
                End If
            End If
        Else
            MsgBox(resManager.GetString("ItemsAreNotSelected"))
        End If
    End Sub

    ''' <summary>
    ''' Returns a new form only on the first call. Any later call returns Nothing while myInstance
    ''' is set, so callers must check for Nothing.
    ''' </summary>
    Public Shared Function GetInstance() As UpdateLibrary

        If myInstance Is Nothing Then
            myInstance = New UpdateLibrary()
            Return myInstance
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns 1 as soon as any picked drawing's ImageData has IsUserModify set, or 0 otherwise. No
    ''' return type is declared, so the Integer is returned as Object.
    ''' </summary>
    Public Function CheckUserModifiedSymbolInSelectedSymbols()
        Dim UserModifysymbols As Integer = 0
        Dim DrwName As String
        For ctr As Integer = 1 To CollDrgNames.Count
            DrwName = CollDrgNames.Item(ctr)
            For j As Integer = 0 To ImageDataCollection.Count - 1
                If DrwName = ImageDataCollection.Item(j).DrawingName Then
                    If ImageDataCollection.Item(j).IsUserModify Then
                        UserModifysymbols = 1 'it's means there is user modify symbol exist
                        Return UserModifysymbols
                    End If
                End If
            Next
        Next

        Return UserModifysymbols  'there is no user modify symbol
    End Function

    ''' <summary>
    ''' Reads every row of GN_PAGEDATA from an Access file through the ACE OLE DB provider. The
    ''' adapter opens and closes the connection itself during Fill. Any exception is caught and
    ''' dropped, so a failure returns an empty or partly filled table.
    ''' </summary>
    Public Function GetNumberOfUpdates_servertest() As DataTable 'when the update is being processed in server,current number of updates are extracted.       
        'Create DataAdapter with sql and OLE DB connection string
        Dim dtt As New DataTable
        Dim myOleConn As String
        Dim mySql As String
        Try
            myOleConn = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & "C:\Users\Test\Desktop\HyDrawDataServer\Electrical Symbols\MenuData\ElectricalGenericData.mdb" & ";"
            mySql = "Select * FROM GN_PAGEDATA"
            Using da = New OleDbDataAdapter(mySql, myOleConn)
                da.Fill(dtt)
            End Using
        Catch
        End Try
        Return (dtt)

    End Function

End Class
