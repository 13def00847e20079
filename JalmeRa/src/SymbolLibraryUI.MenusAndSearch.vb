Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports HyDrawDataManger
Imports System.Collections.Generic
Imports HyDrawLibraryManager_DCBuilder
Imports VestLocalization

Partial Public Class SymbolLibraryUI
    Inherits System.Windows.Forms.UserControl

    'Use to define custom ListView Sorting
    Private Class ListViewIndexComparer
        Implements System.Collections.IComparer
        ''' <summary>
        ''' Subtracting the indexes gives a negative, zero or positive result, so a sort with this
        ''' comparer keeps items in their current index order. For example, items at 3 and 7 give
        ''' -4, so the item at 3 stays first. Passing anything that is not a ListViewItem makes the
        ''' cast throw.
        ''' </summary>
        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Return CType(x, ListViewItem).Index - CType(y, ListViewItem).Index 'compare index right upto 65536 (highest)
        End Function
    End Class
    'store ID of selectednode in various datasets (like selected folder , symbol)
    'At some points if user modify data it is important to know that the data is either deleted or user has chosen not to save it.Restricting save.

    Private Sub TreeViewHyDwExplorer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeViewHyDwExplorer.MouseUp
        'Display the context menu only if the right mouse button is clicked
        If e.Button = Windows.Forms.MouseButtons.Right Then
            'Point the slected node in the tree view to the mouse location
            Dim n As TreeNode = TreeViewHyDwExplorer.GetNodeAt(e.X, e.Y)
            ' The node under the cursor is selected first so that the menu actions work on the
            ' clicked node. Right-clicking empty space gives Nothing and clears the selection.
            TreeViewHyDwExplorer.SelectedNode = n

            ' The label is set before the node check, so it is correct even when no node was hit.
            If mvarIsSubSystem Then
                tsmEditComponentType.Text = oResManager.GetString("EditSubSystemType")
            Else
                tsmEditComponentType.Text = oResManager.GetString("EditComponentType")
            End If
            'determine whether a valid node is selected
            If n Is Nothing Then
                'Disable the context menu items
                tsmDeleteFolder.Enabled = False
                tsmRenameFolder.Enabled = False
                tsmAddNewFolder.Enabled = True
                tsmEditComponentType.Enabled = False
                tsmMoveDown.Enabled = False
                tsmMoveUp.Enabled = False
                tsbMoveUp.Enabled = False
                tsbMoveDown.Enabled = False

            Else
                ' Move Up and Move Down are enabled only when a sibling exists on that side, which
                ' matches the move handlers doing nothing without one. The menu items and toolbar
                ' buttons are kept in step.
                If n.PrevNode Is Nothing Then
                    tsmMoveUp.Enabled = False
                    tsbMoveUp.Enabled = False
                Else
                    tsmMoveUp.Enabled = True
                    tsbMoveUp.Enabled = True
                End If
                If n.NextNode Is Nothing Then
                    tsmMoveDown.Enabled = False
                    tsbMoveDown.Enabled = False
                Else
                    tsmMoveDown.Enabled = True
                    tsbMoveDown.Enabled = True
                End If
                'Enable the context menu items
                tsmDeleteFolder.Enabled = True
                tsmRenameFolder.Enabled = True
                tsmAddNewFolder.Enabled = True
                tsmEditComponentType.Enabled = True
            End If
            'To show the context menu at the mouse location
            ContextMenuFolder.Show(TreeViewHyDwExplorer, New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub tsbConfigureDCValve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbConfigureDCValve.Click, tsmConfigureAddDCValeSymbol.Click
        Dim oSymbolBuilder As CSymbolBuilder
        Dim strLibraryname As String
        Dim strLibraryIRN As String = String.Empty
        Dim strDatabase As String = String.Empty
        If TreeViewHyDwExplorer.SelectedNode Is Nothing Then
            MsgBox(oResManager.GetString("SelectFolderToAddSymbol"), MsgBoxStyle.OkOnly, Me.ParentForm.Text)
            Exit Sub
        End If
        ' Only the library IRN is used below; the database name filled in alongside it is not used
        ' in this method.
        strLibraryname = mvarCurrentLibraryName
        GetDatabaseNamebyLibraryName(strLibraryname, strDatabase, strLibraryIRN)

        Dim bIsOkClicked As Boolean
        bIsOkClicked = False

        Try
            'Create and initiate the builder
            oSymbolBuilder = New CSymbolBuilder()
            ' The builder's properties are set before ClassInitialise, which runs the builder with
            ' them. The window handle is passed as a 32-bit integer.
            oSymbolBuilder.AccessCode = "123456789A-Z!@#"
            oSymbolBuilder.HyDrawExplorerHwndLng = Me.Handle.ToInt32()
            oSymbolBuilder.IsOkClicked = False
            oSymbolBuilder.CalledApplication = "Explorer"

            ' The selected node's Tag holds the folder ID. After ClassInitialise returns,
            ' IsOkClicked tells whether the user confirmed, and only then is the folder's page
            ' reloaded.
            oSymbolBuilder.ClassInitialise(TreeViewHyDwExplorer.SelectedNode.Tag, strLibraryIRN, strLibraryname)

            If oSymbolBuilder.IsOkClicked Then
                Call ViewPageDetails(TreeViewHyDwExplorer.SelectedNode.Tag)
            End If
            'release object
            oSymbolBuilder = Nothing

        Catch ex As Exception
            MsgBox(oResManager.GetString("UnableToOpenVisio") & ControlChars.NewLine & oResManager.GetString("ThisFeatureRequiresMicrosoftVisio"), MsgBoxStyle.OkOnly, DIALOGUEMESSAGE)
        End Try
    End Sub
    Private Sub tsmEditComponentType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEditComponentType.Click

        If TreeViewHyDwExplorer.SelectedNode Is Nothing Then Exit Sub
        Dim datBasePath As String = GetDataBasePathByLibraryName(mvarCurrentLibraryName)

        ' The resource manager is set on the dialog class itself, before the instance is created.
        EditComponentType.SetResourceManager(oResManager)
        ' The dialog gets the folder ID from the node Tag, the database path of the current
        ' library, and whether the node is a subsystem.
        Dim oEditComponentType As New EditComponentType(TreeViewHyDwExplorer.SelectedNode.Tag, datBasePath, mvarIsSubSystem)
        oEditComponentType.ShowDialog()
    End Sub

    ''' <summary>
    ''' The sibling order is changed in the database first, and the tree is then rearranged to match
    ''' without reloading it.
    ''' </summary>
    Private Sub tsmMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmMoveUp.Click, tsbMoveUp.Click
        NodeSelectedProgrammatically = True
        If TreeViewHyDwExplorer.SelectedNode IsNot Nothing Then
            Dim datBasePath As String = GetDataBasePathByLibraryName(mvarCurrentLibraryName)
            Dim prevNode As TreeNode = TreeViewHyDwExplorer.SelectedNode.PrevNode

            If prevNode IsNot Nothing Then
                ' Tags are converted to Integer implicitly, so each folder node's Tag must hold a
                ' numeric ID.
                Dim sourceNodeID As Integer = TreeViewHyDwExplorer.SelectedNode.Tag
                Dim targetNodeID As Integer = prevNode.Tag
                ' This LibrariesData is opened with the database path, while search and import
                ' open it with the library IRN.
                Dim pLibrary As New HyDrawDataManger.LibrariesData(datBasePath, String.Empty)
                pLibrary.ChangeNodeOrder(sourceNodeID, targetNodeID)
                pLibrary.Dispose()
                pLibrary = Nothing
                ' Removing the node does not change the index of the earlier sibling, so inserting
                ' at prevNode.Index puts the node just before it. With siblings A(0), B(1) and
                ' C(2), moving C up removes C and inserts it at B's index 1, giving A, C, B.
                Dim dragNode As TreeNode = TreeViewHyDwExplorer.SelectedNode
                TreeViewHyDwExplorer.SelectedNode.Remove()

                ' Root-level nodes have no Parent, so they go back into the TreeView's own Nodes
                ' collection.
                If prevNode.Parent Is Nothing Then
                    TreeViewHyDwExplorer.Nodes.Insert(prevNode.Index, dragNode)
                Else
                    prevNode.Parent.Nodes.Insert(prevNode.Index, dragNode)
                End If
                ' The moved node is reselected so that pressing the button again keeps moving the
                ' same folder.
                TreeViewHyDwExplorer.SelectedNode = dragNode
            End If
        End If
        NodeSelectedProgrammatically = False
    End Sub

    Private Sub tsmMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmMoveDown.Click, tsbMoveDown.Click
        NodeSelectedProgrammatically = True
        If TreeViewHyDwExplorer.SelectedNode IsNot Nothing Then
            Dim datBasePath As String = GetDataBasePathByLibraryName(mvarCurrentLibraryName)
            Dim nextNode As TreeNode = TreeViewHyDwExplorer.SelectedNode.NextNode

            If nextNode IsNot Nothing Then
                Dim sourceNodeID As Integer = TreeViewHyDwExplorer.SelectedNode.Tag
                Dim targetNodeID As Integer = nextNode.Tag
                Dim pLibrary As New HyDrawDataManger.LibrariesData(datBasePath, String.Empty)
                pLibrary.ChangeNodeOrder(sourceNodeID, targetNodeID)
                pLibrary.Dispose()
                pLibrary = Nothing
                Dim dragNode As TreeNode = TreeViewHyDwExplorer.SelectedNode
                TreeViewHyDwExplorer.SelectedNode.Remove()
                ' After removal the next sibling's index drops by one, so inserting at its index
                ' plus one lands just after it. With A(0), B(1) and C(2), moving A down leaves
                ' B(0), C(1), and inserting at 0 + 1 gives B, A, C.
                If nextNode.Parent Is Nothing Then
                    TreeViewHyDwExplorer.Nodes.Insert(nextNode.Index + 1, dragNode)
                Else
                    nextNode.Parent.Nodes.Insert(nextNode.Index + 1, dragNode)
                End If
                TreeViewHyDwExplorer.SelectedNode = dragNode
            End If
        End If
        NodeSelectedProgrammatically = False
    End Sub

    Private Sub lblResultStatus_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblResultStatus.MouseUp
        'Display the context menu only if the Right mouse button is clicked
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-click on the result label opens the linked-models menu at the mouse
            ' position.
            ContextMenuLinkedModels.Show(lblResultStatus, New Point(e.X, e.Y))
        End If
    End Sub
    Private Sub ImportModelDataLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportModelDataLinkToolStripMenuItem.Click, _
         ImportModelDataLinkToolStripMenuItem1.Click
        Dim strComponentType As String = String.Empty
        Dim strPath As String = String.Empty
        Dim strSymbolType As String = String.Empty
        Dim strDatabase As String = String.Empty
        Dim strLibraryIRN As String = String.Empty
        Dim strLibraryname As String = mvarCurrentLibraryName

        ' Models are linked under the parent library when one exists, so the lookup and the
        ' linking below use the same library.
        Dim iLibraryID As Integer = mvarCurrentLibraryID
        If mvarParentLibraryID > 0 Then
            strLibraryname = mvarParentLibraryName
            iLibraryID = mvarParentLibraryID
        End If

        GetDatabaseNamebyLibraryName(strLibraryname, strDatabase, strLibraryIRN)
        ' The symbol key in the grid Tag is looked up to fill in the symbol's path, symbol type and
        ' component type. The symbol type gives the application ID; the import dialog gets the component type.
        GetSymbolDetailsByDrawingName(strLibraryIRN, dgvLinkedModels.Tag, strPath, strSymbolType, strComponentType)
        Dim datGen As New HyDrawGenData("")
        Dim intApplicationID As Integer = datGen.GetApplicationID(strSymbolType)
        datGen.Dispose()
        datGen = Nothing
        Try
            HyDraw_ImportModelData.ImportfromExcel.SetResourceManager(oResManager)
            Dim oImportModel As New HyDraw_ImportModelData.ImportfromExcel(intApplicationID, strComponentType, True, True)
            oImportModel.ShowDialog()
            ' If NewModelCodeIDArray is Nothing or throws, nothing is linked and the grid is left
            ' as it is.
            Try
                Dim NewModelCodeIDs As Integer() = oImportModel.NewModelCodeIDArray
                If NewModelCodeIDs Is Nothing = False Then
                    Dim dat As New ComponentData(String.Empty)
                    ' Each newly imported model code ID is linked to the shown symbol, and the
                    ' grid is refreshed once after all links are made.
                    For i As Integer = 0 To NewModelCodeIDs.Length - 1
                        dat.LinkComponentToSymbol(dgvLinkedModels.Tag, NewModelCodeIDs(i), iLibraryID)
                    Next
                    dat.Dispose()
                    dat = Nothing
                    Call PopulateLinkedModelsData(dgvLinkedModels.Tag)
                End If
            Catch ex As Exception
                'Just no new model added. Display error is not needed. So ignor this catch
            End Try

            oImportModel = Nothing

        Catch ex As Exception
        End Try
    End Sub

    Private Sub tbsSaveDataDropDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbsSaveDataDropDown.Click
        Call saveModelData(True)
    End Sub

    ''' <summary>
    ''' The ID of the selected model code is found first, and EditModelProperties1 then saves the
    ''' properties under that ID. ShowpromptForReqData is passed through. On success oIsDeleted is
    ''' set so that SaveModelDataChanges will not prompt again, and the grid is reloaded. The result
    ''' is False only when SaveModel returns False.
    ''' </summary>
    Private Function saveModelData(ByVal ShowpromptForReqData As Boolean) As Boolean
        Dim ModelID As Integer
        Dim dat As New ComponentData("")
        ModelID = dat.getModelCodeIDbyModelCode(strSelectedmodelCode)
        dat.Dispose()
        dat = Nothing

        If EditModelProperties1.SaveModel(ModelID, ShowpromptForReqData) Then
            oIsDeleted = True
            Call PopulateLinkedModelsData(dgvLinkedModels.Tag)
        Else
            Return False
        End If
        Return True
    End Function

    Private Sub butManageLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butManageLibrary.Click
        ' The grid's binding is dropped, and a collection is forced with pending finalizers waited
        ' for, before the library management dialog opens.
        dgvLinkedModels.DataSource = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()

        fManageSymbolLibrary.SetResourceManager(oResManager)
        Dim ofManageSymbolLibrary As New fManageSymbolLibrary
        ofManageSymbolLibrary.ShowDialog(Me)
        ' The library drop-down is rebuilt after the dialog closes, so it lists the libraries as
        ' they stand then.
        Call PopulateLibraryDropDown()
    End Sub

    Private Sub tsmCopyAllLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmCopyAllLink.Click
        ' The file name of the grid Tag without its extension is the key that the linked models
        ' are looked up by.
        Dim strDrawingName As String = MExplorer.oUtility.GetFileName(dgvLinkedModels.Tag)
        strDrawingName = MExplorer.oUtility.GetFileNameWithOutExt(strDrawingName)

        Dim pComp As New ComponentData("")
        Dim CopiedSymbolList As DataTable = pComp.GetModelDataLinkedToSymbol(strDrawingName, mvarCurrentLibraryID)

        ' Only a non-empty table is put on the clipboard, under the custom format "CopieData".
        ' When the symbol has no links, the clipboard is left untouched.
        If CopiedSymbolList.Rows.Count > 0 Then
            Clipboard.SetData("CopieData", CopiedSymbolList)
        End If

        pComp.Dispose()
        pComp = Nothing
    End Sub

    Private Sub tsmPastAllLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmPastAllLink.Click
        Dim CopyData As DataTable = Nothing
        Dim ModelCodeID As String
        ' The clipboard is cleared once it has been read, so each copy can be pasted only once.
        If Clipboard.ContainsData("CopieData") Then
            CopyData = Clipboard.GetData("CopieData")
            Clipboard.Clear()
        End If
        If CopyData Is Nothing Then Exit Sub
        ' Copying reads links under the current library ID, while pasting writes them under the
        ' parent library ID when one exists.
        Dim iLibraryID As Integer = mvarCurrentLibraryID
        If mvarParentLibraryID > 0 Then iLibraryID = mvarParentLibraryID

        Dim pComp As New ComponentData("")
        For i As Integer = 0 To CopyData.Rows.Count - 1
            ' The first column of the copied table holds the model code ID.
            ModelCodeID = CopyData.Rows(i).Item(0)
            pComp.LinkComponentToSymbol(dgvLinkedModels.Tag, ModelCodeID, iLibraryID)
        Next
        pComp.Dispose()
        pComp = Nothing

        Call PopulateLinkedModelsData(dgvLinkedModels.Tag)
    End Sub

    Private Sub MonthCalendar1_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        MonthCalendar1.Hide()
        butCloseCalender.Hide()
        ' The short-date strings are compared so that a one-day selection shows a single date, and
        ' a range shows "start .. end". Search reads the calendar's selection, not this text, so
        ' the text only displays the dates and marks the date filter as set.
        If MonthCalendar1.SelectionStart.ToShortDateString = MonthCalendar1.SelectionEnd.ToShortDateString Then
            txtDate.Text = MonthCalendar1.SelectionStart.ToShortDateString
        Else
            txtDate.Text = MonthCalendar1.SelectionStart.ToShortDateString & " .. " & MonthCalendar1.SelectionEnd.ToShortDateString
        End If

    End Sub

    Private Sub btnSelectDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectDate.Click
        If MonthCalendar1.Visible Then
            MonthCalendar1.Hide()
            butCloseCalender.Hide()
        Else
            MonthCalendar1.Show()
            ' The calendar's right edge is lined up with the button's right edge. For example, a
            ' button with Left 300 and Width 25 and a calendar of width 230 gives a Left of 95, so
            ' the calendar ends at 325.
            MonthCalendar1.Left = btnSelectDate.Left - MonthCalendar1.Width + btnSelectDate.Width
            ' The close button is placed 4 pixels inside the calendar's bottom-right corner.
            butCloseCalender.Top = MonthCalendar1.Top + MonthCalendar1.Height - butCloseCalender.Height - 4
            butCloseCalender.Left = MonthCalendar1.Left + MonthCalendar1.Width - butCloseCalender.Width - 4
            butCloseCalender.Show()
            butCloseCalender.BringToFront()
        End If
    End Sub
    Private Sub ExColButtonDisplayProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExColButtonDisplayProp.Click

        ' Collapsing puts the splitter 25 pixels above the bottom, and expanding puts it 240
        ' pixels above. ImageIndex 1 marks the collapsed state and 0 the expanded state.
        If SplitContainerSearchOptions.Panel2Collapsed = False Then
            SplitContnrLibSearch.SplitterDistance = SplitContnrLibSearch.Height - 25
            SplitContainerSearchOptions.Panel2Collapsed = True
            ExColButtonDisplayProp.ImageIndex = 1
        Else
            SplitContnrLibSearch.SplitterDistance = SplitContnrLibSearch.Height - 240
            SplitContainerSearchOptions.Panel2Collapsed = False
            ExColButtonDisplayProp.ImageIndex = 0
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        dgvLinkedModels.DataSource = Nothing

        ' The button is disabled while the search runs and is enabled again at the end.
        btnSearch.Enabled = False
        Dim strDatabasePath As String = String.Empty
        Dim strLibraryIRN As String = String.Empty
        GetDatabaseNamebyLibraryName(mvarCurrentLibraryName, strDatabasePath, strLibraryIRN)

        Dim pLibraries As New LibrariesData(strLibraryIRN, String.Empty)

        Dim ToDate As Date
        Dim FromDate As Date
        ' With no date text, FromDate and ToDate keep the default Date value when they are passed
        ' to SearchForSymbols.
        If txtDate.Text <> String.Empty Then
            FromDate = MonthCalendar1.SelectionStart
            ToDate = MonthCalendar1.SelectionEnd
        End If

        ' -1 stands for "no component type filter". Otherwise SelectedValue, the ID column bound
        ' in populateComponentType, is converted to Integer.
        Dim ComponentType As Integer = -1
        If cmbComponentType.Text.Trim <> String.Empty Then
            ComponentType = cmbComponentType.SelectedValue
        End If

        Dim dat As New ComponentData("")

        Dim pModelCodeIDTable As DataTable = Nothing
        ' Model codes are looked up only when a code or a description was entered; otherwise
        ' Nothing is passed to the symbol search.
        If TxtModelCode.Text.Trim <> String.Empty Or txtModelDescription.Text.Trim <> String.Empty Then
            pModelCodeIDTable = dat.GetSymbolsLinkedToModelCode(TxtModelCode.Text.Trim, txtModelDescription.Text.Trim, ComponentType, mvarCurrentLibraryID)
        End If
        dat.Dispose()
        dat = Nothing

        Dim searchedSymbols As DataTable = pLibraries.SearchForSymbols(FromDate, ToDate, ComponentType, pModelCodeIDTable)

        If searchedSymbols Is Nothing = False Then

            ' For example, 1500 matches show a message that gives the count of 1500, and
            ' ShowSymbols is then called with 1000. Smaller results are passed with 0.
            If searchedSymbols.Rows.Count > 1000 Then
                Dim ResultStatusText As String = oResManager.GetString("ThereAre") & " " & searchedSymbols.Rows.Count & _
                " " & oResManager.GetString("SymbolsMatchingToSearchCriteria")
                ResultStatusText = ResultStatusText & Environment.NewLine & oResManager.GetString("First1000ItemsAreDisplayedRefineTheSearchCriteriaForMoreAccurateResult")
                MsgBox(ResultStatusText, MsgBoxStyle.OkOnly, DIALOGUEMESSAGE)
                SearchedSymbolsViews = True
                ShowSymbols(searchedSymbols, 1000)
            Else
                SearchedSymbolsViews = True
                ShowSymbols(searchedSymbols, 0)
            End If

        Else
            MsgBox(oResManager.GetString("SearchIsCompleteThereIsNoResultToDisplay") & Environment.NewLine & oResManager.GetString("ChangeTheSearchCriteriaAndTryAgain"), MsgBoxStyle.OkOnly, DIALOGUEMESSAGE)
            ListViewHyDwExplorer.Items.Clear()
        End If
        ' The tree selection is cleared so that the listed results are not tied to any folder.
        TreeViewHyDwExplorer.SelectedNode = Nothing

        pLibraries.Dispose()
        pLibraries = Nothing
        btnSearch.Enabled = True
    End Sub

    ''' <summary>
    ''' The combo is filled only with component types used by symbols in the current library.
    ''' Binding is removed first, so the combo stays empty when no table is returned.
    ''' </summary>
    Private Sub populateComponentType()
        Dim strDatabasePath As String = String.Empty
        Dim strLibraryIRN As String = String.Empty
        GetDatabaseNamebyLibraryName(mvarCurrentLibraryName, strDatabasePath, strLibraryIRN)

        Dim pLibraries As New LibrariesData(strLibraryIRN, String.Empty)
        Dim ComponentTypeIDsUsed As DataTable = pLibraries.GetComponentTypeIDsUsed
        pLibraries.Dispose()
        pLibraries = Nothing
        cmbComponentType.DataSource = Nothing
        cmbComponentType.Items.Clear()
        If ComponentTypeIDsUsed Is Nothing Then Exit Sub
        If ComponentTypeIDsUsed.Rows.Count > 0 Then
            Dim pComponent As New ComponentData("")
            Dim dtComponentType As DataTable = pComponent.GetComponentTypeNames(ComponentTypeIDsUsed)
            pComponent.Dispose()
            pComponent = Nothing

            ' When any symbol uses component type ID 0, a "None" row with value 0 is put first,
            ' because GetComponentTypeNames is given the used IDs and this row is added here.
            If (ComponentTypeIDsUsed.Select("ComponentTypeID = 0").Length > 0) Then
                Dim drTemp As DataRow = dtComponentType.NewRow
                drTemp(0) = "None"
                drTemp(1) = 0
                dtComponentType.Rows.InsertAt(drTemp, 0)
            End If

            cmbComponentType.DataSource = dtComponentType
            ' Column 1 is the value (the type ID) and column 0 is the text shown.
            cmbComponentType.ValueMember = dtComponentType.Columns(1).ColumnName
            cmbComponentType.DisplayMember = dtComponentType.Columns(0).ColumnName
        End If
        ' No item is selected, so enableOrDisableSearch treats the component type as unset.
        cmbComponentType.SelectedIndex = -1
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Resetting the four criteria raises their change handlers, which disable Search and Clear
        ' again.
        txtDate.Text = String.Empty
        ' Set twice: under Mono a bound combo set to -1 once moves to its first row.
        cmbComponentType.SelectedIndex = -1
        cmbComponentType.SelectedIndex = -1
        TxtModelCode.Text = String.Empty
        txtModelDescription.Text = String.Empty
        ListViewHyDwExplorer.Items.Clear()
        TreeViewHyDwExplorer.SelectedNode = Nothing
    End Sub

    Private Sub butCloseCalender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCloseCalender.Click
        MonthCalendar1.Hide()
        butCloseCalender.Hide()
    End Sub

    Private Sub enableOrDisableSearch()
        ' Search and Clear are enabled as soon as any one of the date, model code, description or
        ' component type is set.
        If txtDate.Text.Trim = String.Empty And TxtModelCode.Text.Trim = String.Empty And txtModelDescription.Text.Trim = String.Empty And cmbComponentType.SelectedIndex < 0 Then
            btnSearch.Enabled = False
            btnClear.Enabled = False
        Else
            btnSearch.Enabled = True
            btnClear.Enabled = True
        End If
    End Sub

    Private Sub cmbComponentType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbComponentType.SelectedIndexChanged
        enableOrDisableSearch()
    End Sub

    Private Sub txtDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDate.TextChanged
        enableOrDisableSearch()
    End Sub

    Private Sub TxtModelCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtModelCode.TextChanged, txtModelDescription.TextChanged
        enableOrDisableSearch()
    End Sub

    Private Sub TreeViewHyDwExplorer_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeViewHyDwExplorer.NodeMouseClick
        ' The flag is cleared before loading, so each time it is set leads to at most one page
        ' load. Any load failure is shown with the parent form's title.
        If NodeSelectedProgrammatically Then
            NodeSelectedProgrammatically = False
            Try
                ViewPageDetails(e.Node.Tag)
                tsbAddNewSymbol.Enabled = True
            Catch ex As Exception
                Windows.Forms.MessageBox.Show(ex.Message, Me.ParentForm.Text)
            End Try
        End If
    End Sub

    Private Sub tsmImportSymbol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmImportSymbol.Click, tsbImportSymbol.Click, tsImportSymbol.Click
        If TreeViewHyDwExplorer.SelectedNode Is Nothing Then
            MsgBox(oResManager.GetString("SelectFolderToImportSymbol"), MsgBoxStyle.OkOnly, Me.ParentForm.Text)
            Exit Sub
        End If

        ' The drawing names already in the current library are passed to the dialog along with the
        ' parent library name.
        Dim colLibSymbolDrawingNames As Collection = GetSymbolDrawingNames(mvarCurrentLibraryName)
        ImportSymbol.SetResourceManager(oResManager)
        Dim icfmSymbolCopy As New ImportSymbol(mvarParentLibraryName, colLibSymbolDrawingNames)

        If icfmSymbolCopy.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim slctSymbols As Collection = icfmSymbolCopy.SelectedSymbols

            If slctSymbols.Count > 0 Then
                Dim ParentsDatabasePath As String = String.Empty
                Dim ParentsLibraryIRN As String = String.Empty
                GetDatabaseNamebyLibraryName(mvarParentLibraryName, ParentsDatabasePath, ParentsLibraryIRN)

                Dim Parent As New LibrariesData(ParentsLibraryIRN, String.Empty)
                ' The chosen drawing names are read from the parent library's database in full, so
                ' the rows can be copied field by field.
                Dim dataTableSelectedSymbols As DataTable = Parent.FetchDataTablebyDrawingNames(slctSymbols)
                Parent.Dispose()
                Parent = Nothing

                If dataTableSelectedSymbols.Rows.Count > 0 Then

                    ' The same path and IRN variables are reused, now filled in for the current
                    ' library.
                    GetDatabaseNamebyLibraryName(mvarCurrentLibraryName, ParentsDatabasePath, ParentsLibraryIRN)
                    Dim Child As New LibrariesData(ParentsLibraryIRN, String.Empty)
                    Dim strDrawingName As String
                    Dim intComponentTypeID As Integer
                    Dim intApplicationID As Integer
                    Dim dteDateCreated As Date
                    Dim dteDateModified As Date
                    Dim strPath As String
                    Dim blnStackable As Boolean
                    Dim displayOrder As Integer
                    For Each drSelectedSymbol As DataRow In dataTableSelectedSymbols.Rows
                        strDrawingName = drSelectedSymbol("DrawingName")
                        strPath = drSelectedSymbol("Path")
                        blnStackable = drSelectedSymbol("IsStackable")
                        intComponentTypeID = drSelectedSymbol("ComponentTypeID")
                        intApplicationID = drSelectedSymbol("ApplicationID")
                        dteDateCreated = drSelectedSymbol("DateCreated")
                        dteDateModified = drSelectedSymbol("DateModified")
                        displayOrder = 0
                        ' A DBNull DisplayOrder becomes an empty string through ToString and gives
                        ' 0. A value that is not numeric makes CInt throw.
                        If drSelectedSymbol("DisplayOrder").ToString <> String.Empty Then
                            displayOrder = CInt(drSelectedSymbol("DisplayOrder").ToString)
                        End If
                        ' Each symbol is added to the selected folder (mvarTreeNodeID) and keeps
                        ' its parent's created and modified dates.
                        Child.AddNewSymbolData(strDrawingName, mvarTreeNodeID, strPath, intApplicationID, intComponentTypeID, blnStackable, dteDateCreated, dteDateModified, displayOrder)

                    Next

                    Child.Dispose()
                    Child = Nothing
                    Call ViewPageDetails(mvarTreeNodeID)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The prompt appears only when edits are pending and oIsDeleted is False. The result is False
    ''' only when the user answers Yes and the save fails; oIsDeleted then stays False, so the next
    ''' call prompts again. Answering No discards the edits and returns True.
    ''' </summary>
    Public Function SaveModelDataChanges() As Boolean
        If oIsDeleted = False Then
            Dim IsChangeAvailable As Boolean = EditModelProperties1.IsAnyChange()
            If IsChangeAvailable Then
                Dim IsYesorNoClicked As MsgBoxResult
                IsYesorNoClicked = MsgBox(oResManager.GetString("DoYouWantToSaveChangesof") & " " & Me.Parent.Text & "?", MsgBoxStyle.YesNo, Me.Parent.Text)
                If IsYesorNoClicked = MsgBoxResult.Yes Then
                    If saveModelData(False) = True Then
                        oIsDeleted = True
                        Return True
                    Else
                        oIsDeleted = False
                        Return False
                    End If

                Else
                    oIsDeleted = True
                    Return True
                End If
            End If
        End If
        Return True
    End Function
    'Once the component selected in DGVLinkedModels, refresh its row from the model data, because the component source data may have changed.
    Private Sub UpdateDGVLinkedModel()

        ' The returned model data is written into columns 0 to 2 of the selected row, so the grid
        ' must keep ModelCode, Description and Manufacturer in that column order.
        Dim pData As HyDrawSystem.Properties = EditModelProperties1.oReturnModelData
        dgvLinkedModels.Rows(oSelectedRow).Cells(0).Value = pData.Item("ModelCode").Value
        dgvLinkedModels.Rows(oSelectedRow).Cells(1).Value = pData.Item("Description").Value
        dgvLinkedModels.Rows(oSelectedRow).Cells(2).Value = pData.Item("Manufacturer").Value
    End Sub


    Private Sub SplitContnrMain_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitContnrMain.Leave
        ' Leaving the main split container expands the search options panel, but the splitter
        ' distance and button image stay as they were.
        SplitContainerSearchOptions.Panel2Collapsed = False
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            ' For every row in the grid, the model code in column 0 is resolved to its ID, and 180
            ' is written to this property.
            Dim field As String = "ProductionTestTime"
            Using pModCom As New ComponentData("")
                For Each row As DataGridViewRow In dgvLinkedModels.Rows
                    Dim val As String = row.Cells(0).Value
                    Dim Modelid As String = pModCom.getModelCodeIDbyModelCode(val)
                    Call pModCom.UpdatePropertyValue(field, Modelid, 180)
                Next
            End Using
            MsgBox("Data updated.")
        Catch ex As Exception
            MsgBox("Error! " & ex.Message)

        End Try
    End Sub
End Class
