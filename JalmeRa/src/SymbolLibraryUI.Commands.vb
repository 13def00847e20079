Imports System.IO
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Text
Imports System.Resources
Imports HyDrawDataManger
Imports JalnoVikDataManger.clsExcavationFields
Imports JalnoVikDataManger.JalnoVikBLLayer
Imports VB = Microsoft.VisualBasic


Partial Public Class SymbolLibraryUI
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Symbol List View on Right Click Symbol Menu.
    ''' Enable or disable Edit and Delete.
    ''' </summary>
    Private Sub ListViewHyDwExplorer_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListViewHyDwExplorer.MouseUp
        ' GetItemAt returns Nothing when the right-click lands on empty space, and that result
        ' decides which symbol menu entries are usable.
        Dim oItem As System.Windows.Forms.ListViewItem
        oItem = ListViewHyDwExplorer.GetItemAt(e.X, e.Y)

        If e.Button = MouseButtons.Right Then
            ' On empty space the Visio entry is disabled too, but the item branch does not
            ' re-enable it, so it stays in whatever state it was last given.
            If oItem Is Nothing Then
                Me.tsmEditSymbol.Enabled = False
                Me.tsmEditSymbolProperties.Enabled = False
                Me.tsmDeleteSymbol.Enabled = False
                AddVisioSymbolToolStripMenuItem1.Enabled = False
            Else
                Me.tsmEditSymbol.Enabled = True
                Me.tsmEditSymbolProperties.Enabled = True
                Me.tsmDeleteSymbol.Enabled = True

            End If
            ' The menu is shown for every right-click, on an item or not, at the click point in
            ' list-view client coordinates.
            Me.ContextMenuSymbols.Show(Me.ListViewHyDwExplorer, New System.Drawing.Point(e.X, e.Y))
        End If
    End Sub

    Private Sub ListViewHyDwExplorer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewHyDwExplorer.SelectedIndexChanged
        ' With no symbol selected, the linked-model grid is unbound and its Tag is reset to an
        ' empty string. Tag is where the grid keeps the selected symbol's path, which the link,
        ' save and delete handlers read back.
        If ListViewHyDwExplorer.SelectedItems.Count = 0 Then
            tsbEditSymbolProp.Enabled = False
            tsbDeleteSymbol.Enabled = False
            dgvLinkedModels.DataSource = Nothing
            dgvLinkedModels.Tag = ""
            Me.lblResultStatus.Visible = False
            tsmCopyAllLink.Enabled = False

            ' In search-results mode the tree selection is also cleared, so no folder appears to
            ' own the emptied list.
            If SearchedSymbolsViews = True Then
                TreeViewHyDwExplorer.SelectedNode = Nothing
            End If
        Else
            tsbEditSymbolProp.Enabled = True
            tsbDeleteSymbol.Enabled = True

            ' Runs the list's click handler with no sender and no arguments, so keyboard selection
            ' gets the same follow-up as a mouse click. That handler must therefore not rely on
            ' either parameter.
            ListViewHyDwExplorer_Click(Nothing, Nothing)

        End If
    End Sub

    Private Sub dgvLinkedModels_DataSourceChanged(sender As Object, e As EventArgs) Handles dgvLinkedModels.DataSourceChanged
        ' Delete-link is only ever disabled here. It is enabled again only by SelectionChanged
        ' once a model row is current.
        If dgvLinkedModels.DataSource Is Nothing Then
            tsbDeleteLink.Enabled = False
            tsbLinkModel.Enabled = False
        Else
            tsbLinkModel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Enabiling disabling context menu options for delete link
    ''' Showing context menu.
    ''' </summary>
    Private Sub dgvLinkedModels_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgvLinkedModels.MouseUp
        If e.Button = MouseButtons.Right Then
            ' Delete-link in the context menu depends on a selected row, while the menu itself
            ' appears only when the grid is bound to data.
            If dgvLinkedModels.SelectedRows.Count > 0 Then
                tsmDeleteLink.Enabled = True
            Else
                tsmDeleteLink.Enabled = False
            End If
            If Not dgvLinkedModels.DataSource Is Nothing Then
                ContextMenuLinkedModels.Show(Me.dgvLinkedModels, New System.Drawing.Point(e.X, e.Y))
            End If
        End If
    End Sub

    Private Sub dgvLinkedModels_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLinkedModels.RowLeave
    End Sub

    Private Sub dgvLinkedModels_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLinkedModels.SelectionChanged

        ' Pending edits of the model shown so far are saved first, because the property editor is
        ' cleared and reloaded for the new row straight after.
        SaveModelDataChanges()
        EditModelProperties1.Clear()
        tsbDeleteLink.Enabled = False
        ' Defaults are applied before any check: editor empty, delete-link off, property panel
        ' disabled. Every early exit below leaves the panel in this locked state.
        SplitContainerLinkedModels.Panel2.Enabled = False

        ' While the linked-model list is being refilled, row changes are transient, so the handler
        ' stops after resetting and does not load a model for them.
        If mvarUpdatingLinkedModelList = True Then
            Return
        End If


        If dgvLinkedModels.CurrentRow IsNot Nothing AndAlso dgvLinkedModels.CurrentRow.Index >= 0 Then
            tsbDeleteLink.Enabled = True
            If dgvLinkedModels.SelectedRows.Count > 0 Then
                ' Column 0 holds the model code. It is kept in strSelectedmodelCode and passed to
                ' the editor to load that model's properties.
                strSelectedmodelCode = CType(dgvLinkedModels.SelectedRows(0).Cells(0).Value, String)
                EditModelProperties1.ShowModelProperties(strSelectedmodelCode)
                SplitContainerLinkedModels.Panel2.Enabled = True

                ' Selecting a real model row resets oIsDeleted. The delete and save handlers set
                ' it to True.
                oIsDeleted = False

            Else
                EditModelProperties1.Clear()
                tsbDeleteLink.Enabled = False
                SplitContainerLinkedModels.Panel2.Enabled = False
            End If

        Else
            EditModelProperties1.Clear()
            tsbDeleteLink.Enabled = False
            SplitContainerLinkedModels.Panel2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Display link existing model window.
    ''' </summary>
    Private Sub tsbLinkModel_ButtonClick(sender As Object, e As EventArgs) Handles tsbLinkModel.ButtonClick, tsmLinkExistingModel.Click, LinkAnExistingModeldropdwn.Click
        ' When the current library has a parent library (mvarParentLibraryID > 0), links are made
        ' against the parent's name, because models are linked at the parent level.
        Dim strSelectedLibrary As String = mvarCurrentLibraryName
        If mvarParentLibraryID > 0 Then
            strSelectedLibrary = mvarParentLibraryName
        End If

        Dim strSymbolType As String
        Dim strcompType As String = String.Empty
        Dim strPath As String = String.Empty

        strSymbolType = String.Empty
        strcompType = String.Empty
        Dim strDatabaseName As String = String.Empty
        Dim strDatabasePath As String = String.Empty

        ' Looks up the database for the chosen library. The path it yields is what the
        ' symbol-details query opens.
        MExplorer.GetDatabaseNamebyLibraryName(strSelectedLibrary, strDatabaseName, strDatabasePath)

        ' The grid's Tag, which is the selected symbol's path, identifies the symbol. Its path,
        ' symbol type and component type preset the link dialog.
        GetSymbolDetailsByDrawingName(strDatabasePath, CType(dgvLinkedModels.Tag, String), strPath, strSymbolType, strcompType)

        AddSymbolDataLink.SetResourceManager(oResManager)
        Dim oAddLink As New AddSymbolDataLink(strSymbolType, strSelectedLibrary, strcompType, CType(dgvLinkedModels.Tag, String), mvarIsSubSystem)

        Dim dlgRes As DialogResult

        dlgRes = oAddLink.ShowDialog()

        ' The linked-model list is rebuilt only when the dialog returns OK. On cancel the grid is
        ' left untouched.
        If dlgRes = Windows.Forms.DialogResult.OK Then
            'UpdateLinkedModels With Symbol
            PopulateLinkedModelsData(CType(dgvLinkedModels.Tag, String))
        End If

        Return

    End Sub

    ''' <summary>
    ''' Determine Symbol path, component type, symbol type
    ''' </summary>
    Private Sub GetSymbolDetailsByDrawingName(strDatabasePath As String, strDrawingName As String, ByRef strPath As String, ByRef strSymbolType As String, ByRef strComponentType As String)

        ' The two lookup objects are created before the query so that each row's IDs can be turned
        ' into names inside the loop.
        Dim oSysLib As New HyDrawGenData("")
        Dim oComp As New ComponentData("")

        Dim oLibData As New LibrariesData(strDatabasePath, String.Empty)

        Dim odata As DataTable
        odata = oLibData.GetSymbolDetailsByDrawingName(strDrawingName)

        ' The data object is released as soon as the query returns; the DataTable it returned is
        ' read afterwards.
        oLibData.Dispose()
        oLibData = Nothing

        ' If several rows match, each pass overwrites the outputs, so the last row wins. If none
        ' match, the ByRef outputs keep the caller's values, which are empty strings in both
        ' callers.
        For i As Integer = 0 To odata.Rows.Count - 1
            ' Each column is read in its own Try, so a missing, null or non-convertible value
            ' blanks only that one output. For example, a null ApplicationID gives strSymbolType =
            ' "" while the path and component type still come through.
            Try
                strPath = CType(odata.Rows(i)("Path"), String)
            Catch ex As Exception
                strPath = ""
            End Try
            Try
                strSymbolType = oSysLib.GetApplicationName(CType(odata.Rows(i)("ApplicationID"), Integer))
            Catch ex As Exception
                strSymbolType = ""

            End Try
            Try
                strComponentType = oComp.GetCompTypeFromCompTypeID(CType(odata.Rows(i)("ComponentTypeID"), Integer))
            Catch ex As Exception
                strComponentType = ""
            End Try

        Next
        oComp.Dispose()
        oComp = Nothing
        oSysLib.Dispose()
        oSysLib = Nothing
    End Sub

    Private Sub SymbolLibraryUI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Calls the expand/collapse button handler once at load, so the property panel starts in
        ' the same state a click would give it.
        ExColButtonDisplayProp_Click(ExColButtonDisplayProp, Nothing)
        ' In subsystem mode, labels switch to subsystem wording from the resource manager. Library
        ' choice, library management, model import, import symbol and the search panel are all
        ' disabled or hidden, because subsystem types are tied to the current library.
        If mvarIsSubSystem = True Then
            EditPropertiesToolStripMenuItem.Text = oResManager.GetString("EditSubSystemType")
            tsmEditSymbolProperties.Text = oResManager.GetString("EditSubSystemType")
            tsbEditSymbolProp.Text = oResManager.GetString("EditSubSystemType")
            butManageLibrary.Enabled = False
            cmboLibrary.Enabled = False
            Label5.Text = oResManager.GetString("SubSystemType")
            tsbEditSymbolProp.ToolTipText = oResManager.GetString("EditSubSystemType")
            ImportModelDataLinkToolStripMenuItem1.Visible = False
            ImportModelDataLinkToolStripMenuItem.Visible = False
            SplitContainerSearchOptions.Visible = False
            tsmImportSymbol.Visible = False
        Else
            EditPropertiesToolStripMenuItem.Text = oResManager.GetString("EditComponentType")
            tsmEditSymbolProperties.Text = oResManager.GetString("EditComponentType")
            tsbEditSymbolProp.Text = oResManager.GetString("EditComponentType")
            tsbEditSymbolProp.ToolTipText = oResManager.GetString("EditComponentType")
            butManageLibrary.Enabled = True
            cmboLibrary.Enabled = True
        End If


    End Sub


#Region "TreeView Menu Formating"

    Private Sub CreateNewFolder(sender As Object, e As EventArgs) Handles tsbCreateNewFolder.Click, tsmAddNewFolder.Click
        FNewUserMenuItem.SetResourceManager(oResManager)
        Dim NewUserItem As New FNewUserMenuItem

        'Get Parent Node for New Node If Selected
        If TreeViewHyDwExplorer.SelectedNode IsNot Nothing Then
            ' The selected folder's Tag holds its numeric folder ID. CInt turns it into the parent
            ' ID for the new folder. With no selection, ParentNodeID keeps the dialog's default.
            NewUserItem.ParentNodeID = CInt(TreeViewHyDwExplorer.SelectedNode.Tag)
        End If

        'Get Library Name
        NewUserItem.LibraryName = mvarCurrentLibraryName


        ' The dialog is expected to create the folder and report its ID in NodeID. The tree is
        ' changed only on OK.
        If NewUserItem.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim oNewNode As TreeNode

            ' A positive parent ID places the node under the selected node; otherwise it becomes a
            ' root node. The branch mirrors where the dialog was told to put the folder.
            If NewUserItem.ParentNodeID > 0 Then
                oNewNode = TreeViewHyDwExplorer.SelectedNode.Nodes.Add(NewUserItem.TextBoxNodeName.Text)
            Else
                oNewNode = TreeViewHyDwExplorer.Nodes.Add(NewUserItem.TextBoxNodeName.Text)
            End If

            ' Storing the folder ID in Tag is what lets drag and drop, delete and later child
            ' creation find this folder in the database.
            oNewNode.Tag = NewUserItem.NodeID
        End If
    End Sub

    ''' <summary>
    ''' New Folder Renaming.
    ''' </summary>
    Private Sub RenameFolder(sender As Object, e As EventArgs) Handles tsbRenameFolder.Click, tsmRenameFolder.Click
        ' With no folder selected, for example after the selected folder was deleted, there is
        ' nothing to rename.
        If TreeViewHyDwExplorer.SelectedNode Is Nothing Then Exit Sub
        FEditUserMenuItem.SetResourceManager(oResManager)
        ' The dialog starts from the folder's current name.
        Dim EditUserItem As New FEditUserMenuItem(TreeViewHyDwExplorer.SelectedNode.Text)

        If TreeViewHyDwExplorer.SelectedNode IsNot Nothing Then
            EditUserItem.NodeID = CInt(TreeViewHyDwExplorer.SelectedNode.Tag)
        End If

        ' Root folders have no parent, so for them ParentNodeID is left at the dialog's default.
        If TreeViewHyDwExplorer.SelectedNode.Parent IsNot Nothing Then
            EditUserItem.ParentNodeID = CInt(TreeViewHyDwExplorer.SelectedNode.Parent.Tag)
        End If

        'Get Library Name
        EditUserItem.LibraryName = mvarCurrentLibraryName

        If EditUserItem.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Only the node text is updated here. A node's Tag, its folder ID, never changes on
            ' rename.
            TreeViewHyDwExplorer.SelectedNode.Text = EditUserItem.TextBoxName.Text
        End If
    End Sub

#End Region

#Region "HyDw Explorer Toolbar"

    Private Sub tsbCreateNewModelAndLink_Click(sender As Object, e As EventArgs) Handles tsbCreateNewModelAndLink.Click, tsmCreateNewModelLink.Click

        ' As with linking, a parent library (ID > 0) takes over both the name and the ID, so the
        ' new model is linked in the parent library.
        Dim strSelectedLibrary As String = mvarCurrentLibraryName
        Dim iSelectedLibrary As Integer = mvarCurrentLibraryID
        If mvarParentLibraryID > 0 Then
            strSelectedLibrary = mvarParentLibraryName
            iSelectedLibrary = mvarParentLibraryID
        End If

        Dim iApp As Integer
        Dim oJalnoVikGenData As HyDrawGenData

        Dim strSymbolType As String = String.Empty
        Dim strcompType As String = String.Empty
        Dim strPath As String = String.Empty
        Dim strDatabasename As String = String.Empty
        Dim strDatabasePath As String = String.Empty

        MExplorer.GetDatabaseNamebyLibraryName(strSelectedLibrary, strDatabasename, strDatabasePath)

        GetSymbolDetailsByDrawingName(strDatabasePath, CType(dgvLinkedModels.Tag, String), strPath, strSymbolType, strcompType)

        oJalnoVikGenData = New HyDrawGenData("")

        ' The symbol type read from the database is a name. GetApplicationID converts it back to
        ' the ID the new-model dialog expects.
        iApp = oJalnoVikGenData.GetApplicationID(strSymbolType)

        oJalnoVikGenData.Dispose()
        oJalnoVikGenData = Nothing

        fAddNewModelProperties.SetResourceManager(oResManager)
        Dim oAddModel As New fAddNewModelProperties(iApp, strcompType, mvarIsSubSystem)


        Dim oRes As DialogResult
        oRes = oAddModel.ShowDialog()
        ' Only after OK does NewModelID hold the created model. It is linked to the symbol in the
        ' grid's Tag under the resolved library ID.
        If oRes = Windows.Forms.DialogResult.OK Then
            'LinkModel to selected Symbol
            Dim iModelID As Integer
            iModelID = oAddModel.NewModelID

            Dim oComp As New ComponentData("")
            oComp.LinkComponentToSymbol(CType(dgvLinkedModels.Tag, String), iModelID, iSelectedLibrary)
            oComp.Dispose()
            oComp = Nothing

            'Update View
            PopulateLinkedModelsData(CType(dgvLinkedModels.Tag, String))

        End If

        Return

    End Sub

    Private Sub cmboLibrary_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboLibrary.SelectedIndexChanged

        ' SelectedLibrary is updated before saving, so the stored default and the component-type
        ' list both follow the combo's new text.
        SelectedLibrary = cmboLibrary.Text
        SaveselectedLibrary(SelectedLibrary)
        populateComponentType()


    End Sub

    Private Sub SaveselectedLibrary(SelectedLibrary As String)

        Dim oHydrawgendata As New HyDrawGenData("")

        ' ReadDefaultLibrary is evaluated before either write. The library read as the current
        ' default is written with flag 0, then the new selection with flag 1.
        oHydrawgendata.SetDefaultLibrary(ReadDefaultLibrary(), 0)
        oHydrawgendata.SetDefaultLibrary(SelectedLibrary, 1)
        oHydrawgendata.Dispose()
        oHydrawgendata = Nothing

    End Sub

    Private Function ReadDefaultLibrary() As String

        ' A fresh data object is created for each read.
        Using oHydrawgendata As New HyDrawGenData("")
            Return oHydrawgendata.GetDefaultLibrary
        End Using

    End Function

    Private Sub tsbDeleteFolder_Click(sender As Object, e As EventArgs) Handles tsbDeleteFolder.Click, tsmDeleteFolder.Click
        ' oIsDeleted is set even when no folder is selected and the method exits.
        oIsDeleted = True
        If TreeViewHyDwExplorer.SelectedNode Is Nothing Then Exit Sub
        If MsgBox(oResManager.GetString("AreYouSureYouWantToDeleteTheFolder") & " " & TreeViewHyDwExplorer.SelectedNode.Text & " " & oResManager.GetString("AndItsContents"), MsgBoxStyle.YesNo, DIALOGUEMESSAGE) = MsgBoxResult.Yes Then
            ' Database and file deletion run before the node leaves the tree, because
            ' DeleteFolderAndContents reads the folder IDs from this node and its children.
            ' Removing the node, at whatever depth, then drops the whole subtree from view.
            DeleteFolderAndContents(TreeViewHyDwExplorer.SelectedNode)
            TreeViewHyDwExplorer.SelectedNode.Remove()
        End If
    End Sub

    Private Sub DeleteFolderAndContents(Node As TreeNode)
        'Contents should be sub items and files


        If Node.Nodes.Count > 0 Then
            ' Deletion is depth-first: every child subtree is deleted before its parent. For
            ' example, folder 3 with child 7, which has child 9, is deleted in the order 9, 7, 3.
            For i As Integer = 0 To Node.Nodes.Count - 1 'Added for Deleting sub folder 
                DeleteFolderAndContents(Node.Nodes(i))
            Next
        End If

        Dim strDatabasePath As String = ""

        ' Each call resolves the database and symbol folder of the current library, not the
        ' parent, and opens its own LibrariesData.
        strDatabasePath = MExplorer.GetDataBasePathByLibraryName(mvarCurrentLibraryName)
        Dim oLibraryData As New LibrariesData(strDatabasePath, String.Empty)
        Dim strSymbolPath As String = MExplorer.GetSymbolLibraryPathByLibraryName(mvarCurrentLibraryName)

        ' The node's Tag gives the folder ID. The symbol library path is passed so that files
        ' under the folder can be removed along with its database rows.
        oLibraryData.DeleteFolderAndSymbol(CInt(Node.Tag), strSymbolPath, mvarCurrentLibraryName)
        oLibraryData.Dispose()
        oLibraryData = Nothing
    End Sub

    Private Sub tsbDeleteLink_Click(sender As Object, e As EventArgs) Handles tsbDeleteLink.Click, tsmDeleteLink.Click
        oIsDeleted = True
        If dgvLinkedModels.SelectedRows.Count > 0 Then
            Dim strModelCode As String
            Dim strDrawingName As String
            ' The model code is taken from column 0 of the first selected row, through the grid's
            ' column and row indexer.
            strModelCode = CType(dgvLinkedModels(0, dgvLinkedModels.SelectedRows(0).Index).Value, String)
            If MsgBox(oResManager.GetString("ModelLinkWillBeDeletedPermanentlyClickOkToContinue"), MsgBoxStyle.OkCancel, DIALOGUEMESSAGE) = MsgBoxResult.Ok Then
                Dim iModelCodeID As Integer
                Dim iLib As Integer

                ' The drawing name is the file name of the symbol path without its extension. For
                ' example, a Tag of C:\Lib\Symbols\Valve01.gif gives Valve01.
                strDrawingName = MExplorer.oUtility.GetFileName(CType(dgvLinkedModels.Tag, String))
                strDrawingName = MExplorer.oUtility.GetFileNameWithOutExt(strDrawingName)

                'get Model Code ID
                'Get Drawing Name
                iLib = mvarCurrentLibraryID
                ' The link is deleted under the parent library's ID when one exists, matching the
                ' library under which links are created.
                If mvarParentLibraryID > 0 Then
                    iLib = mvarParentLibraryID
                End If

                Dim oComp As New ComponentData("")
                iModelCodeID = oComp.getModelCodeIDbyModelCode(strModelCode)

                ' The list is refreshed only when the delete reports success; on failure the grid
                ' still shows the link.
                If oComp.DeleteModelCodeSymbolLink(iModelCodeID, strDrawingName, iLib) = True Then
                    PopulateLinkedModelsData(CType(dgvLinkedModels.Tag, String)) 'Updates Linked Models List

                End If
                oComp.Dispose()
                oComp = Nothing


            End If


        End If
    End Sub


    Private Sub tbsSaveData_ButtonClick(sender As Object, e As EventArgs) Handles tbsSaveData.ButtonClick
        If dgvLinkedModels.SelectedRows.Count > 0 Then
            Dim strModelCode As String
            ' The selected row's model code is turned into its database ID, because SaveModel
            ' takes the ID rather than the code.
            strModelCode = CType(dgvLinkedModels(0, dgvLinkedModels.SelectedRows(0).Index).Value, String)

            'get Model Code ID

            Dim iModelCodeID As Integer
            Dim oComp As New ComponentData("")
            iModelCodeID = oComp.getModelCodeIDbyModelCode(strModelCode)

            oComp.Dispose()
            oComp = Nothing

            ' After a successful save the linked-model list is rebuilt. oIsDeleted is set to True
            ' first.
            If EditModelProperties1.SaveModel(iModelCodeID, True) = True Then
                oIsDeleted = True
                PopulateLinkedModelsData(CType(dgvLinkedModels.Tag, String))

            End If

        End If

    End Sub

    Private Sub tbsSaveAsNewModel_Click(sender As Object, e As EventArgs) Handles tbsSaveAsNewModel.Click
        Dim iModelCodeID As Integer
        ' iModelCodeID receives the new model's ID from SaveAsNewModel. That ID is linked to the
        ' symbol only when the save succeeds.
        If EditModelProperties1.SaveAsNewModel(iModelCodeID) = True Then
            'LinkComponent to Symbol
            Dim iLib As Integer
            ' The parent library's ID takes priority (ID > 0), just as when linking an existing or
            ' newly created model.
            iLib = mvarCurrentLibraryID
            If mvarParentLibraryID > 0 Then
                iLib = mvarParentLibraryID
            End If

            Dim oComp As New ComponentData("")
            oComp.LinkComponentToSymbol(CType(dgvLinkedModels.Tag, String), iModelCodeID, iLib)
            oComp.Dispose()
            oComp = Nothing
            oIsDeleted = True
            PopulateLinkedModelsData(CType(dgvLinkedModels.Tag, String))

        End If
    End Sub


    ''' <summary>
    ''' Delete Symbol from Database and Library Folders.
    ''' </summary>
    Private Sub tsbDeleteSymbol_Click(sender As Object, e As EventArgs) Handles tsbDeleteSymbol.Click, tsmDeleteSymbol.Click
        '1. Delete Drawing Name from Drawing name.
        '2. Delete all links with model codes.
        '3. Delete files which are in the parent library folder (if their subcomponent they cab be deleted with files)


        oIsDeleted = True

        ' Nothing is changed unless a symbol is selected and the user answers Yes; either refusal
        ' exits before any deletion.
        Dim oItem As System.Windows.Forms.ListViewItem = Nothing
        If ListViewHyDwExplorer.SelectedItems.Count > 0 Then
            If MsgBox(oResManager.GetString("AreYouSureYouWantToDeleteTheSelectedSymbol"), MsgBoxStyle.YesNo, DIALOGUEMESSAGE) = MsgBoxResult.Yes Then
                oItem = ListViewHyDwExplorer.SelectedItems(0)
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        ' The item's Tag is taken as the icon image path. Replacing "gif" in its last folder and
        ' extension with "vss" derives the stencil path, so S\Pumps\Pumpsgif\P1.gif becomes
        ' S\Pumps\Pumpsvss\P1.vss.
        Dim strSymIconImage As String = CType(oItem.Tag, String)
        Dim strSymIcon As String = System.Text.RegularExpressions.Regex.Replace(strSymIconImage, "gif(\\[^\\]*\.)gif$", "vss$1vss")

        Dim strDrawingName As String = CType(oItem.Tag, String)
        strDrawingName = MExplorer.oUtility.GetFileName(strDrawingName)
        strDrawingName = MExplorer.oUtility.GetFileNameWithOutExt(strDrawingName)

        Dim strDatabasePath As String = ""

        ' Database rows are removed in the current library's database, and links under
        ' mvarCurrentLibraryID. Unlike link deletion, this does not switch to the parent library.
        strDatabasePath = MExplorer.GetDataBasePathByLibraryName(mvarCurrentLibraryName)

        Dim oSymData As New CSymbolList
        Dim strSymbolName As String = String.Empty
        Dim oLibData As New LibrariesData(strDatabasePath, String.Empty)
        oLibData.DeleteSymbolDrawingName(strDrawingName)
        oLibData.Dispose()
        oLibData = Nothing
        Dim odata As ComponentData = New ComponentData("")
        odata.DeleteModelCodeSymbolLink(strDrawingName, mvarCurrentLibraryID)
        odata.Dispose()
        odata = Nothing


        ' Files are deleted only when ParentLibraryDrawingNames exists and does not contain this
        ' drawing name. When the list is Nothing, or contains the name, only the database rows and
        ' the list entry are removed.
        If ParentLibraryDrawingNames Is Nothing Then
            'This is fine just go on

        Else
            If ParentLibraryDrawingNames.Contains(strDrawingName) = True Then
                'Do not Delete any files. this will also affect parent Library.
                'Do nothing here. Just remove from the library
            Else
                'File can be deleted. it is not in the parent Library.
                'Delete the files

                Try
                    ' The .vss and .dwg files are deleted only if they exist. Any IO error inside
                    ' this Try is shown in a message box and skips the remaining file deletes; the
                    ' list item is still removed afterwards.
                    If IO.File.Exists(strSymIcon) Then
                        IO.File.Delete(strSymIcon)
                    End If

                    ' Derives the drawing-file path from the stencil path. For example,
                    ' S\Pumps\Pumpsvss\P1.vss becomes S\Pumps\Pumpsdwg\P1.dwg.
                    strSymIcon = System.Text.RegularExpressions.Regex.Replace(strSymIcon, "vss(\\[^\\]*\.)vss$", "dwg$1dwg")

                    If IO.File.Exists(strSymIcon) Then
                        IO.File.Delete(strSymIcon)
                    End If

                    IO.File.Delete(strSymIconImage)

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, Me.FindForm.Text)

                End Try
            End If
        End If

        ' The item leaves the list view whether or not any files were deleted.
        ListViewHyDwExplorer.Items.Remove(oItem)

    End Sub


    Private Sub EditPropertiesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditPropertiesToolStripMenuItem.Click, tsmEditSymbolProperties.Click
        'Shows the properties of the compoenents based on selection and form selected.
        Dim oItem As System.Windows.Forms.ListViewItem = Nothing
        If ListViewHyDwExplorer.SelectedItems.Count > 0 Then
            oItem = ListViewHyDwExplorer.SelectedItems(0)
        Else
            Exit Sub
        End If

        ' The database path comes from the current library, not the parent. The dialog receives
        ' the drawing name without extension.
        Dim strDatabaseName As String = MExplorer.GetDataBasePathByLibraryName(mvarCurrentLibraryName)

        Dim strDrawingName As String = MExplorer.oUtility.GetFileName(CType(oItem.Tag, String))
        strDrawingName = MExplorer.oUtility.GetFileNameWithOutExt(strDrawingName)

        EditSymbolProperties.SetResourceManager(oResManager)
        Dim oFrmEditSym As New EditSymbolProperties(strDrawingName, strDatabaseName, mvarCurrentLibraryID, mvarIsSubSystem)

        oFrmEditSym.ShowDialog()
    End Sub

    Private Sub tsbAddNewSymbol_ButtonClick(sender As Object, e As EventArgs) Handles tsbAddNewSymbol.ButtonClick, tsmAddNewSymbol.Click, AddNewSymbolDrpDwn.Click
        ' Without a selected folder the user is told to pick one. No other action happens in this
        ' handler.
        If TreeViewHyDwExplorer.SelectedNode Is Nothing Then
            MsgBox(oResManager.GetString("SelectFolderToAddSymbol"), MsgBoxStyle.OkOnly, ParentForm.Text)
            Exit Sub
        End If
    End Sub

    Private Sub tsbBuildNewSymbol_Click(sender As Object, e As EventArgs) Handles tsbBuildNewSymbol.Click, tsmBuildNewSymbol.Click

    End Sub

    Private Sub tsbEditSymbolProp_ButtonClick(sender As Object, e As EventArgs) Handles tsbEditSymbolProp.ButtonClick, tsmEditSymbol.Click, EditSymbolDrpDwn.Click
        Dim oItem As System.Windows.Forms.ListViewItem = Nothing
        If ListViewHyDwExplorer.SelectedItems.Count > 0 Then
            oItem = ListViewHyDwExplorer.SelectedItems(0)
        Else
            Exit Sub
        End If
        Dim strDatabaseName As String = Nothing
        ' In subsystem mode, the database path is built from the subsystem data folder, a MenuData
        ' subfolder and the name returned by the lookup. For example, D:\Sub plus Menus.mdb gives
        ' D:\Sub\MenuData\Menus.mdb.
        If mvarIsSubSystem = True Then
            Dim strlibraryname As String = Nothing
            Dim strMenuDatabaseName As String
            strMenuDatabaseName = MExplorer.GetDatabaseNamebyLibraryName(mvarCurrentLibraryName, strlibraryname, strDatabaseName)
            strDatabaseName = MExplorer.oUtility.SubSystemDataPath + "\MenuData\" + strMenuDatabaseName
        Else
            strDatabaseName = MExplorer.GetDataBasePathByLibraryName(mvarCurrentLibraryName)
        End If


        Dim strDrawingName As String = MExplorer.oUtility.GetFileName(CType(oItem.Tag, String))
        strDrawingName = MExplorer.oUtility.GetFileNameWithOutExt(strDrawingName)

        EditSymbolProperties.SetResourceManager(oResManager)
        ' Both edit handlers open the same dialog. This one can point it at the subsystem menu
        ' database.
        Dim oFrmEditSym As New EditSymbolProperties(strDrawingName, strDatabaseName, mvarCurrentLibraryID, mvarIsSubSystem)
        oFrmEditSym.ShowDialog()

    End Sub

#End Region

#Region "Drag and Drop"

    ''' <summary>
    ''' Moves the dragged listview item or folder to the target folder under a library.
    ''' </summary>
    Private Sub TreeViewHyDwExplorer_DragDrop(sender As Object, e As DragEventArgs) Handles TreeViewHyDwExplorer.DragDrop
        Try
            Dim strDatabaseName As String = String.Empty
            Dim strSymbolLibraryPath As String = String.Empty
            ' GetData returns Nothing when the payload is not of the requested type. One of these
            ' is set for a list-item drag and the other for a folder drag.
            Dim draggedItem As ListViewItem = CType(e.Data.GetData(GetType(ListViewItem)), ListViewItem)
            Dim draggedNode As TreeNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)

            Dim targetPoint As System.Drawing.Point = New System.Drawing.Point(e.X, e.Y)
            ' Drag coordinates are in screen space, so they are converted to tree client
            ' coordinates before the node under the pointer is found.
            Dim targetNode As TreeNode = Me.TreeViewHyDwExplorer.GetNodeAt(Me.TreeViewHyDwExplorer.PointToClient(targetPoint))

            ' The target folder's ID, read from its Tag, becomes the new folder for a symbol or
            ' the new parent for a folder.
            Dim strNodeID As String = CType(targetNode.Tag, String)

            Dim oSymData As New CSymbolList
            Dim strSymbolName As String = String.Empty
            ' The library path filled by the lookup is what LibrariesData is opened with.
            MExplorer.GetDatabaseNamebyLibraryName(mvarCurrentLibraryName, strDatabaseName, strSymbolLibraryPath)
            Dim oLibData As New LibrariesData(strSymbolLibraryPath, String.Empty)


            If Not draggedItem Is Nothing Then

                ' A symbol dropped on the folder already selected is ignored. Otherwise its folder
                ' is updated in the database by drawing name and the item leaves the current list.
                If TreeViewHyDwExplorer.SelectedNode Is Nothing OrElse TreeViewHyDwExplorer.SelectedNode.Tag <> targetNode.Tag Then

                    Dim strDrawingName As String = MExplorer.oUtility.GetFileName(CType(draggedItem.Tag, String))
                    strDrawingName = MExplorer.oUtility.GetFileNameWithOutExt(strDrawingName)

                    oLibData.UpdateSymbolFolder(strDrawingName, strNodeID)
                    Me.ListViewHyDwExplorer.Items.Remove(draggedItem)
                End If
            ElseIf Not draggedNode Is Nothing Then
                ' A folder dropped onto itself is ignored before the confirmation is asked.
                If strNodeID <> draggedNode.Tag Then
                    If MsgBox(oResManager.GetString("AreYouSureYouWantToMoveThe") & " " & draggedNode.Text & " " & oResManager.GetString("Folder"), MsgBoxStyle.YesNo, DIALOGUEMESSAGE) = MsgBoxResult.Yes Then
                        ' A root-level target has no parent to check, so the folder is moved at
                        ' once. The node is moved in the tree first and then ChangeParentFolder
                        ' records the new parent ID.
                        If targetNode.Parent Is Nothing Then
                            draggedNode.Remove()
                            targetNode.Nodes.Add(draggedNode)
                            oLibData.ChangeParentFolder(strNodeID, CType(draggedNode.Tag, String))
                        Else
                            ' A target inside the dragged folder, at any depth, refuses the
                            ' move: for example folder A dropped onto A\B or onto A\B\C.
                            If Not (targetNode.FullPath & "\").StartsWith(draggedNode.FullPath & "\") Then
                                draggedNode.Remove()
                                targetNode.Nodes.Add(draggedNode)
                                oLibData.ChangeParentFolder(strNodeID, CType(draggedNode.Tag, String))
                            Else
                                ' On refusal the drop highlight is reset before leaving, because
                                ' the common reset at the end is skipped.
                                MsgBox(oResManager.GetString("ParentFolderCanNotMoveToItsOwnChildFolder"), MsgBoxStyle.Information, DIALOGUEMESSAGE)
                                oLibData.Dispose()
                                oLibData = Nothing
                                DragSelectedNode.ImageIndex = 0
                                Exit Sub

                            End If

                        End If
                    End If

                End If
            End If
            oLibData.Dispose()
            oLibData = Nothing
            ' DragOver marked this node with image 2; index 0 restores the normal folder image
            ' once the drop finishes.
            DragSelectedNode.ImageIndex = 0
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TreeViewHyDwExplorer_DragEnter(sender As Object, e As DragEventArgs) Handles TreeViewHyDwExplorer.DragEnter
        ' Every drag entering the tree is offered as a move, whatever its data. DragDrop sorts out
        ' the payload type.
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub TreeViewHyDwExplorer_DragLeave(sender As Object, e As EventArgs) Handles TreeViewHyDwExplorer.DragLeave
        ' DragSelectedNode is shared by the DragOver, DragLeave and DragDrop handlers. Leaving the
        ' tree clears its highlight.
        If DragSelectedNode IsNot Nothing Then
            DragSelectedNode.ImageIndex = 0
        End If
    End Sub

    Private Sub TreeViewHyDwExplorer_DragOver(sender As Object, e As DragEventArgs) Handles TreeViewHyDwExplorer.DragOver
        ' The previous highlight is cleared before the node under the pointer is found again, so
        ' at most one node shows image 2 at a time.
        If DragSelectedNode IsNot Nothing Then
            DragSelectedNode.ImageIndex = 0
        End If

        Dim targetPoint As System.Drawing.Point = New System.Drawing.Point(e.X, e.Y)
        DragSelectedNode = Me.TreeViewHyDwExplorer.GetNodeAt(Me.TreeViewHyDwExplorer.PointToClient(targetPoint))

        If DragSelectedNode IsNot Nothing Then
            DragSelectedNode.ImageIndex = 2
        End If
    End Sub

    Private Sub TreeViewHyDwExplorer_DrawNode(sender As Object, e As DrawTreeNodeEventArgs) Handles TreeViewHyDwExplorer.DrawNode
        ' The state is tested for an exact match with Selected, so a node whose state combines
        ' Selected with other flags gets the window colours. Both branches still let the control
        ' draw the node.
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

    Private Sub TreeViewHyDwExplorer_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles TreeViewHyDwExplorer.ItemDrag
        ' The dragged TreeNode itself is the drag payload. This is what DragDrop reads back
        ' through GetData(TreeNode).
        Me.TreeViewHyDwExplorer.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    Private Sub TreeViewHyDwExplorer_Mousedown(sender As Object, e As MouseEventArgs) Handles TreeViewHyDwExplorer.MouseDown

        ' Pressing any mouse button selects the node under the pointer, or clears the selection on
        ' empty space. Later toolbar, menu and drag actions then work on that node.
        Dim targetNode As TreeNode = Me.TreeViewHyDwExplorer.GetNodeAt(e.X, e.Y)
        Me.TreeViewHyDwExplorer.SelectedNode = targetNode

        ' The folder delete, rename and move-up/move-down commands are usable only while a node is
        ' under the pointer.
        If targetNode Is Nothing Then
            Me.tsbDeleteFolder.Enabled = False
            Me.tsbRenameFolder.Enabled = False
            Me.tsmMoveDown.Enabled = False
            Me.tsmMoveUp.Enabled = False
            Me.tsbMoveUp.Enabled = False
            Me.tsbMoveDown.Enabled = False
        Else
            Me.tsbDeleteFolder.Enabled = True
            Me.tsbRenameFolder.Enabled = True
            Me.tsmMoveDown.Enabled = True
            Me.tsmMoveUp.Enabled = True
            Me.tsbMoveUp.Enabled = True
            Me.tsbMoveDown.Enabled = True
        End If


    End Sub

#End Region


End Class
