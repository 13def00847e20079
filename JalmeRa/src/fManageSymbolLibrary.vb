Imports VestLocalization
Imports HyDrawDataManger
Imports HyDrawLibraryManager_Utility
Imports System.IO

Public Class fManageSymbolLibrary
    Private oJalnoVikGenData As HyDrawGenData
    ''' <summary>
    ''' Supplies SymbolLibraryPath, the root folder. Each library lives in a subfolder there named
    ''' after the library, with its database at Name\MenuData\Name.mdb.
    ''' </summary>
    Private oUtil As New CUtility
    ''' <summary>
    ''' Shared by every instance of the dialog. SetResourceManager must be called before the first
    ''' New, because the constructor localizes the controls with it and every message box reads its
    ''' text from it.
    ''' </summary>
    Private Shared oResManager As ResManager

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so that the controls already exist when their texts are
        ' replaced.
        oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub


    ''' <summary>
    ''' Releases the data object opened in Load. Setting the field to Nothing keeps a later close
    ''' from disposing it a second time.
    ''' </summary>
    Private Sub fManageSymbolLibrary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not (oJalnoVikGenData Is Nothing) Then
            oJalnoVikGenData.Dispose()
            oJalnoVikGenData = Nothing
        End If
    End Sub

    Private Sub fManageSymbolLibrary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must be created before any handler calls isLibraryExist, AddLibrary, UpdateLibrary or
        ' DeleteLibrary; all of them use this single instance for the life of the dialog.
        oJalnoVikGenData = New HyDrawGenData("")
        Call PopulateLibrary()

        ' TextChanged calls Tag.ToString, so Tag has to hold a string before the first keystroke.
        ' An empty Tag makes any typed name count as changed.
        Me.TextBoxLibraryName.Tag = String.Empty

        Dim oCData As New ComponentData("")
        ' Only column 1 of each row is added, so the combo holds manufacturer names and no IDs. A
        ' Nothing table or a table with zero rows leaves the list empty.
        Dim oMfgTable As DataTable = oCData.GetManufacturersWithComponentData
        Dim oRow As DataRow

        If oMfgTable IsNot Nothing Then
            If oMfgTable.Rows.Count > 0 Then
                For Each oRow In oMfgTable.Rows
                    comboManufacturers.Items.Add(oRow.Item(1))
                Next
            End If
        End If
        ' Stays disabled until a parent other than the first entry is chosen and Add New is
        ' enabled; see the two handlers at the end.
        comboManufacturers.Enabled = False
        oCData.Dispose()
        oCData = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds both lists from MExplorer.myLibrary. Sub systems are skipped entirely. Every other
    ''' library is listed, but only libraries that are not user data can become parents, so a user
    ''' library is never offered as a parent. Index 0 of the parent combo is always "None", which
    ''' the handlers below treat as no parent.
    ''' </summary>
    Private Sub PopulateLibrary()
        Dim lCount As Integer

        Me.ListLibraries.Items.Clear()
        Me.comboParentLibrary.Items.Clear()

        Me.comboParentLibrary.Items.Add("None")
        For lCount = 0 To (MExplorer.myLibrary.GetCount - 1)
            If (MExplorer.myLibrary.IsSubSystem(lCount) = False) Then
                Me.ListLibraries.Items.Add(MExplorer.myLibrary.GetLibraryName(lCount))
                If (Not (MExplorer.myLibrary.IsUserData(lCount))) Then
                    Me.comboParentLibrary.Items.Add(MExplorer.myLibrary.GetLibraryName(lCount))
                End If
            End If
        Next lCount
        ' If an item was selected, clearing the list fires SelectedIndexChanged. Its -1 branch
        ' disables Rename and Delete and empties the name box.
        Me.comboParentLibrary.SelectedIndex = -1

        Me.ListLibraries.ClearSelected()

    End Sub

    Private Sub UpdateLibraries()
        ' Builds a fresh CLibraryList before repopulating, so the lists show the add, rename or
        ' delete that was just written. Repopulating first would show stale entries.
        MExplorer.myLibrary = New CLibraryList()
        Call PopulateLibrary()
    End Sub

    ''' <summary>
    ''' The trimmed name must be non-blank and not already known to isLibraryExist. Otherwise a
    ''' message is shown and focus returns to the name box.
    ''' </summary>
    Private Sub ButtonAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddNew.Click
        If (Me.TextBoxLibraryName.Text.Trim <> String.Empty) Then
            If (oJalnoVikGenData.isLibraryExist(Me.TextBoxLibraryName.Text.Trim) = False) Then
                Dim lParentLibID As Integer = MExplorer.myLibrary.GetLibraryIDByName(Me.comboParentLibrary.Text)
                Dim sParentDirPath As String = MExplorer.myLibrary.GetLibraryPathByLibraryID(lParentLibID)
                Dim sDataPath As String = MExplorer.myLibrary.GetDataPathByLibraryID(lParentLibID)
                Dim sMfg As String = String.Empty
                If Me.comboManufacturers.Text Is Nothing Then
                    sMfg = Me.comboManufacturers.Text.Trim
                End If

                ' AddNewLibrary reports its own errors. The reload and reset therefore run even
                ' after a failed add.
                Call AddNewLibrary(TextBoxLibraryName.Text.Trim, Me.comboParentLibrary.Text)
                Call UpdateLibraries()
                Call UpdateControls()
            Else
                MsgBox(oResManager.GetString("LibraryIsAlreadyExistEnterADifferentName"), MsgBoxStyle.OkOnly, Me.Text)
                TextBoxLibraryName.Focus()
            End If
        Else
            MsgBox(oResManager.GetString("EnterLibraryName"), MsgBoxStyle.OkOnly, Me.Text)
            TextBoxLibraryName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Resets the form after an operation. Emptying the text fires TextChanged, which disables Add
    ''' New and Rename. Clearing Tag makes the next typed name count as new.
    ''' </summary>
    Private Sub UpdateControls()
        Me.ListLibraries.ClearSelected()
        Me.TextBoxLibraryName.Text = String.Empty
        TextBoxLibraryName.Tag = String.Empty
        Me.ButtonDelete.Enabled = False

    End Sub

    ''' <summary>
    ''' Rename runs in a fixed order: move the folder, then rename the .mdb inside the moved folder,
    ''' then update the record. For example, "Pumps" to "Valves" moves root\Pumps to root\Valves,
    ''' then renames root\Valves\MenuData\Pumps.mdb to Valves.mdb. If any step throws, the later
    ''' steps are skipped, completed steps stay done, and the method returns without resetting the
    ''' controls.
    ''' </summary>
    Private Sub ButtonRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRename.Click


        Dim sOldLibraryName As String = Me.ListLibraries.Text
        Dim sNewName As String = Me.TextBoxLibraryName.Text.Trim
        If (sNewName <> String.Empty) Then
            If (MsgBox(oResManager.GetString("AreYouSureYouWantToRenameTheSelectedLibrary"), MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes) Then
                Try
                    'Rename the folder in symbol directory
                    Directory.Move(oUtil.SymbolLibraryPath & "\" & sOldLibraryName, oUtil.SymbolLibraryPath & "\" & sNewName)
                    'Rename the mdb file in the menudata folder
                    Rename(String.Concat(oUtil.SymbolLibraryPath, "\", sNewName, "\MenuData\", sOldLibraryName, ".mdb"), String.Concat(oUtil.SymbolLibraryPath, "\", sNewName, "\MenuData\", sNewName, ".mdb"))


                    'Update the name in basLibrary. Library engine will take care of updating name in the basMenuitem
                    Dim lParentID As Integer = MExplorer.myLibrary.GetLibraryIDByName(Me.comboParentLibrary.Text)
                    ' A parent ID above 0 stores the parent's path in the record. Otherwise the
                    ' library's own new name is stored as its path, as AddNewLibrary does for a
                    ' top-level library.
                    If (lParentID > 0) Then
                        Dim sParentPath As String = MExplorer.myLibrary.GetLibraryPathByLibraryID(lParentID)
                        oJalnoVikGenData.UpdateLibrary(sOldLibraryName, sNewName, sNewName & ".mdb", sParentPath)
                    Else
                        oJalnoVikGenData.UpdateLibrary(sOldLibraryName, sNewName, sNewName & ".mdb", sNewName)
                    End If

                    Call UpdateLibraries()
                Catch ex As Exception
                    MsgBox(oResManager.GetString("FollowingErrorOccurredWhileRenamingTheLibrary") & Environment.NewLine & ex.Message, MsgBoxStyle.OkOnly, Me.Text)
                    Return
                End Try
            End If
        Else
            MsgBox(oResManager.GetString("EnterNewLibraryName"), MsgBoxStyle.OkOnly, Me.Text)
            Return
        End If
        ' Reached after a successful rename or after the user answers No; both cases reset the
        ' controls.
        Call UpdateControls()
    End Sub

    ''' <summary>
    ''' The warning and the question are two resource strings joined by a newline. DeleteLibrary
    ''' shows its own errors, so the reload and reset always follow a Yes.
    ''' </summary>
    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        If (Me.ListLibraries.SelectedIndex >= 0) Then
            If (MsgBox(oResManager.GetString("TheEntireContentsOfTheLibraryWillBePermanentlyDeleted") & Environment.NewLine &
                               oResManager.GetString("AreYouSureYouWantToDeleteTheLibrary"), MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes) Then
                Call DeleteLibrary()
                Call UpdateLibraries()
                Call UpdateControls()
            End If

        Else
            MsgBox(oResManager.GetString("SelectTheLibraryToDelete"), MsgBoxStyle.OkOnly, Me.Text)
        End If

    End Sub

    ''' <summary>
    ''' Puts the selected name in both Tag and Text. TextChanged then sees no change and keeps Add
    ''' New and Rename disabled until the name is edited. Only user libraries can be deleted and
    ''' show a parent. The parent combo is disabled in every branch.
    ''' </summary>
    Private Sub ListLibraries_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListLibraries.SelectedIndexChanged
        If (Me.ListLibraries.SelectedIndex >= 0) Then
            If (MExplorer.myLibrary.IsUserDataByInternalName(CStr(Me.ListLibraries.SelectedItem))) Then
                ' Tag is set before Text because setting Text fires TextChanged, which compares
                ' the text against Tag.
                Me.TextBoxLibraryName.Tag = Me.ListLibraries.Text
                Me.TextBoxLibraryName.Text = CStr(TextBoxLibraryName.Tag)
                Me.ButtonDelete.Enabled = True
                Dim lLibID As Integer = MExplorer.myLibrary.BasLibraryIDByInternalName(CStr(Me.ListLibraries.SelectedItem))
                Dim sLibParentName As String = MExplorer.myLibrary.GetNameByLibraryID(lLibID)
                ' A parent name is shown only if the combo lists it; any other name leaves the
                ' combo blank.
                If (Me.comboParentLibrary.Items.Contains(sLibParentName)) Then
                    Me.comboParentLibrary.Text = sLibParentName
                Else
                    Me.comboParentLibrary.SelectedIndex = -1
                End If
                Me.comboParentLibrary.Enabled = False
            Else
                Me.ButtonRename.Enabled = False
                Me.ButtonDelete.Enabled = False
                Me.TextBoxLibraryName.Tag = Me.ListLibraries.Text
                Me.TextBoxLibraryName.Text = CStr(TextBoxLibraryName.Tag)

                Me.comboParentLibrary.SelectedIndex = -1
                Me.comboParentLibrary.Enabled = False
            End If
        Else
            Me.ButtonRename.Enabled = False
            Me.ButtonDelete.Enabled = False
            Me.TextBoxLibraryName.Text = String.Empty
            Me.TextBoxLibraryName.Tag = Me.TextBoxLibraryName.Text
            Me.comboParentLibrary.SelectedIndex = -1
            Me.comboParentLibrary.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The designer gives this button DialogResult OK, so the dialog ends with OK. FormClosed then
    ''' disposes the data object.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes the library folder recursively, which removes its MenuData database and symbols,
    ''' then deletes the library record. The folder is removed only when the name box is non-blank
    ''' and the folder exists. An exception from the folder delete skips the record delete and shows
    ''' a message.
    ''' </summary>
    Private Sub DeleteLibrary()

        Dim sLibraryName As String

        Try
            sLibraryName = Me.ListLibraries.Text

            If (Me.TextBoxLibraryName.Text.Trim <> String.Empty AndAlso Directory.Exists(oUtil.SymbolLibraryPath & "\" & sLibraryName)) Then

                Directory.Delete(oUtil.SymbolLibraryPath & "\" & sLibraryName, True)
            End If

            'remove the library from BasLibrary
            oJalnoVikGenData.DeleteLibrary(sLibraryName)
        Catch ex As Exception
            MsgBox(oResManager.GetString("FollowingErrorOccurredWhileDeletingTheLibrary") & Environment.NewLine & ex.Message, MsgBoxStyle.OkOnly, Me.Text)
        End Try
    End Sub


    ''' <summary>
    ''' Creates the library folders and its database, then registers the library. With no
    ''' manufacturer, the database is copied from the template. With a manufacturer, the parent's
    ''' data file is copied and then trimmed to that manufacturer's symbols. Any exception shows one
    ''' message, and files already created remain.
    ''' </summary>
    Private Sub AddNewLibrary(ByVal LibraryName As String, ByVal ParentLibrary As String)
        Try
            Dim sDestMDBPath As String
            Dim sSrcDBPath As String

            Dim sMfg As String
            Dim sNewLibraryPath As String
            Dim lParentLibraryID As Integer

            ' The parent is resolved by its combo text. An ID of 0 is handled below as a top-level
            ' library.
            lParentLibraryID = MExplorer.myLibrary.GetLibraryIDByName(ParentLibrary)
            sNewLibraryPath = MExplorer.myLibrary.GetLibraryPathByLibraryID(lParentLibraryID)
            sSrcDBPath = MExplorer.myLibrary.GetDataPathByLibraryID(lParentLibraryID)

            sMfg = String.Empty
            If Me.comboManufacturers.Text Is Nothing = Nothing Then
                sMfg = Me.comboManufacturers.Text.Trim
            End If

            Dim sDirPath As String
            sDirPath = oUtil.SymbolLibraryPath

            If Not Directory.Exists(sDirPath & "\" & LibraryName) Then
                Directory.CreateDirectory(sDirPath & "\" & LibraryName)
            End If

            If Not Directory.Exists(sDirPath & "\" & LibraryName & " MenuData") Then
                Directory.CreateDirectory(sDirPath & "\" & LibraryName & "\MenuData")
            End If
            ' For example, library "Valves" gives root\Valves\MenuData\Valves.mdb. File.Copy
            ' without overwrite throws if that file already exists, which ends in the catch
            ' message.
            sDestMDBPath = sDirPath & "\" & LibraryName & "\MenuData\" & LibraryName & ".mdb"
            If (sMfg.Trim = String.Empty) Then
                File.Copy(My.Application.Info.DirectoryPath() & "\Templates\SymbolLibraryTemplate.mdb", sDestMDBPath)

            Else
                File.Copy(sSrcDBPath, sDestMDBPath)
            End If

            ' A top-level library gets its own Symbols folder and stores its own name as its path.
            ' A child library stores the parent's path instead.
            If (lParentLibraryID = 0) Then
                If Not Directory.Exists(sDirPath & "\" & LibraryName & " Symbols") Then
                    Directory.CreateDirectory(sDirPath & "\" & LibraryName & "\Symbols")
                End If
                oJalnoVikGenData.AddLibrary(LibraryName, LibraryName & ".mdb", LibraryName, 1, 0, lParentLibraryID)
            Else
                oJalnoVikGenData.AddLibrary(LibraryName, LibraryName & ".mdb", sNewLibraryPath, 1, 0, lParentLibraryID)
            End If


            ' Only the new copy is changed; the parent's data file is left alone. Symbols linked
            ' to the manufacturer in the parent library are fetched, every other symbol name is
            ' deleted from the copy, and then DeleteUnusedMenuItem runs on it.
            If (sMfg.Trim <> String.Empty) Then
                Me.lblImportStatus.Visible = True
                Dim oCData As ComponentData
                oCData = New ComponentData("")
                Dim oDataTable As DataTable = oCData.GetSymbolsLinkedToManufacturer(sMfg, lParentLibraryID)
                oCData.Dispose()
                oCData = Nothing

                Dim oLibraryData As LibrariesData = New LibrariesData(sDestMDBPath, String.Empty)

                oLibraryData.DeleteSymbolNamesExcept(oDataTable)
                oLibraryData.DeleteUnusedMenuItem()

                oLibraryData.Dispose()
                oLibraryData = Nothing
                lblImportStatus.Visible = False

            End If

        Catch ex As Exception
            MsgBox(oResManager.GetString("FollowingErrorOccurredWhileAddingNewLibrary") & Environment.NewLine & ex.Message, MsgBoxStyle.OkOnly, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Rejects typed characters that MExplorer refuses for folder names, because the library name
    ''' becomes a folder name and a file name.
    ''' </summary>
    Private Sub TextBoxLibraryName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxLibraryName.KeyPress
        If Not (MExplorer.IsValidCharaterForFolderName(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Add New and the parent combo are enabled whenever the trimmed text is non-blank and differs
    ''' from Tag. Rename also needs a selected user library and a name that does not exist yet; an
    ''' existing name shows a message on each keystroke that produces it. For example, selecting
    ''' "Pumps" sets Tag to "Pumps". Typing "Pumps2" enables both buttons, and typing back to
    ''' "Pumps" disables them.
    ''' </summary>
    Private Sub TextBoxLibraryName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxLibraryName.TextChanged
        If (TextBoxLibraryName.Text.Trim <> String.Empty) Then
            If (TextBoxLibraryName.Text.Trim <> TextBoxLibraryName.Tag.ToString.Trim) Then

                If (Me.ListLibraries.SelectedIndex >= 0) Then
                    If (oJalnoVikGenData.isLibraryExist(TextBoxLibraryName.Text.Trim) = False) Then
                        If (MExplorer.myLibrary.IsUserDataByInternalName(CStr(Me.ListLibraries.SelectedItem))) Then
                            Me.ButtonRename.Enabled = True
                        Else
                            Me.ButtonRename.Enabled = False
                        End If
                    Else
                        Me.ButtonRename.Enabled = False
                        MsgBox(oResManager.GetString("LibraryIsAlreadyExistEnterADifferentName"), MsgBoxStyle.OkOnly, Me.Text)
                    End If
                End If
                Me.ButtonAddNew.Enabled = True
                Me.comboParentLibrary.Enabled = True
            Else
                Me.ButtonAddNew.Enabled = False
                Me.ButtonRename.Enabled = False

                Me.comboParentLibrary.Enabled = False
            End If
        Else
            Me.ButtonAddNew.Enabled = False
            Me.ButtonRename.Enabled = False
        End If
        ' Index 0 ("None") or -1 clears and disables the manufacturer combo. A real parent enables
        ' it only when manufacturers were loaded, and only while Add New is enabled.
        If (Me.comboParentLibrary.SelectedIndex <= 0) Then
            Me.comboManufacturers.SelectedIndex = -1
            Me.comboManufacturers.Enabled = False
        Else
            If (Me.comboManufacturers.Items.Count > 0) Then
                Me.comboManufacturers.Enabled = Me.ButtonAddNew.Enabled
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule as TextChanged, so the outcome does not depend on whether the parent
    ''' or the name changes first.
    ''' </summary>
    Private Sub comboParentLibrary_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboParentLibrary.SelectedIndexChanged
        If (Me.comboParentLibrary.SelectedIndex <= 0) Then
            Me.comboManufacturers.SelectedIndex = -1
            Me.comboManufacturers.Enabled = False
        Else
            If (Me.comboManufacturers.Items.Count > 0) Then
                Me.comboManufacturers.Enabled = Me.ButtonAddNew.Enabled
            End If
        End If
    End Sub
End Class
