Imports System.Collections.ObjectModel
Imports System.Math

Imports Microsoft.VisualBasic
Imports System.ServiceModel
Imports Hydraw_UpdateLibrary.HyDrawDataService
Imports HyDrawException
Imports System.Data
Imports VestLocalization


Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form


#Region "Private Variables Declarations"
    Private tmpTableForTreeVw As New DataTable
    Private DrawingNamesColl As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Holds the Tag values of the selected thumbnails, keyed by the same string so that Contains
    ''' can test membership; LstViewImages_ItemSelectionChanged adds and removes the entries.
    ''' </summary>
    Private CollDrgNames As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Holds the Tag of the thumbnail most recently selected, and is reset to an empty string
    ''' whenever any item is deselected.
    ''' </summary>
    Private HighlightedDrName As String = String.Empty
    Private PrgrssBarCounter As Integer = 5
    ''' <summary>
    ''' Becomes 1 after the exclude box has been checked once, so TVModify_AfterSelect re-applies
    ''' the exclusion to every modify node chosen later; a new update check resets it to 0.
    ''' </summary>
    Private ExcludeForAnotherNode As Integer = 0
    ''' <summary>
    ''' Becomes 1 after the user agrees to include modified symbols and a full recheck is run;
    ''' TVModify_AfterSelect repopulates a node without exclusion only while this is still 0 and
    ''' CntForExclude is 1.
    ''' </summary>
    Private CountForCheck As Integer = 0
    ''' <summary>
    ''' Read after CheckForUserModifiedSymbol in ChkExclude_CheckedChanged. Zero repopulates only
    ''' the selected node; any other value reruns the whole update check.
    ''' </summary>
    Private IncludeCount As Integer = 0
    Private RCount As Integer = 0
    ''' <summary>
    ''' Set to 0 when an add node is selected and to 1 when a modify node is selected; the selection
    ''' handler enables Compare only when it is 1.
    ''' </summary>
    Private cnt As Integer = 0
    ''' <summary>
    ''' 0 means modified symbols are still excluded automatically when a modify node is selected; 1
    ''' means the user has chosen to include them. A new update check resets it to 0.
    ''' </summary>
    Private CntForExclude As Integer = 0
    Private EnableRep As Integer = 0
    Private CollForRemoveFromListViewImages As New List(Of String)
    Private CntSel As Integer = 0
    ''' <summary>
    ''' Set to 1 just before the check-for-updates run starts the worker.
    ''' </summary>
    Private ModeForbackgrndWorker As Integer = 0
    Private ComLibraryName As String = String.Empty
    ''' <summary>
    ''' Declared WithEvents so the worker's events can be bound with Handles; IsBusy is also polled
    ''' in the selection handler to block selection while the worker runs.
    ''' </summary>
    Private WithEvents backgrndWorker As New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True}
    Private NumberOfNewAndModifiedSymbols As Integer = 0
    Private isFormClosed As Boolean = False
    Private IsVisioFile As Boolean = False
#End Region

    '''<Summary>
    ''' Function which deletes the tag 
    ''' 'IsUserModify' from the focused item in 
    ''' 'ImageDataCollection'
    ''' recieved from the webservice
    '''</Summary>
    Public Sub RemoveTagIsUserModifyFoc()
        ' Reads the focused item back through its own index and takes its Name as the drawing
        ' name; a focused item must exist, otherwise FocusedItem is Nothing and the call throws.
        Dim DrawingNameforTag As String = LstViewImages.Items.Item(Me.LstViewImages.FocusedItem.Index).Name
        ' Linear scan; only the first record whose DrawingName matches is cleared, because Exit
        ' For stops at that match.
        For iCount As Integer = 0 To ImageDataCollection.Count - 1
            If DrawingNameforTag = ImageDataCollection(iCount).DrawingName Then
                ImageDataCollection(iCount).IsUserModify = False
                Exit For
            End If
        Next
    End Sub

    Private Sub butCheckUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCheckUpdates.Click
        ' The demo library has no online updates, so the check returns before any flag or control
        ' state is changed.
        If ComLibrary.Text = resManager.GetString("DemoSymbols") Then
            MsgBox(resManager.GetString("ThereIsNoUpdateAvailable"))
            Exit Sub
        End If

        ' LibraryName is taken from the combo before the worker starts, so the later steps and the
        ' details path all use the library chosen at this moment.
        LibraryName = ComLibrary.Text

        ' The list is about to be cleared, so the per-item menu commands are switched off until a
        ' new item is selected.
        DetailsOfSelectedSymbol.Enabled = False
        CompareSelectedSymbol.Enabled = False

        ' Resetting both exclusion flags makes the first modify node selected after this check
        ' apply the exclusion of user-modified symbols again.
        CntForExclude = 0
        ExcludeForAnotherNode = 0
        ' Controls are disabled before RunWorkerAsync so that a second check, a library change or
        ' a tree click cannot start while the worker is busy.
        butCheckUpdates.Enabled = False
        StartProgressBar()
        ModeForbackgrndWorker = 1
        ComLibrary.Enabled = False
        PanelUpdates.Enabled = False
        ' The worker runs on another thread; the lines after this one run immediately on the UI
        ' thread and empty the views while the check is still in progress.
        backgrndWorker.RunWorkerAsync()
        butSelectAll.PerformClick()
        ' Clear removes the items and any columns; the thumbnails are rebuilt only when a tree
        ' node is selected.
        LstViewImages.Clear()
        TVAdd.Nodes.Clear()
        TVModify.Nodes.Clear()
        CompareButton.Enabled = False
        ChkExclude.Enabled = False
        If IsNewSymbol Then
            PanelNoNewSymbol.Visible = False
        End If

    End Sub

    Public Sub LocationNoSymbolLabels()
        ' Puts the label's top at half the panel height and its left 60 pixels before the
        ' horizontal centre. Example: a 400 by 200 panel gives Top 100 and Left 140. CInt rounds
        ' halves to even, so a height of 201 gives 100.
        LblNoNewSymbols.Top = CInt(PanelNoNewSymbol.Height / 2)
        LblNoNewSymbols.Left = CInt(PanelNoNewSymbol.Width / 2 - 60)
        LblNoModifySymbols.Top = CInt(PanelNoModifySymbol.Height / 2)
        LblNoModifySymbols.Left = CInt(PanelNoModifySymbol.Width / 2 - 60)
    End Sub

    ''' <summary>
    ''' Passes the exception to HyDrawException.ProcessServiceException, with this form as the owner
    ''' and False as the second argument.
    ''' </summary>
    Private Function GetException(ByVal Excp As System.Exception) As Boolean
        Dim qex As New HyDrawException.HyDrawException()
        qex.ProcessServiceException(Excp, False, Me)
    End Function

#Region "'     ****************************'Presentation form event handler virtual functions"


    ''' <summary>
    ''' The choice is saved at once, so the dialog reopens with the same symbol type. The trees and
    ''' thumbnails are cleared because they belong to the previous format until a new check runs.
    ''' </summary>
    Private Sub RadVisio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadVisio.CheckedChanged
        My.Settings.UpdateVisioSymbols = Me.RadVisio.Checked
        My.Settings.Save()
        ShowlastUpdateStatus()
        TVAdd.Nodes.Clear()
        TVModify.Nodes.Clear()
        LstViewImages.Items.Clear()
    End Sub

    ''' <summary>
    ''' The library path is recomputed for the current library before the status is shown, so
    ''' ShowlastUpdateStatus reads the location for the newly chosen format.
    ''' </summary>
    Private Sub RadDwg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadDwg.CheckedChanged
        LibraryPath(Me.ComLibrary.Text)
        ShowlastUpdateStatus()
        TVAdd.Nodes.Clear()
        TVModify.Nodes.Clear()
        LstViewImages.Items.Clear()
    End Sub

    ''' <summary>
    ''' Climbs from the given node to the root by recursion through Parent. At the root, Parent
    ''' yields Nothing, and the next call throws when it reads Parent on Nothing; the Catch ends the
    ''' climb.
    ''' </summary>
    Private Sub DeleteNode(ByVal node As System.Windows.Forms.TreeNode)
        ' Acts only when the thumbnail list is empty, which is the case once exclusion has removed
        ' every symbol of the node.
        If Me.LstViewImages.Items.Count = 0 Then

            Dim NodeToBeDeleted As TreeNode = node
            Try
                node = node.Parent

                ' Removing the node selects another one, whose thumbnails then fill the list.
                If Not IsNothing(NodeToBeDeleted) Then
                    NodeToBeDeleted.Remove()
                End If

                Me.DeleteNode(node)
            Catch ex As Exception

                Try
                    If Not IsNothing(NodeToBeDeleted) Then
                        NodeToBeDeleted.Remove()
                    End If

                Catch exR As Exception
                    ' When removal inside the error path also fails, a complete update check is
                    ' run to rebuild both trees.
                    butCheckUpdates.PerformClick()
                End Try

            End Try
        End If
    End Sub

    Private Sub TVAdd_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVAdd.AfterSelect
        ' Marks the add-tree context, so LstViewImages_ItemSelectionChanged never enables Compare
        ' for new symbols.
        cnt = 0
        BtnUpSelectedSymbols.Enabled = False


        Try
            ' Exit Sub inside the Try also skips the select-all and Compare lines below, so a node
            ' with no Tag leaves the list and the buttons as they were.
            If e.Node.Tag Is Nothing Then
                Exit Sub
            Else
                ' The second argument is True for the add tree and False for TVModify.
                PopulateImages(e.Node, True)
            End If
        Catch ex As Exception

        End Try
        Me.butSelectAll.PerformClick()
        ' Compare stays off in this tree, which matches the selection handler disabling it on the
        ' first tab.
        CompareButton.Enabled = False

    End Sub

    Private Sub TVModify_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVModify.AfterSelect
        ' Clearing first makes sure that a node with no Tag shows an empty list rather than the
        ' previous node's thumbnails.
        LstViewImages.Clear()

        cnt = 1
        CntSel = 0
        ' The modify tree lists changed symbols, so the actions are relabelled as replace rather
        ' than add.
        UpdateSymbolsToolStripMenuItem.Text = resManager.GetString("ReplaceSymbol")
        BtnUpSelectedSymbols.Text = resManager.GetString("ReplaceSelectedSymbols")
        BtnWholeLib.Text = resManager.GetString("ReplaceAllSymbols")
        BtnUpSelectedSymbols.Enabled = False
        Try

            If e.Node.Tag Is Nothing Then
                Exit Sub
            Else
                ' Until the user chooses to include modified symbols, the node is populated and
                ' then filtered. Setting Checked to True raises ChkExclude_CheckedChanged if the
                ' box was clear, and that handler also runs the exclusion, so it can run twice.
                If CntForExclude = 0 Then
                    Me.PopulateImages(e.Node, False)
                    Me.ChkExclude.Checked = True
                    Me.ExcludeModifiedSymbols()
                End If
                CompareButton.Enabled = True

                If LstViewImages.Items.Count <> 0 Then
                    CompareButton.Enabled = True
                End If
            End If
        Catch ex As Exception
        End Try

        ' After CheckForUserModifiedSymbol, a node is refilled without filtering only if the user
        ' included modified symbols (CntForExclude 1) and no full recheck is pending
        ' (CountForCheck 0).
        Me.CheckForUserModifiedSymbol()
        If CountForCheck = 0 And Me.CntForExclude = 1 Then
            Me.PopulateImages(e.Node, False)
        End If
        ' Once exclusion has been applied to some node, it is applied again to each later node
        ' while the box stays checked.
        If Me.ExcludeForAnotherNode = 1 And Me.ChkExclude.Checked = True Then
            Me.ExcludeModifiedSymbols()
        End If

        Me.butSelectAll.PerformClick()

        If Me.LstViewImages.SelectedItems.Count <> 0 Then
            ' Reads the selection left by the first select-all click; the second click then runs
            ' again with Update Selected already set.
            Me.BtnUpSelectedSymbols.Enabled = True
        End If

        Me.butSelectAll.PerformClick()

    End Sub

    ''' <summary>
    ''' Localizes all controls and the window title through the shared resManager, which must
    ''' already be set.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        resManager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    Private Sub ChkExclude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkExclude.CheckedChanged


        ' Unchecking warns that replacing user-modified symbols loses those edits. IncludeCount,
        ' refreshed by CheckForUserModifiedSymbol, then decides whether only the current node is
        ' refilled or the whole check reruns.
        If Me.ChkExclude.Checked = False Then
            CheckForUserModifiedSymbol()
            Dim Msg As String, Style, Response
            Msg = resManager.GetString("IfYouReplaceSymbolsThatYouModifiedThenYouWillPermanentlyLoseYourModifications")
            Style = MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2

            Response = MsgBox(Msg, Style, DialogCaption)
            If Me.IncludeCount = 0 Then
                If Response = MsgBoxResult.Yes Then    ' User chose Yes.
                    Me.CntForExclude = 1
                    Me.PopulateImages(TVModify.SelectedNode, False)
                    Me.butSelectAll.PerformClick()
                Else    ' User chose No.
                    ' Rechecking the box re-enters this handler through the Checked branch, which
                    ' applies the exclusion again.
                    Me.ChkExclude.Checked = True

                End If
            Else
                If Response = MsgBoxResult.Yes Then    ' User chose Yes.
                    ' The flags are set after PerformClick because the update-check handler resets
                    ' CntForExclude to 0. In this order the value 1 survives that reset.
                    Me.butCheckUpdates.PerformClick()
                    Me.CountForCheck = 1
                    Me.CntForExclude = 1
                End If
            End If
        Else
            CheckForUserModifiedSymbol()

            If LstViewImages.Items.Count = 0 Then
                ' With no thumbnails left there is nothing to select, so select-all is disabled.
                Me.butSelectAll.Enabled = False
            End If

            Me.ExcludeModifiedSymbols()
            ' If the exclusion removed every thumbnail and exclusion was already in effect, the
            ' emptied node is handed to DeleteNode.
            If (ExcludeForAnotherNode = 1 Or CntForExclude = 1) AndAlso LstViewImages.Items.Count = 0 Then
                Me.DeleteNode(TVModify.SelectedNode)
            End If
            Me.ExcludeForAnotherNode = 1
        End If

    End Sub

    Private Sub CompareSelectedSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompareSelectedSymbol.Click
        ' Reset before the dialog; a nonzero value after the Compare dialog closes causes the
        ' compared symbol's thumbnail to be removed.
        RepCount = 0

        Dim compData As New HyDrawDataManger.ComponentData("")

        Dim imData As ImageData = New ImageData

        Dim drgName As String = Me.LstViewImages.Items.Item(Me.LstViewImages.FocusedItem.Index).Name


        If Not (drgName = String.Empty) Then
            For Each imData In ImageDataCollection
                If drgName = imData.DrawingName Then
                    Exit For
                End If
            Next

            ' Holds at most one record, the first whose DrawingName matches; the dialog gets it
            ' together with the full collection.
            Dim imDataCol As New List(Of ImageData)

            If Not (ImageDataCollection Is Nothing) Then
                If Not (ImageDataCollection.Count = 0) Then
                    For iCount As Integer = 0 To ImageDataCollection.Count - 1
                        If drgName = ImageDataCollection(iCount).DrawingName Then
                            imDataCol.Add(ImageDataCollection(iCount))
                            Exit For
                        End If
                    Next
                End If
                ' The shared resource manager is set before construction, so the dialog uses the
                ' same localized strings as this form.
                Compare.SetResourceManager(resManager)
                Dim cmpr As New Compare(strSymbolLibraryPath, imDataCol, ImageDataCollection, ComLibrary.Text)
                cmpr.ShowDialog()
                imDataCol = Nothing

                If Not (RepCount = 0) Then
                    ' The loop removes the first match found from the end of the list. Exit For
                    ' follows the removal at once, so the shift in indexes does not matter.
                    For iCount As Integer = Me.LstViewImages.Items.Count - 1 To 0 Step -1
                        If Me.LstViewImages.Items.Item(iCount).Name = drgName Then

                            Me.LstViewImages.Items.Item(iCount).Remove()
                            Exit For
                        End If
                    Next
                End If

            End If
        End If
    End Sub

    Private Sub DetailsOfSelectedSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailsOfSelectedSymbol.Click
        Dim oComponentData As HyDrawDataManger.ComponentData = New HyDrawDataManger.ComponentData("")
        Dim oLibrariesData As HyDrawDataManger.LibrariesData = New HyDrawDataManger.LibrariesData(oLibraryPath, String.Empty)
        Dim iCount As Integer = LstViewImages.FocusedItem.Index
        Dim dwgName As String = LstViewImages.Items.Item(iCount).Name
        Dim imData As ImageData = New ImageData

        If Not (dwgName = String.Empty) Then
            For Each imData In ImageDataCollection
                If dwgName = imData.DrawingName Then
                    Exit For
                End If
            Next
            For iCount1 As Integer = 0 To ImageDataCollection.Count - 1
                If dwgName = ImageDataCollection(iCount1).DrawingName Then
                    ' Symbols already in the local library take their details from local library
                    ' data; new symbols take them from the web service in the Else branch.
                    If Not (ImageDataCollection(iCount1).IsNewSymbols) Then

                        Dim symbolFileName As String = dwgName + ".dwg"
                        Dim compTypeID As String = oLibraryData.GetComponentTypeID(dwgName)
                        Dim compType As String = oComponentData.GetCompTypeFromCompTypeID(compTypeID)
                        Dim dwgPath As String = oLibraryData.GetPath(dwgName)
                        ' The vbCrLf pieces put line breaks into the text, which is passed only to
                        ' the details dialog. The folder name is dwgPath directly followed by
                        ' "dwg", so a dwgPath of Valves gives \Symbols\Valves\Valvesdwg\.
                        Dim symbolLocation As String = oUtility.SymbolLibraryPath & "\" & vbCrLf & LibraryName & "\Symbols\" & dwgPath & "\" & dwgPath & "dwg" & "\" & vbCrLf & dwgName & ".dwg"
                        Dim dateModified As Date = oLibraryData.GetDateModifiedOfSelectedItem(dwgName)

                        Dim dateCreated As Date = oLibrariesData.GetDateCreatedOfSelectedItem(dwgName)
                        Dim dateVestModified As Date = oLibraryData.GetVESTModifiedOfSelectedItem(dwgName)

                        If ImageDataCollection(iCount1).IsUserModify Then
                            Dim modifier As String = oLibrariesData.GetModifiedByOfSelectedItem(dwgName)
                            Dim modifiedBy As String
                            ' The stored value "NONE" maps to the localized None. Any other value
                            ' shows User here and Vest in the branch for symbols not modified by
                            ' the user.
                            If modifier = "NONE" Then
                                modifiedBy = resManager.GetString("None")
                            Else
                                modifiedBy = resManager.GetString("User")
                            End If
                            ' When the vendor modification date equals the modified date, "NONE"
                            ' is passed in place of a separate vendor date; otherwise that date is
                            ' passed as text.
                            If (dateVestModified = dateModified) Then
                                Dim details As New LinkLabelDetails(modifiedBy, dateModified, modifier, symbolFileName, compType, symbolLocation, "NONE", dateCreated)
                                details.EnterValues()
                                details.Location = MousePosition
                                details.ShowDialog()
                                oComponentData.Dispose()
                                Exit Sub
                            Else
                                Dim details As New LinkLabelDetails(modifiedBy, dateModified, modifier, symbolFileName, compType, symbolLocation, dateVestModified.ToString, dateCreated)
                                details.EnterValues()
                                details.Location = MousePosition
                                details.ShowDialog()
                                oComponentData.Dispose()
                                Exit Sub
                            End If
                        Else
                            Dim modifier As String = oLibrariesData.GetModifiedByOfSelectedItem(dwgName)
                            Dim modifiedBy As String
                            If modifier = "NONE" Then
                                modifiedBy = resManager.GetString("None")
                            Else
                                modifiedBy = resManager.GetString("Vest")
                            End If
                            Dim details As New LinkLabelDetails(modifiedBy, dateModified, modifier, symbolFileName, compType, symbolLocation, dateVestModified.ToString, dateCreated)
                            details.EnterValues()
                            details.Location = MousePosition
                            details.ShowDialog()
                            oComponentData.Dispose()
                            Exit Sub
                        End If

                    Else

                        Dim serviceFunctions As New PublicFunctions
                        ' If OpenClient returns False, no dialog is shown and the loop goes on.
                        ' When a dialog is shown, the client is closed only after the user closes
                        ' it.
                        If serviceFunctions.OpenClient(ExceptionOccurred, ServiceEx) Then
                            Dim symbolFileName As String = dwgName + ".dwg"
                            Dim compTypeID As String = serviceFunctions.GetComponentTypeID(dwgName)
                            Dim compType As String = serviceFunctions.GetCompTypeFromCompTypeID(compTypeID)
                            Dim dwgPath As String = serviceFunctions.GetPath(dwgName)
                            Dim symbolLocation As String = "SymbolsOnline.example"
                            Dim dateCreated As Date = serviceFunctions.GetDateCreatedOfSelectedItem(dwgName)
                            Dim newSymbol As New NewSymbolProperty(dateCreated, symbolFileName, compType, symbolLocation)


                            newSymbol.EnterValues()
                            newSymbol.Location = MousePosition
                            newSymbol.ShowDialog()
                            serviceFunctions.CloseClient()
                            serviceFunctions = Nothing
                            oComponentData.Dispose()
                            Exit Sub
                        End If
                    End If
                End If
            Next
            ' Every branch that shows a dialog disposes and exits first, so this Dispose runs only
            ' when no matching record led to a dialog.
            oComponentData.Dispose()
        End If
    End Sub


    Private Sub LstViewImages_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles LstViewImages.ItemSelectionChanged
        UpdateSymbolsToolStripMenuItem.Enabled = True

        If e.Item.Selected Then
            ' On the second tab (modified symbols) Compare and Details are both enabled; on the
            ' first tab (new symbols) only Details is enabled.
            If Me.TabControl1.SelectedIndex = 1 Then
                DetailsOfSelectedSymbol.Enabled = True
                CompareButton.Enabled = True
                CompareSelectedSymbol.Enabled = True
            ElseIf Me.TabControl1.SelectedIndex = 0 Then
                CompareButton.Enabled = False
                DetailsOfSelectedSymbol.Enabled = True
                CompareSelectedSymbol.Enabled = False
            End If
            HighlightedDrName = e.Item.Tag
        Else
            If Me.LstViewImages.SelectedItems.Count = 0 Then
                CompareSelectedSymbol.Enabled = False
                DetailsOfSelectedSymbol.Enabled = False
            End If
            HighlightedDrName = String.Empty
        End If
        ' While the worker runs, every selection is undone. Setting Selected to False raises this
        ' event again, and that second pass takes the deselect path without changing anything.
        If Me.backgrndWorker.IsBusy Then
            e.Item.Selected = False
        Else
            Dim selectedImageDrgName As String = Me.LstViewImages.Items.Item(e.ItemIndex).Tag
            If Not e.Item.Name = String.Empty Then
                If e.Item.Selected Then
                    ' The loop adds the same Tag each time. The Contains guard keeps a single
                    ' entry, which matters because Collection.Add throws on a duplicate key.
                    For iCount As Integer = 0 To Me.LstViewImages.SelectedItems.Count - 1

                        If Not CollDrgNames.Contains(selectedImageDrgName) Then

                            CollDrgNames.Add(selectedImageDrgName, selectedImageDrgName, Nothing, Nothing)
                        End If
                    Next
                Else
                    e.Item.Selected = False
                    If CollDrgNames.Contains(selectedImageDrgName) Then

                        CollDrgNames.Remove(selectedImageDrgName)
                    End If
                End If
            End If
            If Me.LstViewImages.SelectedItems.Count > 0 Then
                BtnUpSelectedSymbols.Enabled = True
                If Me.cnt = 1 Then CompareButton.Enabled = True
                ' Labels switch to Deselect only when every item is selected; a partial selection
                ' keeps whatever text was there before.
                If LstViewImages.Items.Count = LstViewImages.SelectedItems.Count Then
                    butSelectAll.Text = resManager.GetString("DeselectAll")
                    butSelectAll.ToolTipText = resManager.GetString("DeselectAllSymbols")
                    SelectAllToolStripMenuItem.Text = resManager.GetString("DeselectAll")
                End If
            Else
                ' With nothing selected, the labels return to Select All and the update and
                ' compare buttons are disabled.
                butSelectAll.Text = resManager.GetString("SelectAll")
                butSelectAll.ToolTipText = resManager.GetString("SelectAllSymbols")
                SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll")
                BtnUpSelectedSymbols.Enabled = False
                CompareButton.Enabled = False
            End If
        End If
    End Sub

    Private Sub UpdateSymbolsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateSymbolsToolStripMenuItem.Click
        ' The context-menu command runs the same replace-and-update routine for the selected
        ' thumbnails.
        ReplaceItemsAndUpdateThroughRightClick()
    End Sub


#End Region

End Class
