' Tests the library-management window, the main window's Rename Library and Options menus, and the
' Options dialog, each against a starter library that is built fresh under a temporary home for
' every test. A test builds that library with Start, may add a user library with AddPumps, and
' queues steps on a Driver before it clicks whatever opens a dialog. It then asserts on the files,
' the BasLibrary rows, the shared library list and the message-box texts the Driver collected.
' Driver works from Application.Idle, so its steps run while the code under test is blocked inside
' a modal dialog's message loop.
Imports VestLocalization
Imports HyDrawDataManger
Imports HyDrawLibraryManager_Utility
Imports HyDrawSystem.Utilities

''' <summary>Managing and renaming libraries, and the Options dialog.</summary>
Public Class OptionsAndLibrariesTests

    ''' <summary>
    ''' While the program waits in a modal dialog, answers each message box and keeps its text, and runs
    ''' each step once, in order, when a form of the step's type is on top and no step on that form is still running.
    ''' </summary>
    Private Class Driver
        Implements IDisposable
        ''' <summary>
        ''' Holds the text of each message box answered, in the order the boxes appeared. Tests
        ''' compare the whole list, so one unexpected extra box fails the assertion.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)
        ''' <summary>
        ''' Every message box gets this one result. Tests that must confirm a delete or a rename
        ''' pass Yes, and the others pass OK.
        ''' </summary>
        Private ReadOnly answer As DialogResult
        ''' <summary>
        ''' Pairs a form's short type name, compared with GetType().Name and so without namespace,
        ''' with the action to run on it. Only the head of the queue is checked, so a step whose
        ''' form never comes to the top holds back every step after it.
        ''' </summary>
        Private ReadOnly steps As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
        ''' <summary>
        ''' Holds the forms whose step is running now. A step that clicks a button can open a nested
        ''' message box or dialog, and Idle then fires again while the same form is still on top;
        ''' this list keeps a second step from starting on that form in the meantime.
        ''' </summary>
        Private ReadOnly busy As New List(Of Form)

        ''' <summary>
        ''' The driver acts from construction until Dispose. The tests' Using blocks end it, so its
        ''' Idle handler does not run on during later tests.
        ''' </summary>
        Public Sub New(ByVal answer As DialogResult)
            Me.answer = answer
            AddHandler Application.Idle, AddressOf OnIdle
        End Sub

        ''' <summary>
        ''' Returns the driver so that steps can be chained; steps always run strictly in the order
        ''' they were queued.
        ''' </summary>
        Public Function [Step](ByVal formType As String, ByVal action As Action(Of Form)) As Driver
            steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))(formType, action))
            Return Me
        End Function

        ''' <summary>
        ''' Inspects only the last entry of Application.OpenForms and takes it to be the form on
        ''' top. A message box is answered at once, while any other form must match the next step's
        ''' type name.
        ''' </summary>
        Private Sub OnIdle(sender As Object, e As EventArgs)
            ' Idle can also fire while no form is open, and indexing an empty collection would
            ' throw.
            If Application.OpenForms.Count = 0 Then Return
            Dim top As Form = Application.OpenForms(Application.OpenForms.Count - 1)
            ' Recognises a message box by its runtime type name and reads its text from a
            ' non-public field by reflection. This works only with a Windows Forms implementation
            ' that has that type and field.
            If top.GetType().Name = "MessageBoxForm" Then
                ' The Visible and None checks keep a box from being recorded twice when Idle fires
                ' again before it has closed.
                If top.Visible AndAlso top.DialogResult = DialogResult.None Then
                    Messages.Add(CStr(top.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(top)))
                    ' Setting DialogResult on a modal form ends its ShowDialog loop, and the
                    ' caller receives this value.
                    top.DialogResult = answer
                End If
            ElseIf Not busy.Contains(top) AndAlso steps.Count > 0 AndAlso top.Visible AndAlso top.GetType().Name = steps.Peek().Key Then
                ' Marks the form as busy before the step runs, because the step may block in a
                ' nested loop during which Idle fires again for this same form.
                busy.Add(top)
                Try
                    ' The step is dequeued before it runs. If it opens a nested dialog, the next
                    ' queued step can therefore act on that dialog while this one is still on the
                    ' stack.
                    steps.Dequeue().Value.Invoke(top)
                Finally
                    ' Clearing the mark in Finally lets later steps act on this form even after a
                    ' step throws; the exception still reaches the loop that raised Idle.
                    busy.Remove(top)
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Detaching the handler ends all answering. Any steps still queued are dropped without
        ''' running.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            RemoveHandler Application.Idle, AddressOf OnIdle
        End Sub
    End Class

    ''' <summary>
    ''' The starter library, with the globals the main window sets, and the new-library template beside
    ''' JalmeRa (where My.Application.Info finds it; tests run from a shadow copy).
    ''' </summary>
    Private Shared Function Start(ByVal home As TestHome) As StarterLibrary
        ' Constructing the starter lays out the three folders with their databases and saves the
        ' paths through CUtility before any window reads them.
        Dim starter As New StarterLibrary(home)
        ' The template is looked up next to the assembly that holds the library-management form,
        ' which is the location the summary says the program searches.
        Dim template As String = Path.Combine(Path.GetDirectoryName(GetType(JalmeRa.fManageSymbolLibrary).Assembly.Location), "Templates", "SymbolLibraryTemplate.mdb")
        ' The template is built only when it is missing, so later tests reuse the file the first
        ' test created.
        If Not File.Exists(template) Then StarterLibrary.Run(template, "Library.sql")
        ' Both globals are replaced in every test, so no utility object or library list is carried
        ' over from an earlier test. The list is built here after the starter's paths have been
        ' saved.
        JalmeRa.MExplorer.oUtility = New CUtility()
        JalmeRa.MExplorer.myLibrary = New JalmeRa.CLibraryList()
        Return starter
    End Function

    ''' <summary>A user library "Pumps" with a folder F1 holding the symbol S1.</summary>
    Private Shared Sub AddPumps(ByVal starter As StarterLibrary)
        ' Resolves to Symbols\Pumps\MenuData\Pumps.mdb, the same layout as the starter library.
        Dim db As String = starter.LibraryDatabase("Pumps")
        StarterLibrary.Run(db, "Library.sql")
        ' Exec binds Date.Now once as @p0, and both date columns of S1 use it. Node 1 is the
        ' folder F1.
        StarterLibrary.Exec(db, "INSERT INTO MenuData (NodeID, NodeName) VALUES (1, 'F1'); INSERT INTO GN_PAGEDATA (DrawingName, NodeID, DateCreated, DateModified) VALUES ('S1', 1, @p0, @p0)", Date.Now)
        Directory.CreateDirectory(Path.Combine(starter.SymbolLibraryPath, "Pumps", "Symbols"))
        ' Registers the library with a folder name relative to the symbol-library path and
        ' IsUserData 1, as a user-created library.
        StarterLibrary.Exec(starter.GeneralDatabase, "INSERT INTO BasLibrary (LibraryName, DatabaseName, SymbolLibraryPath, IsUserData) VALUES ('Pumps', 'Pumps.mdb', 'Pumps', 1)")
        ' The list is rebuilt after the Pumps row exists; the one built in Start came before it.
        JalmeRa.MExplorer.myLibrary = New JalmeRa.CLibraryList()
    End Sub

    Private Shared Function Library(ByVal starter As StarterLibrary, ByVal column As String, ByVal name As String) As Object
        ' The column name is pasted into the SQL, while the library name is passed as a parameter.
        ' ExecuteScalar gives the first column of the first row, or Nothing when no row matches,
        ' which the delete test relies on.
        Return StarterLibrary.Exec(starter.GeneralDatabase, "SELECT " & column & " FROM BasLibrary WHERE LibraryName = @p0", name)
    End Function

    Private Shared Function ManageLibraries() As JalmeRa.fManageSymbolLibrary
        ' Sets the resource manager before the form is constructed. Show rather than ShowDialog is
        ' used so the test keeps control and can click the form's buttons itself.
        JalmeRa.fManageSymbolLibrary.SetResourceManager(New ResManager())
        Dim f As New JalmeRa.fManageSymbolLibrary()
        f.Show()
        Return f
    End Function

    Private Shared Function Options() As JalmeRa.Settings
        ' Same pattern as ManageLibraries, applied to the Options form.
        JalmeRa.Settings.SetResourceManager(New ResManager())
        Dim f As New JalmeRa.Settings()
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub ManageLibrariesAddsATopLevelLibraryRefusesTakenNamesAndDeletes()
        ' The driver answers Yes so that the delete confirmation goes ahead.
        Using home As New TestHome(), d As New Driver(DialogResult.Yes)
            Dim starter As StarterLibrary = Start(home)
            Using f As JalmeRa.fManageSymbolLibrary = ManageLibraries()
                ' A name made only of spaces leaves Add disabled.
                f.TextBoxLibraryName.Text = "  "
                Assert.False(f.ButtonAddNew.Enabled)
                ' This name differs from the starter library only in case. The refusal message
                ' expected at the end shows that the name check ignores case.
                f.TextBoxLibraryName.Text = "miscellaneous symbols"
                f.ButtonAddNew.PerformClick()
                f.TextBoxLibraryName.Text = "Valves"
                f.ButtonAddNew.PerformClick()
                Assert.True(File.Exists(starter.LibraryDatabase("Valves")))
                Assert.True(Directory.Exists(Path.Combine(starter.SymbolLibraryPath, "Valves", "Symbols")))
                Assert.Contains("Valves", f.ListLibraries.Items.Cast(Of String))
                Assert.True(JalmeRa.MExplorer.myLibrary.IsUserDataByInternalName("Valves"))

                ' Selecting the library in the list is what Delete acts on. Its confirmation box
                ' is answered Yes.
                f.ListLibraries.SelectedItem = "Valves"
                f.ButtonDelete.PerformClick()
                Assert.False(Directory.Exists(Path.Combine(starter.SymbolLibraryPath, "Valves")))
                Assert.Null(Library(starter, "ID", "Valves"))
                Assert.DoesNotContain("Valves", f.ListLibraries.Items.Cast(Of String))
            End Using
            ' Exactly two boxes appear, the refusal and the delete confirmation. The successful
            ' add of Valves showed none.
            Assert.Equal({"Library already exists. Enter a different name.",
                          "The entire contents of the library will be permanently deleted" & Environment.NewLine & "Are you sure you want to delete the library"}, d.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ChildLibraryOfAManufacturerKeepsOnlyTheSymbolsLinkedToItsModels()
        ' No message box is expected at all, so the Yes answer only matters if one appears.
        Using home As New TestHome(), d As New Driver(DialogResult.Yes)
            Dim starter As StarterLibrary = Start(home)
            ' Gives the starter library two folders: F1 holds S1 and S2, and F2 holds S3.
            StarterLibrary.Exec(starter.LibraryDatabase("Miscellaneous Symbols"),
                "INSERT INTO MenuData (NodeID, NodeName) VALUES (1, 'F1'), (2, 'F2');" &
                "INSERT INTO GN_PAGEDATA (DrawingName, NodeID, DateCreated, DateModified) VALUES ('S1', 1, @p0, @p0), ('S2', 1, @p0, @p0), ('S3', 2, @p0, @p0)", Date.Now)
            ' Manufacturer 1 (Acme) owns model A-1, and manufacturer 2 owns O-1. The link rows tie
            ' symbols to models, and their values are inserted by position.
            StarterLibrary.Exec(starter.GeneralDatabase,
                "INSERT INTO Manufacturers VALUES (1, 'Acme'), (2, 'Other');" &
                "INSERT INTO ModelCodes (ModelCodeID, ModelCode, ManufacturerID) VALUES (1, 'A-1', 1), (2, 'O-1', 2);" &
                "INSERT INTO SymbolModelLinks VALUES (1, 'S1', 1), (2, 'S3', 1)")
            Using f As JalmeRa.fManageSymbolLibrary = ManageLibraries()
                f.TextBoxLibraryName.Text = "Acme Valves"
                ' Choosing a parent library and a manufacturer is what makes the new library a
                ' filtered child rather than an empty top-level one.
                f.comboParentLibrary.SelectedItem = "Miscellaneous Symbols"
                f.comboManufacturers.SelectedItem = "Acme"
                f.ButtonAddNew.PerformClick()
            End Using
            Assert.Empty(d.Messages)
            Dim data As New LibrariesData(starter.LibraryDatabase("Acme Valves"), "")
            ' The child keeps only S1, so S2 is left out.
            Assert.Equal({"S1"}, data.GetSymbolsNames().Cast(Of String))
            ' Only folder F1 is copied, so F2 does not appear in the child.
            Assert.Equal({"F1"}, data.GetMenuData().Rows.Cast(Of DataRow).Select(Function(r) r("NodeName").ToString()))
            ' The expected parent ID is 1, compared after converting the scalar to Integer.
            Assert.Equal(1, CInt(Library(starter, "ParentLibraryID", "Acme Valves")))
            ' The child records the parent's symbol folder as its own rather than getting a new
            ' folder.
            Assert.Equal("Miscellaneous Symbols", Library(starter, "SymbolLibraryPath", "Acme Valves"))
        End Using
    End Sub

    <Fact>
    Public Sub RenamingAUserLibraryMovesItsFolderAndRenamesItsDatabase()
        ' Yes confirms the rename when the window asks.
        Using home As New TestHome(), d As New Driver(DialogResult.Yes)
            Dim starter As StarterLibrary = Start(home)
            AddPumps(starter)
            Using f As JalmeRa.fManageSymbolLibrary = ManageLibraries()
                f.ListLibraries.SelectedItem = "Pumps"
                f.TextBoxLibraryName.Text = "Valves"
                f.ButtonRename.PerformClick()
            End Using
            ' Only the confirmation box is expected; the new name passes every check.
            Assert.Equal({"Are you sure you want to rename the selected library"}, d.Messages)
            Assert.False(Directory.Exists(Path.Combine(starter.SymbolLibraryPath, "Pumps")))
            ' The database inside the moved folder is renamed, so the old Pumps.mdb name must not
            ' remain there.
            Assert.False(File.Exists(Path.Combine(starter.SymbolLibraryPath, "Valves", "MenuData", "Pumps.mdb")))
            Assert.Equal("Valves.mdb", Library(starter, "DatabaseName", "Valves"))
            ' Single throws if the rebuilt list has no library named Valves, or more than one.
            Dim i As Integer = Enumerable.Range(0, JalmeRa.MExplorer.myLibrary.GetCount).Single(Function(n) JalmeRa.MExplorer.myLibrary.GetLibraryName(n) = "Valves")
            ' Backslashes are replaced with '/' so that a stored path using backslashes can be
            ' checked on a file system that separates folders with '/'.
            Assert.True(Directory.Exists(JalmeRa.MExplorer.myLibrary.GetSymbolLibraryPath(i).Replace("\"c, "/"c)))
            ' The renamed database still holds symbol S1, so its contents survived the rename.
            Assert.True(New LibrariesData(JalmeRa.MExplorer.myLibrary.GetDatabasePath(i), "").IsSymbolExist("S1"))
        End Using
    End Sub

    <Fact>
    Public Sub RenameLibraryFromTheMainWindowRefusesBadNamesThenRenames()
        ' Each refusal box is answered OK. The edit dialog stays open after a refusal, so the next
        ' queued attempt runs on that same dialog.
        Using home As New TestHome(), d As New Driver(DialogResult.OK)
            Dim starter As StarterLibrary = Start(home)
            AddPumps(starter)
            ' Builds one step per name. Each step picks Pumps, types the name and presses OK.
            Dim attempt = Function(name As String) New Action(Of Form)(
                Sub(f As Form)
                    Dim edit As JalmeRa.FEditLibrary = CType(f, JalmeRa.FEditLibrary)
                    edit.ComboBoxLibraryName.SelectedItem = "Pumps"
                    edit.TextBoxLibraryName.Text = name
                    edit.ButtonOK.PerformClick()
                End Sub)
            ' Five attempts run in order. The empty name, "Pumps_2", a case variant of the starter
            ' library's name and "subsystems" are refused one after another, and Valves is
            ' accepted.
            For Each name As String In {"", "Pumps_2", "miscellaneous symbols", "subsystems", "Valves"}
                d.Step("FEditLibrary", attempt(name))
            Next
            Using main As New JalmeRa.HyDrawLibraryManager()
                main.Show()
                ' The click blocks in the edit dialog's modal loop until the driver's last step
                ' has been accepted.
                main.mnuRenameLibrary.PerformClick()
            End Using
            ' One message is expected for each refused name, matched in order. Both
            ' case-insensitive clashes give the same text.
            Assert.Equal({"Enter library name",
                          "Enter correct library name. " & vbCr & "Library name can contain A-Z, a-z, 0-9, spaces etc. characters",
                          "Library name already exists. Enter different library name.",
                          "Library name already exists. Enter different library name."}, d.Messages)
            Assert.True(JalmeRa.MExplorer.myLibrary.IsUserDataByInternalName("Valves"))
            Assert.Equal("Valves", Library(starter, "SymbolLibraryPath", "Valves"))
            ' Unlike a rename from the management window, this rename moves the folder but leaves
            ' the database file named Pumps.mdb.
            Assert.True(File.Exists(Path.Combine(starter.SymbolLibraryPath, "Valves", "MenuData", "Pumps.mdb")))
        End Using
    End Sub

    <Fact>
    Public Sub RenameLibraryAfterOptionsWorksOnTheNewFolders()
        Using home As New TestHome(), d As New Driver(DialogResult.OK)
            Dim starter As StarterLibrary = Start(home)
            AddPumps(starter)
            ' The symbol library is moved, and Options is pointed at its new place.
            Dim moved As String = Path.Combine(home.Folder, "Moved")
            ' Moves the whole symbol library, so the saved path no longer exists until Options is
            ' given the new place.
            Directory.Move(starter.SymbolLibraryPath, moved)
            ' This step runs in the Options dialog opened by the first menu click below.
            d.Step("Settings", Sub(f As Form)
                                   CType(f, JalmeRa.Settings).TextLibraryDataPath.Text = moved
                                   CType(f, JalmeRa.Settings).butOK.PerformClick()
                               End Sub)
            ' This step runs only after the Options step has been dequeued, which matches the
            ' order of the two menu clicks.
            d.Step("FEditLibrary", Sub(f As Form)
                                       CType(f, JalmeRa.FEditLibrary).ComboBoxLibraryName.SelectedItem = "Pumps"
                                       CType(f, JalmeRa.FEditLibrary).TextBoxLibraryName.Text = "Valves"
                                       CType(f, JalmeRa.FEditLibrary).ButtonOK.PerformClick()
                                   End Sub)
            Using main As New JalmeRa.HyDrawLibraryManager()
                main.Show()
                main.mnuOptions.PerformClick()
                ' The rename must use the path Options just saved; the file asserted below sits
                ' under the moved folder.
                main.mnuRenameLibrary.PerformClick()
            End Using
            Assert.Empty(d.Messages)
            Assert.True(File.Exists(Path.Combine(moved, "Valves", "MenuData", "Pumps.mdb")))
        End Using
    End Sub

    <Fact>
    Public Sub OptionsSwitchesUnitsEditsAUnitAndSavesTheSystemToBothDatabases()
        Using home As New TestHome(), d As New Driver(DialogResult.OK)
            Dim starter As StarterLibrary = Start(home)
            ' Runs in the unit dialog that butEditUnits opens, and picks ksi as the imperial
            ' pressure unit.
            d.Step("FDefineUnit", Sub(f As Form)
                                      CType(f, FDefineUnit).ComboImperialUnit.SelectedItem = "ksi"
                                      CType(f, FDefineUnit).ButtonOK.PerformClick()
                                  End Sub)
            ' Maps each category in the first column to its unit in the second. ToDictionary would
            ' throw if a category appeared twice.
            Dim grid = Function(o As JalmeRa.Settings) o.DGVUnitCategories.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) r.Cells(0).Value.ToString(), Function(r) r.Cells(1).Value.ToString())
            Using f As JalmeRa.Settings = Options()
                ' The metric default for pressure is bar. Toggling the radio buttons refreshes the
                ' grid, both to imperial and back.
                Assert.Equal("bar", grid(f)("Pressure"))
                f.rbImperial.Checked = True
                Assert.Equal("psi", grid(f)("Pressure"))
                f.rbMetric.Checked = True
                Assert.Equal("mm", grid(f)("Length"))
                f.rbImperial.Checked = True
                ' Selecting the Pressure row tells Edit Units which category to change.
                f.DGVUnitCategories.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value.ToString() = "Pressure").Selected = True
                f.butEditUnits.PerformClick()
                ' The grid shows the unit chosen in the unit dialog once that dialog closes.
                Assert.Equal("ksi", grid(f)("Pressure"))
                f.butOK.PerformClick()
            End Using
            Assert.Empty(d.Messages)
            ' After OK, the general data reports the English unit type.
            Assert.Equal(EnumUnitType.English, New HyDrawGenData("").GetCurrentDataUnitType())
            ' The subsystem database gets the same setting, stored as the text "1".
            Assert.Equal("1", StarterLibrary.Exec(Path.Combine(starter.SubSystemDataPath, "MenuData", "SubsystemData.mdb"), "SELECT Value FROM Settings WHERE Name = 'CurrentUnitType'"))
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingUnitsConvertsConnectionLineWeightsAndBack()
        ' No driver is created, so any dialog that opened here would block the test.
        Using home As New TestHome()
            Dim starter As StarterLibrary = Start(home)
            ' A weight that Single cannot hold exactly; read as an expression, which the driver gives as Double.
            StarterLibrary.Exec(starter.GeneralDatabase, "UPDATE ConnectionLines SET LineWeight = 0.35 WHERE InternalName = 'HydPressure'")
            Dim weight = Function() CDbl(StarterLibrary.Exec(starter.GeneralDatabase, "SELECT LineWeight * 1.0 FROM ConnectionLines WHERE InternalName = 'HydPressure'"))
            ' Switches to imperial first and then back to metric, checking the stored weight after
            ' each save.
            For Each imperial As Boolean In {True, False}
                Using f As JalmeRa.Settings = Options()
                    ' Both radio buttons are set explicitly, so the result does not depend on
                    ' which one the form checks by default.
                    f.rbImperial.Checked = imperial
                    f.rbMetric.Checked = Not imperial
                    f.butOK.PerformClick()
                End Using
                ' Metric to imperial divides by 25.4 millimetres per inch, so 0.35 becomes about
                ' 0.0137795. Going back should restore 0.35 to 12 decimal places.
                Assert.Equal(If(imperial, 0.35 / 25.4, 0.35), weight(), 12)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub OptionsLibraryPathsRefuseEachInvalidEntryThenBrowseProposesSiblingsAndSaves()
        Using home As New TestHome(), d As New Driver(DialogResult.OK)
            Dim starter As StarterLibrary = Start(home)
            ' A second library beside the first: Data, Symbol Library and SubSystems, not yet updated.
            Dim root As String = Path.Combine(home.Folder, "Second")
            Dim data As String = Path.Combine(root, "Data")
            Directory.CreateDirectory(data)
            File.Copy(starter.GeneralDatabase, Path.Combine(data, "HyDrawData.mdb"))
            Directory.CreateDirectory(Path.Combine(root, "Symbol Library", "Miscellaneous Symbols"))
            StarterLibrary.Run(Path.Combine(root, "SubSystems", "MenuData", "SubsystemData.mdb"), "Library.sql")
            For Each db As String In {starter.GeneralDatabase, Path.Combine(data, "HyDrawData.mdb")}
                ' Clears the migrated flag in both general databases. Only the one the paths are
                ' switched to should be set again afterwards.
                StarterLibrary.Exec(db, "UPDATE Settings SET Value = '0' WHERE Name = 'DataMigratedInCAD2018'")
            Next

            ' The order is Data, Symbol Library, SubSystems, matching the three text boxes and the
            ' order of the expected messages.
            Dim good() As String = {starter.DataPath, starter.SymbolLibraryPath, starter.SubSystemDataPath}
            Dim missing As String = Path.Combine(home.Folder, "missing")
            ' Nine cases change one field at a time: first empty, then a folder that does not
            ' exist, then an existing folder that lacks the expected content.
            Dim cases()() As String = {New String() {"", good(1), good(2)}, New String() {good(0), "", good(2)}, New String() {good(0), good(1), ""},
                                       New String() {missing, good(1), good(2)}, New String() {good(0), missing, good(2)}, New String() {good(0), good(1), missing},
                                       New String() {home.Folder, good(1), good(2)}, New String() {good(0), home.Folder, good(2)}, New String() {good(0), good(1), home.Folder}}
            ' Each case is its own step. After each refusal the dialog stays open, so the next
            ' case runs on the same form once the current step has returned.
            For Each paths As String() In cases
                d.Step("Settings", Sub(f As Form)
                                       Dim o As JalmeRa.Settings = CType(f, JalmeRa.Settings)
                                       o.TextCompDataPath.Text = paths(0)
                                       o.TextLibraryDataPath.Text = paths(1)
                                       o.TextStackDataPath.Text = paths(2)
                                       o.butOK.PerformClick()
                                   End Sub)
            Next
            ' ChooseFolder hooks the browser before Browse is clicked, because the browser window
            ' is not among the open forms the driver inspects.
            d.Step("Settings", Sub(f As Form)
                                   Dim o As JalmeRa.Settings = CType(f, JalmeRa.Settings)
                                   ModalAnswers.ChooseFolder(o.FolderBrowserDialog1, data)
                                   o.tabSettings.SelectedTab = o.tabLibraryPath
                                   o.CommandCompDataPathBrowse.PerformClick()
                               End Sub)
            Dim proposed() As String = Nothing
            ' Reads the sibling paths that Browse filled in, then saves all three paths.
            d.Step("Settings", Sub(f As Form)
                                   Dim o As JalmeRa.Settings = CType(f, JalmeRa.Settings)
                                   proposed = {o.TextLibraryDataPath.Text, o.TextStackDataPath.Text}
                                   o.butOK.PerformClick()
                               End Sub)
            ' Saving paths that lead to the unmigrated library brings up the update dialog, and
            ' its Update button is pressed.
            d.Step("FUpdateData", Sub(f As Form) CType(f, FUpdateData).ButtonUpdate.PerformClick())
            Using main As New JalmeRa.HyDrawLibraryManager()
                main.Show()
                ' One click drives the whole sequence, because every step above runs inside this
                ' modal Options dialog.
                main.mnuOptions.PerformClick()
            End Using

            ' The expected texts are looked up by resource key rather than written out, so they
            ' follow the resource file.
            Dim res As New ResManager()
            Assert.Equal({"DataLibraryPathIsEmpty", "SymbolLibraryPathIsEmpty", "SubSystemsPathIsEmpty",
                          "DataLibraryFolderDoesNotExist", "SymbolLibraryFolderDoesNotExist", "SubSystemsFolderDoesNotExist",
                          "InvalidDataLibraryFolderDataFileDoesNotExist", "InvalidSymbolLibraryFolderHydrawSymbolsFolderDoesNotExist",
                          "InvalidSubSystemsFolderSubSystemDataDoesNotExist"}.Select(Function(k) res.GetString(k)), d.Messages)
            ' Browsing to Second\Data proposes the Symbol Library and SubSystems folders beside
            ' it.
            Assert.Equal({Path.Combine(root, "Symbol Library"), Path.Combine(root, "SubSystems")}, proposed)
            Dim u As New CUtility()
            ' A new CUtility reads back the three paths that were saved.
            Assert.Equal({data, Path.Combine(root, "Symbol Library"), Path.Combine(root, "SubSystems")}, {u.DataPath, u.SymbolLibraryPath, u.SubSystemDataPath})
            ' The update marked only the second library as migrated; the starter library keeps its
            ' cleared flag.
            Assert.True(New ComponentData(data).IsDataAlreadyMigratedInCAD2018)
            Assert.False(New ComponentData(starter.DataPath).IsDataAlreadyMigratedInCAD2018)
            ' The library list now points into the second symbol-library folder.
            Assert.StartsWith(Path.Combine(root, "Symbol Library"), JalmeRa.MExplorer.myLibrary.GetDatabasePath(0))
        End Using
    End Sub

    <Fact>
    Public Sub OptionsInternetRefusesNonNumericPortHostWithoutPortAndAuthenticationWithoutUserOrPassword()
        ' Each refusal box is answered OK, and the Options form stays open for the next entry.
        Using home As New TestHome(), d As New Driver(DialogResult.OK)
            Start(home)
            Using f As JalmeRa.Settings = Options()
                ' Choosing the proxy option is what makes host and port required.
                f.RadProxy.Checked = True
                ' Each entry is host, port, user and password. The four cases are a non-numeric
                ' port, no port, a password without a user, and a user without a password.
                For Each entry As String() In {New String() {"proxy", "80a", "", ""}, New String() {"proxy", "", "", ""},
                                               New String() {"proxy", "8080", "", "secret"}, New String() {"proxy", "8080", "me", ""}}
                    f.TxtHost.Text = entry(0)
                    f.TxtPort.Text = entry(1)
                    ' Authentication is checked only when a user or a password is given, because
                    ' the two strings joined are then not empty.
                    f.ChkAuth.Checked = entry(2) & entry(3) <> ""
                    f.TxtUserName.Text = entry(2)
                    f.TxtPwd.Text = entry(3)
                    f.butOK.PerformClick()
                Next
                ' No entry was accepted, so the form was never closed.
                Assert.True(f.Visible)
            End Using
            Assert.Equal({"Port should be numeric value", "Enter port", "Enter username", "Enter password"}, d.Messages)
            ' Nothing was saved, so no proxy file exists.
            Assert.False(File.Exists(Path.Combine(New CUtility().LocalSettingsPath, "ProxySettings.dat")))
        End Using
    End Sub

    <Fact>
    Public Sub ProxySettingsSavedByOptionsAreKeptInCUtilitysFileAndShownAgain()
        ' No driver is created, because valid entries are expected to show no message box.
        Using home As New TestHome()
            Start(home)
            Using f As JalmeRa.Settings = Options()
                f.RadProxy.Checked = True
                f.TxtHost.Text = "proxy.local"
                f.TxtPort.Text = "3128"
                f.ChkAuth.Checked = True
                f.TxtUserName.Text = "me"
                f.TxtPwd.Text = "secret"
                f.butOK.PerformClick()
            End Using
            Dim host, port, user, password As String
            Dim isProxy, isAuth As Boolean
            ' ReadProxySettings fills its ByRef arguments from the saved file and returns True
            ' when it could read them.
            Assert.True(New CUtility().ReadProxySettings(host, port, user, password, isProxy, isAuth))
            Assert.Equal({"proxy.local", "3128", "me", "secret"}, {host, port, user, password})
            Assert.True(isProxy And isAuth)
            Using f As JalmeRa.Settings = Options()
                Assert.Equal({"proxy.local", "3128", "me", "secret"}, {f.TxtHost.Text, f.TxtPort.Text, f.TxtUserName.Text, f.TxtPwd.Text})
                ' Reopening the form loads the saved settings, and the host and user fields come
                ' back enabled.
                Assert.True(f.RadProxy.Checked And f.ChkAuth.Checked And f.TxtUserName.Enabled And f.TxtHost.Enabled)
            End Using
        End Using
    End Sub
End Class
