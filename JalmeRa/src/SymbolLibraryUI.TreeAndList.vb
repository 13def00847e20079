Imports JalmeRa.DataBaseModule
Imports System.ComponentModel

Partial Public Class SymbolLibraryUI
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Stops the calendar from offering any date after today. For ordinary use it fills the library
    ''' combo; in subsystem mode it only writes the fixed SubSystems name. IsSubSystem must
    ''' therefore be set before this is called, or the ordinary list is loaded.
    ''' </summary>
    Public Sub ShowTreview()
        Me.MonthCalendar1.MaxDate = Today
        If mvarIsSubSystem = False Then
            PopulateLibraryDropDown()
        Else
            Me.cmboLibrary.Text = "SubSystems"
        End If
    End Sub

    ''' <summary>
    ''' Collapsing Panel2 hides the linked-model grid. A False value leaves the panel as it is and
    ''' only records the flag. ListViewHyDwExplorer_Click later reads that flag to decide whether to
    ''' fill and reopen the panel.
    ''' </summary>
    Public WriteOnly Property EditSymbolsOnly() As Boolean
        Set(ByVal value As Boolean)
            If value = True Then
                SplitContainerListView.Panel2Collapsed = True
            End If
            mvarEditSymbolOnly = value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the flag. It takes effect the next time ShowTreview or the SelectedLibrary
    ''' setter runs.
    ''' </summary>
    Public WriteOnly Property IsSubSystem() As Boolean
        Set(ByVal value As Boolean)
            mvarIsSubSystem = value
        End Set
    End Property

    ''' <summary>
    ''' Setting a name looks up the library's ID, its parent's ID and name, and its child library
    ''' names through one HyDrawGenData instance. It then rebuilds toolbar visibility and the folder
    ''' tree, choosing between three branches: root library, child library, or subsystem mode.
    ''' </summary>
    Public Property SelectedLibrary() As String
        Get
            Return mvarCurrentLibraryName
        End Get
        Set(ByVal value As String)
            ' A Nothing name becomes empty so the Trim calls below cannot fail. In normal mode an
            ' empty name then skips the tree rebuild.
            If value Is Nothing Then
                value = String.Empty
            End If

            mvarCurrentLibraryName = value
            Dim oGen As New HyDrawDataManger.HyDrawGenData(String.Empty)
            mvarCurrentLibraryID = oGen.GetLibraryID(mvarCurrentLibraryName)
            mvarParentLibraryID = oGen.GetParentLibraryID(mvarCurrentLibraryID)
            mvarParentLibraryName = oGen.GetLibraryName(mvarParentLibraryID)
            ' SymbolUsedInChildLibraries reads ChildLibraryNames, so the list is refreshed every
            ' time the library changes.
            ChildLibraryNames = oGen.GetChildLibraryNames(mvarCurrentLibraryID)
            ' The data object is disposed as soon as the four lookups finish, before any UI work
            ' starts.
            oGen.Dispose()
            oGen = Nothing
            If mvarIsSubSystem = False Then
                If mvarParentLibraryID = 0 Then
                    tsmImportSymbol.Visible = False
                    tsbImportSymbol.Visible = False
                    tsmAddNewSymbol.Visible = True
                    tsbAddNewSymbol.Visible = True
                    tsmBuildNewSymbol.Visible = True
                    tsbBuildNewSymbol.Visible = True
                    tsmConfigureAddDCValeSymbol.Visible = True
                    tsbConfigureDCValve.Visible = True
                    AddVisioSymbolToolStripMenuItem.Visible = True
                    AddVisioSymbolToolStripMenuItem1.Visible = True
                    tsImportSymbol.Visible = False
                Else
                    tsImportSymbol.Visible = True
                    tsmImportSymbol.Visible = True
                    tsbImportSymbol.Visible = True
                    tsbAddNewSymbol.Visible = False
                    tsmAddNewSymbol.Visible = False
                    tsmBuildNewSymbol.Visible = False
                    tsbBuildNewSymbol.Visible = False
                    tsmConfigureAddDCValeSymbol.Visible = False
                    tsbConfigureDCValve.Visible = False
                    AddVisioSymbolToolStripMenuItem.Visible = False
                    AddVisioSymbolToolStripMenuItem1.Visible = False
                End If

                ' Writing the combo text keeps the drop-down in step when the library is set from
                ' code rather than picked by the user.
                cmboLibrary.Text = value

                ' This check runs after the parent/child block, so it overrides that choice for
                ' the add, build and configure items and both AddVisioSymbol items. With
                ' IsVISIOVersion False they are hidden even for a root library; with it True they
                ' are shown even for a child library. tsbBuildNewSymbol and tsbConfigureDCValve
                ' are not touched here and keep the parent/child setting.
                If IsVISIOVersion = True Then
                    tsbAddNewSymbol.Visible = True
                    tsmAddNewSymbol.Visible = True
                    tsmBuildNewSymbol.Visible = True
                    AddVisioSymbolToolStripMenuItem.Visible = True
                    AddVisioSymbolToolStripMenuItem1.Visible = True
                    tsmConfigureAddDCValeSymbol.Visible = True
                Else
                    tsbAddNewSymbol.Visible = False
                    tsmAddNewSymbol.Visible = False
                    tsmBuildNewSymbol.Visible = False
                    AddVisioSymbolToolStripMenuItem.Visible = False
                    AddVisioSymbolToolStripMenuItem1.Visible = False
                    tsmConfigureAddDCValeSymbol.Visible = False
                End If
                ' The symbol list is cleared before the tree is rebuilt, so no symbols from the
                ' previous library remain beside the new tree.
                If mvarCurrentLibraryName.Trim <> String.Empty Then
                    ListViewHyDwExplorer.Items.Clear()
                    MExplorer.PopulateDefaultTreeView(TreeViewHyDwExplorer, mvarCurrentLibraryName)
                End If

                ' With no node selected there is no folder to delete or rename. Both folder
                ' buttons stay disabled until AfterSelect enables them.
                TreeViewHyDwExplorer.SelectedNode = Nothing
                tsbDeleteFolder.Enabled = False
                tsbRenameFolder.Enabled = False

                ' Caches the parent library's symbol names. When the parent name is empty,
                ' GetSymbolDrawingNames returns Nothing instead of opening a database.
                ParentLibraryDrawingNames = GetSymbolDrawingNames(mvarParentLibraryName)
            Else                                        'The SubSystem Library
                tsImportSymbol.Visible = False
                tsmImportSymbol.Visible = False
                ' In subsystem mode tsbImportSymbol is the only import entry left visible.
                tsbImportSymbol.Visible = True
                tsbAddNewSymbol.Visible = False
                tsmAddNewSymbol.Visible = False
                tsmBuildNewSymbol.Visible = False
                tsbBuildNewSymbol.Visible = False
                tsmConfigureAddDCValeSymbol.Visible = False
                tsbConfigureDCValve.Visible = False
                AddVisioSymbolToolStripMenuItem.Visible = False
                AddVisioSymbolToolStripMenuItem1.Visible = False
                ' An empty name falls back to Subsystems, so in subsystem mode the tree is always
                ' rebuilt. In normal mode, by contrast, an empty name skips the rebuild.
                If mvarCurrentLibraryName.Trim = "" Then
                    mvarCurrentLibraryName = "Subsystems"
                End If
                ListViewHyDwExplorer.Items.Clear()
                MExplorer.PopulateDefaultTreeView(TreeViewHyDwExplorer, mvarCurrentLibraryName)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Lists every library in MExplorer.myLibrary that is not a subsystem, then selects the saved
    ''' default. Any exception from ReadDefaultLibrary is swallowed and leaves the text empty. In
    ''' that case the first listed library is chosen.
    ''' </summary>
    Private Sub PopulateLibraryDropDown()
        Me.cmboLibrary.Items.Clear()
        For i As Integer = 0 To MExplorer.myLibrary.GetCount - 1
            If MExplorer.myLibrary.IsSubSystem(i) = False Then
                Me.cmboLibrary.Items.Add(MExplorer.myLibrary.GetLibraryName(i))
            End If
        Next

        Try
            Me.cmboLibrary.Text = ReadDefaultLibrary()
        Catch ex As Exception

        End Try
        If Me.cmboLibrary.Text = "" Then
            Me.cmboLibrary.Text = Me.cmboLibrary.Items(0)
        End If
    End Sub
    ''' <summary>
    ''' Checks each child library's database, in the order of ChildLibraryNames, for the drawing
    ''' name and returns True at the first hit. A child whose database file does not exist is
    ''' skipped rather than treated as an error. An empty child list gives False. Each LibrariesData
    ''' is disposed before the next one is opened.
    ''' </summary>
    Public Function SymbolUsedInChildLibraries(ByVal DrawingName As String) As Boolean
        Dim BDPath As String = String.Empty
        Dim BDName As String = String.Empty
        For Each ChildlibraryName As String In ChildLibraryNames
            ' BDPath is read right after this call, so the call fills it through its arguments;
            ' BDName is not used.
            MExplorer.GetDatabaseNamebyLibraryName(ChildlibraryName, BDName, BDPath)
            If System.IO.File.Exists(BDPath) Then
                Dim oClibData As New HyDrawDataManger.LibrariesData(BDPath, String.Empty)
                Dim SymbolUsedinLibrary As Boolean = oClibData.IsSymbolExist(DrawingName)
                oClibData.Dispose()
                oClibData = Nothing
                If SymbolUsedinLibrary = True Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Opens the named library's database and returns its symbol names as a Collection. An empty
    ''' name returns Nothing, so code reading ParentLibraryDrawingNames must allow for Nothing.
    ''' </summary>
    Private Function GetSymbolDrawingNames(ByVal LibraryName As String) As Collection
        If LibraryName = String.Empty Then
            Return Nothing
        End If
        Dim BDPath As String = String.Empty
        Dim BDName As String = String.Empty
        MExplorer.GetDatabaseNamebyLibraryName(LibraryName, BDName, BDPath)
        Dim oClibData As New HyDrawDataManger.LibrariesData(BDPath, String.Empty)
        Dim DwColl As Collection = oClibData.GetSymbolsNames
        oClibData.Dispose()
        oClibData = Nothing
        Return DwColl
    End Function

    ''' <summary>
    ''' Loads the symbols filed under one tree node from the current library's database and shows
    ''' them. For SubSystems, the database path is rebuilt as the utility's SubSystemDataPath plus
    ''' MenuData plus the returned name. SearchedSymbolsViews is cleared because the list now shows
    ''' a folder, not search results.
    ''' </summary>
    Public Sub ViewPageDetails(ByVal NodeID As Integer)
        'initializations
        Dim BDLibrary As String = String.Empty
        Dim BDPath As String = String.Empty
        Dim BDName As String = MExplorer.GetDatabaseNamebyLibraryName(mvarCurrentLibraryName, BDLibrary, BDPath)
        If mvarCurrentLibraryName = "SubSystems" Then
            Dim oUtility As New HyDrawLibraryManager_Utility.CUtility
            Dim SubDataPath As String = oUtility.SubSystemDataPath
            oUtility = Nothing
            BDPath = SubDataPath & "\MenuData\" & BDName
        End If
        Using oCLibData As New HyDrawDataManger.LibrariesData(BDPath, String.Empty)
            Dim dt As DataTable = oCLibData.GetSymbolListForNodeID(NodeID)
            SearchedSymbolsViews = False
            ShowSymbols(dt)
        End Using
    End Sub
    ''' <summary>
    ''' Copies DrawingName, Path and DisplayOrder from each row into a CSymbolList at consecutive
    ''' indexes. MExplorer.PopulateLVWithModelCode then builds the list items from it. A missing or
    ''' unconvertible value becomes an empty string or 0 instead of stopping the load. A count of 0
    ''' means all rows; with 12 rows and 5 requested, only indexes 0 to 4 are copied.
    ''' </summary>
    Private Sub ShowSymbols(ByVal SymbolsDataTable As DataTable, Optional ByVal numberofSymbolsToShow As Integer = 0)
        Dim DrawingName As String
        Dim DrawingPath As String
        Dim intDisplayOrder As Integer
        Dim lvItemCounter As Integer = -1
        Dim oDwSearchList As New CSymbolList
        Dim DwDescription As String = String.Empty
        If numberofSymbolsToShow = 0 Then
            numberofSymbolsToShow = SymbolsDataTable.Rows.Count
        End If
        ' An empty table only clears the list and leaves the toolbar as it was.
        If SymbolsDataTable.Rows.Count > 0 Then
            For i As Integer = 0 To numberofSymbolsToShow - 1
                Try
                    DrawingName = SymbolsDataTable.Rows(i)("DrawingName")
                Catch ex As Exception
                    DrawingName = ""
                End Try

                Try
                    DrawingPath = SymbolsDataTable.Rows(i)("Path")
                Catch ex As Exception
                    DrawingPath = ""
                End Try
                Try
                    intDisplayOrder = SymbolsDataTable.Rows(i)("DisplayOrder")
                Catch ex As Exception
                    intDisplayOrder = 0
                End Try
                ' The counter starts at -1, so the first row lands at index 0 of the symbol list
                ' and stays aligned with the row index.
                lvItemCounter += 1
                oDwSearchList.DrawingName(lvItemCounter) = DrawingName
                oDwSearchList.DrawingPath(lvItemCounter) = DrawingPath
                oDwSearchList.DisplayOrder(lvItemCounter) = intDisplayOrder
            Next
            MExplorer.PopulateLVWithModelCode(oDwSearchList, ListViewHyDwExplorer, mvarCurrentLibraryName, False)
            If IsVISIOVersion = True Then
                tsbAddNewSymbol.Visible = True
                EditSymbolDrpDwn.Visible = True
            Else
                tsbAddNewSymbol.Visible = False
                EditSymbolDrpDwn.Visible = False
            End If
            tsbAddNewSymbol.Enabled = True
            EditSymbolDrpDwn.Visible = False
            ' After a reload no list item is selected, so delete stays off until
            ' ListViewHyDwExplorer_Click enables it.
            tsbDeleteSymbol.Enabled = False
        Else
            ListViewHyDwExplorer.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' The move buttons follow the node's siblings: the first sibling cannot move up and the last
    ''' cannot move down. When the node was selected from code after a search-result click, the
    ''' handler stops after the buttons. That way the search results are not replaced by the
    ''' folder's contents.
    ''' </summary>
    Private Sub TreeViewHyDwExplorer_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewHyDwExplorer.AfterSelect
        If e.Node Is Nothing Then
            tsbMoveDown.Enabled = False
            tsbMoveUp.Enabled = False
            Exit Sub
        Else
            If e.Node.PrevNode Is Nothing Then
                tsbMoveUp.Enabled = False
            Else
                tsbMoveUp.Enabled = True
            End If
            If e.Node.NextNode Is Nothing Then
                tsbMoveDown.Enabled = False
            Else
                tsbMoveDown.Enabled = True
            End If
            If NodeSelectedProgrammatically = True Then
                Exit Sub
            End If
            ' Each node's Tag holds its folder ID as text. It is parsed here and kept in
            ' mvarTreeNodeID.
            Me.mvarTreeNodeID = Integer.Parse(e.Node.Tag.ToString)
            ListViewHyDwExplorer.Items.Clear()
            ' The linked-model grid and its Tag are reset so the next symbol click is not mistaken
            ' for the symbol already shown.
            dgvLinkedModels.DataSource = Nothing
            dgvLinkedModels.Tag = ""
            tsbDeleteFolder.Enabled = True
            tsbRenameFolder.Enabled = True
            lblResultStatus.Visible = False
            ' Load errors appear in a message box titled with the parent form's caption instead of
            ' reaching the caller.
            Try
                ViewPageDetails(e.Node.Tag)
                tsbAddNewSymbol.Enabled = True
            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.ParentForm.Text)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Resets the highlight of the node being left to white before the selection moves. Nothing is
    ''' done while no node is selected.
    ''' </summary>
    Private Sub TreeViewHyDwExplorer_BeforeSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewHyDwExplorer.BeforeSelect
        If TreeViewHyDwExplorer.SelectedNode Is Nothing Then
            Exit Sub
        Else
            TreeViewHyDwExplorer.SelectedNode.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' SelectedItems(0) throws when nothing is selected; the Catch turns that into Nothing and an
    ''' early exit. The item's Tag is its image path. The add command is enabled only when the path
    ''' with gif replaced by vss in its last folder and extension does not exist as a file. For
    ''' example, S\Valves\Valvesgif\V1.gif is checked as S\Valves\Valvesvss\V1.vss.
    ''' </summary>
    Private Sub ListViewHyDwExplorer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewHyDwExplorer.Click
        Dim lvItem As ListViewItem
        Try
            lvItem = ListViewHyDwExplorer.SelectedItems(0)

        Catch
            AddVisioSymbolToolStripMenuItem1.Enabled = False
            lvItem = Nothing
        End Try
        If lvItem Is Nothing Then
            Exit Sub
        End If
        Dim visiosymbolpath = System.Text.RegularExpressions.Regex.Replace(lvItem.Tag.ToString, "gif(\\[^\\]*\.)gif$", "vss$1vss")
        If System.IO.File.Exists(visiosymbolpath) = False Then
            AddVisioSymbolToolStripMenuItem1.Enabled = True
        Else
            AddVisioSymbolToolStripMenuItem1.Enabled = False
        End If
        Dim symbolName As String = String.Empty
        ' The symbol name is the Tag's file name without its extension, e.g. Valve from
        ' C:\Lib\Valve.gif. It keys both the node lookup and the linked-model query.
        symbolName = MExplorer.oUtility.GetFileName(lvItem.Tag)
        symbolName = MExplorer.oUtility.GetFileNameWithOutExt(symbolName)
        Dim BDPath As String = String.Empty
        Dim BDname As String = String.Empty
        MExplorer.GetDatabaseNamebyLibraryName(mvarCurrentLibraryName, BDname, BDPath)
        ' Search results are not tied to the selected folder, so the symbol's node ID is looked up
        ' and the matching tree node is selected. NodeSelectedProgrammatically is raised first so
        ' AfterSelect does not reload the list and wipe the search results.
        If SearchedSymbolsViews = True Then
            Dim oClibData As New HyDrawDataManger.LibrariesData(BDPath, String.Empty)
            Dim iNodeID As Integer = oClibData.GetSymbolNodeID(symbolName)
            oClibData.Dispose()
            oClibData = Nothing
            ' Top-level nodes are compared directly; any other branch is searched by
            ' SelectNodeByTag.
            For Each mainNode As TreeNode In TreeViewHyDwExplorer.Nodes
                If mainNode.Tag = iNodeID Then
                    NodeSelectedProgrammatically = True
                    If TreeViewHyDwExplorer.SelectedNode Is Nothing Then
                        mainNode.TreeView.SelectedNode = mainNode
                        Exit For
                    ElseIf TreeViewHyDwExplorer.SelectedNode.Equals(mainNode) = True Then
                        Exit For
                    Else
                        mainNode.TreeView.SelectedNode = mainNode
                        Exit For
                    End If
                Else
                    SelectNodeByTag(mainNode, iNodeID)
                End If
            Next
        End If

        ' The grid's Tag holds the symbol whose links are shown, so a repeated click on the same
        ' symbol skips the reload.
        If dgvLinkedModels.Tag = symbolName Then
            Exit Sub
        End If
        dgvLinkedModels.DataSource = Nothing
        dgvLinkedModels.Tag = ""
        dgvLinkedModels.Refresh()
        lblResultStatus.Visible = False
        dgvLinkedModels.Tag = symbolName
        ' In symbols-only mode the linked-model panel stays collapsed and is never filled.
        If mvarEditSymbolOnly = False Then
            PopulateLinkedModelsData(lvItem.Tag)
            SplitContainerListView.Panel2Collapsed = False
        End If
        tsbEditSymbolProp.Enabled = True
        tsbDeleteSymbol.Enabled = True
        ' Copy and paste of all links exclude each other. While CopieData is on the clipboard only
        ' paste is offered; otherwise only copy is.
        If Clipboard.ContainsData("CopieData") Then
            tsmCopyAllLink.Enabled = False
            tsmPastAllLink.Enabled = True
        Else
            tsmPastAllLink.Enabled = False
            tsmCopyAllLink.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Searches node and then its descendants, depth first, for the node whose Tag equals the given
    ''' tag. It selects that node unless it is already selected. NodeSelectedProgrammatically is set
    ''' first so AfterSelect only updates the move buttons. Returns True when node itself matches.
    ''' </summary>
    Private Function SelectNodeByTag(ByVal node As TreeNode, ByVal Tag As String) As Boolean

        If node.Tag = Tag Then
            NodeSelectedProgrammatically = True
            If TreeViewHyDwExplorer.SelectedNode Is Nothing Then
                node.TreeView.SelectedNode = node
            ElseIf TreeViewHyDwExplorer.SelectedNode.Equals(node) = False Then
                node.TreeView.SelectedNode = node
            End If
            Return True
        End If
        If node.Nodes.Count > 0 Then
            For Each subNode As TreeNode In node.Nodes
                SelectNodeByTag(subNode, Tag)
            Next
        End If
    End Function

    ''' <summary>
    ''' Lists the model codes linked to a symbol in dgvLinkedModels. Links are looked up under the
    ''' parent library when there is one, so a child library shows its parent's links. For example,
    ''' library 7 with parent 3 queries library 3, while parent 0 queries library 7.
    ''' mvarUpdatingLinkedModelList is True while the grid is rebound.
    ''' </summary>
    Public Sub PopulateLinkedModelsData(ByVal ListViewItemTag As String)

        lblResultStatus.Visible = False
        mvarUpdatingLinkedModelList = True
        Dim SymbolName As String = MExplorer.oUtility.GetFileName(ListViewItemTag)
        SymbolName = MExplorer.oUtility.GetFileNameWithOutExt(SymbolName)
        Dim oLibId As Integer = mvarCurrentLibraryID
        If mvarParentLibraryID > 0 Then
            oLibId = mvarParentLibraryID
        End If
        Dim oComData As New HyDrawDataManger.ComponentData(String.Empty)
        dgvLinkedModels.Tag = SymbolName
        Dim dt As DataTable = oComData.GetModelDataLinkedToSymbol(SymbolName, oLibId)
        oComData.Dispose()
        oComData = Nothing
        If Not dt Is Nothing Then
            If dt.Rows.Count > 0 Then
                ' The ID column is dropped and ModelCode renamed before binding. The grid then
                ' shows the header Model Code, which the width setting below looks up by that
                ' name.
                dt.Columns.Remove(dt.Columns("ModelCodeID"))
                dt.Columns("ModelCode").ColumnName = "Model Code"
                dgvLinkedModels.DataSource = Nothing
                dgvLinkedModels.DataSource = dt


                ' After sorting by the first column, the last column fills the remaining width
                ' with at least 100 pixels, and the model code column is set to 130.
                dgvLinkedModels.Sort(dgvLinkedModels.Columns(0), ListSortDirection.Ascending)
                dgvLinkedModels.Columns(dgvLinkedModels.ColumnCount - 1).MinimumWidth = 100
                dgvLinkedModels.Columns(dgvLinkedModels.ColumnCount - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                dgvLinkedModels.Columns("Model Code").Width = 130
                ' Any row left selected by binding is deselected and tsbDeleteLink disabled, so no
                ' link is chosen until the user picks one.
                If dgvLinkedModels.SelectedRows.Count > 0 Then
                    dgvLinkedModels.SelectedRows(0).Selected = False
                    tsbDeleteLink.Enabled = False
                End If
            Else
                ' An empty result still binds the empty table, so the grid keeps its columns with
                ' no rows while lblResultStatus is shown.
                lblResultStatus.Visible = True
                dgvLinkedModels.DataSource = Nothing
                dgvLinkedModels.DataSource = dt

            End If

        End If
        mvarUpdatingLinkedModelList = False
    End Sub
    ''' <summary>
    ''' Rebuilds the tree only while the linked-model panel is collapsed. It reads
    ''' mvarCurrentLibraryName, not the combo's text, so the name must already be set through
    ''' SelectedLibrary.
    ''' </summary>
    Private Sub comboLibrary_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SplitContainerListView.Panel2Collapsed = True Then
            MExplorer.PopulateDefaultTreeView(TreeViewHyDwExplorer, mvarCurrentLibraryName)
        End If

    End Sub

    ''' <summary>
    ''' The insertion mark set in DragOver gives the drop position; -1 means no item was near, and
    ''' the drop is ignored, as is a drop of anything but a list item (a folder, a file or text).
    ''' A mark after the item moves the index one right. A clone is inserted
    ''' before the original is removed, then UpdateDisplayOrder saves the positions. For example,
    ''' dragging item 0 to after item 2 inserts at 3, and removing the original leaves the item at
    ''' 2.
    ''' </summary>
    Private Sub ListViewHyDwExplorer_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListViewHyDwExplorer.DragDrop
        Dim insertIndex As Integer = ListViewHyDwExplorer.InsertionMark.Index

        If insertIndex = -1 OrElse Not e.Data.GetDataPresent(GetType(ListViewItem)) Then
            Exit Sub
        End If
        If ListViewHyDwExplorer.InsertionMark.AppearsAfterItem Then
            insertIndex += 1
        End If

        Dim draggedItem As ListViewItem = e.Data.GetData(GetType(ListViewItem))
        ListViewHyDwExplorer.Items.Insert(insertIndex, CType(draggedItem.Clone, ListViewItem))
        ListViewHyDwExplorer.Items.Remove(draggedItem)
        UpdateDisplayOrder()
    End Sub
    ''' <summary>
    ''' Writes each item's list position as its display order, starting at 0. The drawing name is
    ''' the last path segment of the Tag up to its first dot, so a tag ending in Valve.gif updates
    ''' Valve. Every item is rewritten on each drop, not only the moved one.
    ''' </summary>
    Private Sub UpdateDisplayOrder()
        Dim BDPath As String = String.Empty
        Dim BDname As String = String.Empty
        MExplorer.GetDatabaseNamebyLibraryName(mvarCurrentLibraryName, BDname, BDPath)
        Dim oLibData As New HyDrawDataManger.LibrariesData(BDPath, String.Empty)
        For i As Integer = 0 To ListViewHyDwExplorer.Items.Count - 1
            Dim DrawingPath As String = ListViewHyDwExplorer.Items(i).Tag
            Dim lvTagI() As String = DrawingPath.Split("\")
            Dim ImageName() As String = lvTagI(lvTagI.Length - 1).Split(".")
            Dim DrawingName As String = ImageName(0)
            oLibData.UpdateDisplayOrder(i, DrawingName)
        Next
        oLibData.Dispose()
        oLibData = Nothing
    End Sub
    ''' <summary>
    ''' Accepts whatever effect the source allows; ItemDrag only offers Move.
    ''' </summary>
    Private Sub ListViewHyDwExplorer_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListViewHyDwExplorer.DragEnter
        e.Effect = e.AllowedEffect
    End Sub

    ''' <summary>
    ''' Places the insertion mark at the item nearest the pointer, after converting screen
    ''' coordinates to client ones. The mark goes after the item when the pointer is right of the
    ''' item's horizontal middle. For example, an item from x 100 to 180 has its middle at 140, so x
    ''' 150 puts the mark after it. A result of -1 clears the mark.
    ''' </summary>
    Private Sub ListViewHyDwExplorer_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListViewHyDwExplorer.DragOver
        Dim pt As Point = ListViewHyDwExplorer.PointToClient(New Point(e.X, e.Y))
        Dim targetindex As Integer = ListViewHyDwExplorer.InsertionMark.NearestIndex(pt)
        If targetindex > -1 Then
            Dim itemBounds As Rectangle = ListViewHyDwExplorer.GetItemRect(targetindex)
            If pt.X > itemBounds.Left + (itemBounds.Width / 2) Then
                ListViewHyDwExplorer.InsertionMark.AppearsAfterItem = True
            Else
                ListViewHyDwExplorer.InsertionMark.AppearsAfterItem = False
            End If
        End If

        ListViewHyDwExplorer.InsertionMark.Index = targetindex
    End Sub

    ''' <summary>
    ''' Clears any old insertion mark and starts a move drag carrying the ListViewItem itself, which
    ''' DragDrop reads back by type.
    ''' </summary>
    Private Sub ListViewHyDwExplorer_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListViewHyDwExplorer.ItemDrag
        ListViewHyDwExplorer.InsertionMark.Index = -1
        ListViewHyDwExplorer.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub


End Class
