' Drives the Library Manager end to end: each test builds the starter library inside a TestHome,
' opens the real forms, works their controls as a user would, then checks both what the controls
' show and what the library databases hold. Answers to modal dialogs are queued by dialog type
' with ModalAnswers.Then_ before the click that opens them and are used in order; a dialog with no
' answer left is cancelled and its type name lands in Cancelled, and message box texts are
' gathered in Messages. Shape, Node and Shown turn the tree and list into short text, and Reopened
' rebuilds the tree from the database to prove a change was saved, not only drawn.
Imports HyDrawLibraryManager_Utility
Imports HyDrawDataManger
Imports VestLocalization
Imports JalmeRa

''' <summary>
''' The Library Manager's jobs through the real windows and data classes, on a starter library with two
''' libraries: Miscellaneous Symbols (folders Valves > Check Valves > Ball, Pumps) and its child My
''' Symbols (folder Mine, holding Valve A).
''' </summary>
Public Class LibraryManagerTests
    Private Const Misc As String = "Miscellaneous Symbols"

    ''' <summary>
    ''' Fills the starter library: four folders in MenuData with ParentID 0 at the root, six symbols
    ''' in GN_PAGEDATA, one model code linked to Valve A and Check 1, and the child library My
    ''' Symbols registered with ParentLibraryID 1 in the general database. The doubled quote in
    ''' O''Ring is SQL quoting for O'Ring, which puts an apostrophe through every later query.
    ''' </summary>
    Private Shared Function Library(ByVal home As TestHome) As StarterLibrary
        Dim s As New StarterLibrary(home)
        StarterLibrary.Exec(s.LibraryDatabase(Misc),
            "INSERT INTO MenuData (NodeID, NodeName, ParentID, SortOrder) VALUES (1, 'Valves', 0, 1), (2, 'Pumps', 0, 2), (3, 'Check Valves', 1, 1), (4, 'Ball', 3, 1);" &
            "INSERT INTO GN_PAGEDATA (DrawingName, NodeID, Path, ComponentTypeID, DateCreated, DateModified, DisplayOrder) VALUES " &
            "('Valve A', 1, 'Valves', 1, '2020-01-01', '2020-01-10', 0), ('Valve B', 1, 'Valves', 1, '2020-01-01', '2020-02-10', 1), ('O''Ring', 1, 'Valves', 0, '2020-01-01', '2021-03-01', 2)," &
            "('Pump A', 2, 'Pumps', 2, '2020-01-01', '2020-01-20', 0), ('Check 1', 3, 'Valves', 1, '2020-01-01', '2022-05-05', 0), ('Ball 1', 4, 'Valves', 1, '2020-01-01', '2022-05-05', 0)")
        ' The trailing Misc argument supplies @p0, so My Symbols' SymbolLibraryPath names the
        ' Miscellaneous Symbols folder.
        StarterLibrary.Exec(s.GeneralDatabase,
            "INSERT INTO BasLibrary (ID, LibraryName, DatabaseName, SymbolLibraryPath, IsUserData, ParentLibraryID) VALUES (3, 'My Symbols', 'My Symbols.mdb', @p0, 1, 1);" &
            "INSERT INTO ModelCodes (ModelCodeID, ModelCode, Description, ComponentTypeID) VALUES (1, 'V-100', 'Check valve small', 1);" &
            "INSERT INTO SymbolModelLinks VALUES (1, 'Valve A', 1), (1, 'Check 1', 1)", Misc)
        ' My Symbols' database gets its tables from the Library.sql script before its rows are
        ' inserted.
        StarterLibrary.Run(s.LibraryDatabase("My Symbols"), "Library.sql")
        ' Valve A is inserted without ComponentTypeID and DisplayOrder, which Rows later shows as
        ' type 0 and order '-'.
        StarterLibrary.Exec(s.LibraryDatabase("My Symbols"),
            "INSERT INTO MenuData (NodeID, NodeName, ParentID, SortOrder) VALUES (1, 'Mine', 0, 1);" &
            "INSERT INTO GN_PAGEDATA (DrawingName, NodeID, Path, DateCreated, DateModified) VALUES ('Valve A', 1, 'Valves', '2020-01-01', '2020-01-10')")
        ' Valve A's picture: a 40 x 40 square in a white 100 x 80 canvas (PNG data keeps white exact).
        Dim gif As String = SymbolFile(s, "Valve A", "gif")
        Directory.CreateDirectory(Path.GetDirectoryName(gif))
        ' Only Valve A gets a picture file; the Library Manager test checks that showing the list
        ' makes none for Valve B.
        Using b As New Bitmap(100, 80)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.White)
                g.FillRectangle(Brushes.Black, 20, 10, 40, 40)
            End Using
            b.Save(gif, Imaging.ImageFormat.Png)
        End Using
        Return s
    End Function

    ''' <summary>
    ''' Builds Misc\Symbols\Valves\Valves plus the extension, then the file: for Valve A and gif
    ''' that is ...\Valves\Valvesgif\Valve A.gif under the symbol library path.
    ''' </summary>
    Private Shared Function SymbolFile(ByVal s As StarterLibrary, ByVal name As String, ByVal ext As String) As String
        Return Path.Combine(s.SymbolLibraryPath, Misc, "Symbols", "Valves", "Valves" & ext, name & "." & ext)
    End Function

    ''' <summary>
    ''' Sets the shared MExplorer fields and the resource manager before making the form; Show then
    ''' DoEvents lets the form's loading run so the tree and list are filled before the test acts.
    ''' Reopened reads the same fields, which is why the tree-order test sets them without opening a
    ''' form.
    ''' </summary>
    Private Shared Function OpenManager(Optional ByVal isSubSystem As Boolean = False) As ComponentLibraryManager
        MExplorer.oUtility = New CUtility
        MExplorer.myLibrary = New CLibraryList
        ComponentLibraryManager.SetResourceManager(New ResManager)
        Dim f As New ComponentLibraryManager(False, "", isSubSystem)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>The tree as text: "Valves[Check Valves[Ball]] Pumps".</summary>
    Private Shared Function Shape(ByVal nodes As TreeNodeCollection) As String
        ' Recurses into each node's children, joins siblings with spaces and wraps a non-empty
        ' child list in brackets.
        Return String.Join(" ", nodes.Cast(Of TreeNode).Select(Function(n) n.Text & If(n.Nodes.Count > 0, "[" & Shape(n.Nodes) & "]", "")))
    End Function

    ''' <summary>The library's tree as a new opening builds it from the database.</summary>
    Private Shared Function Reopened(ByVal libraryName As String) As String
        ' A throwaway TreeView is filled through the same PopulateDefaultTreeView call, so the
        ' result comes from the database and not from the open form.
        Using tv As New TreeView
            MExplorer.PopulateDefaultTreeView(tv, libraryName)
            Return Shape(tv.Nodes)
        End Using
    End Function

    ''' <summary>
    ''' Walks a backslash path one level at a time from the root nodes, matching each part by exact
    ''' text; First throws when a part is missing, so a wrong tree fails at the lookup. Valves\Check
    ''' Valves finds Valves among the roots, then Check Valves among its children.
    ''' </summary>
    Private Shared Function Node(ByVal ui As SymbolLibraryUI, ByVal fullPath As String) As TreeNode
        Dim nodes As TreeNodeCollection = ui.TreeViewHyDwExplorer.Nodes
        Dim found As TreeNode = Nothing
        For Each name As String In fullPath.Split("\"c)
            found = nodes.Cast(Of TreeNode).First(Function(n) n.Text = name)
            nodes = found.Nodes
        Next
        Return found
    End Function

    Private Shared Function Shown(ByVal ui As SymbolLibraryUI) As String
        ' Backslashes in each item's Tag become slashes first, so GetFileNameWithoutExtension
        ' splits the Windows-style path on any system.
        Return String.Join(",", ui.ListViewHyDwExplorer.Items.Cast(Of ListViewItem).Select(Function(i) Path.GetFileNameWithoutExtension(i.Tag.ToString().Replace("\"c, "/"c))))
    End Function

    ''' <summary>Drops data on a point of the tree or list, as the mouse would, through the control's DragDrop handler.</summary>
    Private Shared Sub Drop(ByVal ui As SymbolLibraryUI, ByVal target As Control, ByVal at As Point, ByVal data As Object)
        ' DragEventArgs carries screen coordinates, so the point is converted from the control's
        ' client coordinates. The handler is private and named after the control, e.g.
        ' ListViewHyDwExplorer_DragDrop, so it is found by reflection and called with the control
        ' as sender.
        Dim p As Point = target.PointToScreen(at)
        Dim e As New DragEventArgs(New DataObject(data), 0, p.X, p.Y, DragDropEffects.Move, DragDropEffects.Move)
        GetType(SymbolLibraryUI).GetMethod(target.Name & "_DragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ui, New Object() {target, e})
    End Sub

    Private Shared Sub DropOnNode(ByVal ui As SymbolLibraryUI, ByVal data As Object, ByVal target As TreeNode)
        ' ExpandAll makes every node visible so its Bounds are real; the point lies 5 pixels into
        ' the node at half its height, so a hit test there lands on the target node.
        ui.TreeViewHyDwExplorer.ExpandAll()
        Drop(ui, ui.TreeViewHyDwExplorer, New Point(target.Bounds.X + 5, target.Bounds.Y + target.Bounds.Height \ 2), data)
    End Sub

    ''' <summary>Runs the program's start-up step, as the exe does before its main window; False when it stops the program.</summary>
    Private Shared Function Start() As Boolean
        ' MyApplication is not public, so it is created through Activator with nonPublic True and
        ' its private Startup handler is invoked by reflection with no command-line arguments; the
        ' handler stops the program by setting Cancel on the event args read afterwards.
        Dim app As Object = Activator.CreateInstance(GetType(HyDrawLibraryManager).Assembly.GetType("JalmeRa.My.MyApplication"), True)
        Dim e As New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)(New String() {}))
        app.GetType().GetMethod("MyApplication_Startup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, New Object() {app, e})
        Return Not e.Cancel
    End Function

    <Fact>
    Public Sub FirstStartAsksForPathsChecksEachInTurnMigratesAndSaves()
        Using home As New TestHome(), m As New ModalAnswers()
            Dim s As StarterLibrary = Library(home)
            Dim u As New CUtility
            ' Clearing the three stored paths and the DataMigratedIn700 flag makes the start-up
            ' step act as on a first run: ask for the paths, then offer migration.
            u.DataPath = ""
            u.SymbolLibraryPath = ""
            u.SubSystemDataPath = ""
            StarterLibrary.Exec(s.GeneralDatabase, "UPDATE Settings SET Value = '0' WHERE Name = 'DataMigratedIn700'")
            Dim missing As String = Path.Combine(home.Folder, "missing")
            ' Six answers are queued for the path dialog and used one per showing: the first five
            ' each break one rule and yield the five messages asserted below, in turn the empty
            ' and missing data path, a data folder without HyDrawData.mdb, a bad symbol folder and
            ' a bad sub-systems folder, and only the sixth, with all three starter paths, is
            ' accepted.
            For Each paths As String() In New String()() {
                    New String() {"", s.SymbolLibraryPath, s.SubSystemDataPath}, New String() {missing, s.SymbolLibraryPath, s.SubSystemDataPath},
                    New String() {home.Folder, s.SymbolLibraryPath, s.SubSystemDataPath}, New String() {s.DataPath, home.Folder, s.SubSystemDataPath},
                    New String() {s.DataPath, s.SymbolLibraryPath, home.Folder}, New String() {s.DataPath, s.SymbolLibraryPath, s.SubSystemDataPath}}
                m.Then_(Of fSetLibraryPath)(Sub(f)
                                                f.TextCompDataPath.Text = paths(0)
                                                f.TextLibraryDataPath.Text = paths(1)
                                                f.TextStackDataPath.Text = paths(2)
                                                f.OK_Button.PerformClick()
                                            End Sub)
            Next
            ' Once the paths are accepted the migration dialog is answered with Migrate, which
            ' sets the migrated flag checked below.
            m.Then_(Of MigrateDatabase)(Sub(d) d.ButtonMigrate.PerformClick())
            Start()
            Assert.Equal(New String() {"Data library path is empty", "Data library folder does not exist",
                         "Invalid data library folder: data file HyDrawData.mdb does not exist.",
                         "Invalid symbol library folder: the Miscellaneous Symbols folder does not exist.",
                         "Invalid sub-systems folder: MenuData\SubsystemData.mdb does not exist."}, m.Messages.ToArray())
            Assert.True(New ComponentData(s.DataPath).isDataAlreadyMigratedIn700)
            ' A fresh CUtility must see the accepted paths, so the start-up step saved them.
            u = New CUtility
            Assert.Equal(s.DataPath & s.SymbolLibraryPath & s.SubSystemDataPath, u.DataPath & u.SymbolLibraryPath & u.SubSystemDataPath)
            ' A second start finds valid paths and migrated data, so it opens no dialog and
            ' nothing is cancelled.
            Assert.True(Start())
            Assert.Equal("", String.Join(",", m.Cancelled))
        End Using
    End Sub

    <Fact>
    Public Sub CancelAtFirstStartEndsTheProgram()
        Using home As New TestHome(), m As New ModalAnswers()
            ' With no answer queued the path dialog is cancelled, and cancelling it stops the
            ' program.
            Assert.False(Start())
            Assert.Equal("fSetLibraryPath", String.Join(",", m.Cancelled))
        End Using
    End Sub

    <Fact>
    Public Sub SetLibraryPathBrowseProposesTheSiblingFolders()
        Using home As New TestHome()
            ' Three sibling folders under one parent: picking only the data folder in the browser
            ' must fill all three boxes, each with the sibling of its name.
            Dim folders() As String = {"Data", "Symbol Library", "SubSystems"}.Select(Function(n) Path.Combine(home.Folder, n)).ToArray()
            Array.ForEach(folders, Sub(folder) Directory.CreateDirectory(folder))
            fSetLibraryPath.SetResourceManager(New ResManager)
            Using f As New fSetLibraryPath
                f.Show()
                ModalAnswers.ChooseFolder(f.FolderBrowserDialog1, folders(0))
                f.CommandCompDataPathBrowse.PerformClick()
                Assert.Equal(folders, {f.TextCompDataPath.Text, f.TextLibraryDataPath.Text, f.TextStackDataPath.Text})
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LibraryManagerShowsTreeAndThumbnailsAndRemembersTheLibrary()
        Using home As New TestHome(), main As New HyDrawLibraryManager()
            Dim s As StarterLibrary = Library(home)
            Dim libraries, tree, childTree, symbols As String
            Dim imageSize As Size
            Using m As New ModalAnswers()
                ' The first answer runs while the manager is open: it reads the library list, the
                ' tree and the symbols of Valves, then switches the library combo to My Symbols
                ' before closing. The second opening shows My Symbols, which is how the test sees
                ' the choice was remembered.
                m.Then_(Of ComponentLibraryManager)(
                    Sub(f)
                        Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                        libraries = String.Join(",", ui.cmboLibrary.Items.Cast(Of String))
                        tree = Shape(ui.TreeViewHyDwExplorer.Nodes)
                        ui.TreeViewHyDwExplorer.SelectedNode = Node(ui, "Valves")
                        symbols = Shown(ui)
                        imageSize = ui.ListViewHyDwExplorer.LargeImageList.ImageSize
                        ui.cmboLibrary.Text = "My Symbols"
                        f.Close()
                    End Sub)
                main.Show()
                main.mnuLibraryManager.PerformClick()
                m.Then_(Of ComponentLibraryManager)(Sub(f)
                                                        childTree = f.SymbolLibraryUI1.cmboLibrary.Text & ": " & Shape(f.SymbolLibraryUI1.TreeViewHyDwExplorer.Nodes)
                                                        f.Close()
                                                    End Sub)
                main.mnuLibraryManager.PerformClick()
            End Using
            Assert.Equal("Miscellaneous Symbols,My Symbols", libraries)
            Assert.Equal("Valves[Check Valves[Ball]] Pumps", tree)
            Assert.Equal("Valve A,Valve B,O'Ring", symbols)
            ' Valve B has no picture file, and listing it must not create one.
            Assert.False(File.Exists(SymbolFile(s, "Valve B", "gif")))
            Assert.Equal(New Size(41, 41), imageSize)
            Assert.Equal("My Symbols: Mine", childTree)
        End Using
    End Sub

    <Fact>
    Public Sub TreeIsBuiltFromRowsInAnyOrder()
        Using home As New TestHome()
            Dim s As New StarterLibrary(home)
            ' Rows are inserted children before parents (Leaf under Mid under A), so the tree
            ' cannot rely on a parent's row coming first; A2 has SortOrder 0 and comes before Mid
            ' inside A, and A (1) comes before B (2) at the root.
            StarterLibrary.Exec(s.LibraryDatabase(Misc), "INSERT INTO MenuData (NodeID, NodeName, ParentID, SortOrder) VALUES (1, 'Leaf', 3, 1), (2, 'B', 0, 2), (3, 'Mid', 4, 1), (4, 'A', 0, 1), (5, 'A2', 4, 0)")
            MExplorer.oUtility = New CUtility
            MExplorer.myLibrary = New CLibraryList
            Assert.Equal("A[A2 Mid[Leaf]] B", Reopened(Misc))
        End Using
    End Sub

    <Fact>
    Public Sub FolderChangesAreKeptInTheLibrary()
        Using home As New TestHome(), m As New ModalAnswers()
            Dim s As StarterLibrary = Library(home)
            Using f As ComponentLibraryManager = OpenManager()
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                ' With no folder selected the new folder is made at the root; its apostrophe must
                ' survive being saved and read back.
                ui.TreeViewHyDwExplorer.SelectedNode = Nothing
                m.Then_(Of FNewUserMenuItem)(Sub(d)
                                                 d.TextBoxNodeName.Text = "Bob's"
                                                 d.ButtonOK.PerformClick()
                                             End Sub)
                ui.tsbCreateNewFolder.PerformClick()
                ' With Pumps selected, Gear becomes its child, and the rename that follows applies
                ' to Pumps, still selected.
                ui.TreeViewHyDwExplorer.SelectedNode = Node(ui, "Pumps")
                m.Then_(Of FNewUserMenuItem)(Sub(d)
                                                 d.TextBoxNodeName.Text = "Gear"
                                                 d.ButtonOK.PerformClick()
                                             End Sub)
                ui.tsbCreateNewFolder.PerformClick()
                m.Then_(Of FEditUserMenuItem)(Sub(d)
                                                  d.TextBoxName.Text = "Pumps 2"
                                                  d.ButtonOK.PerformClick()
                                              End Sub)
                ui.tsbRenameFolder.PerformClick()
                ui.TreeViewHyDwExplorer.SelectedNode = Node(ui, "Pumps 2")
                ui.tsbMoveUp.PerformClick()
                ui.TreeViewHyDwExplorer.SelectedNode = Node(ui, "Valves\Check Valves")
                ' Deleting Check Valves asks for confirmation and takes Ball with it; the count
                ' below shows that the symbols of both, NodeIDs 3 and 4, are deleted too.
                ui.tsbDeleteFolder.PerformClick()
                ' Bob's is dropped onto Gear, which asks to confirm the move and gives the second
                ' message.
                DropOnNode(ui, Node(ui, "Bob's"), Node(ui, "Pumps 2\Gear"))
                Dim shownTree As String = Shape(ui.TreeViewHyDwExplorer.Nodes)
                Assert.Equal("Pumps 2[Gear[Bob's]] Valves", shownTree)
                ' The same tree must come back from the database, so each step was saved, order
                ' and move included.
                Assert.Equal(shownTree, Reopened(Misc))
            End Using
            Assert.Equal(0L, StarterLibrary.Exec(s.LibraryDatabase(Misc), "SELECT COUNT(*) FROM GN_PAGEDATA WHERE NodeID IN (3, 4)"))
            Assert.StartsWith("Are you sure you want to delete the folder Check Valves", m.Messages(0))
            Assert.StartsWith("Are you sure you want to move the Bob's", m.Messages(1))
        End Using
    End Sub

    <Fact>
    Public Sub MovingFoldersThatShareAnOrderKeepsTheOrderShown()
        Using home As New TestHome()
            Dim s As StarterLibrary = Library(home)
            ' Every folder gets SortOrder 0, so order cannot come from distinct values; moving
            ' Pumps up and back down must still give each order shown, read back from the
            ' database.
            StarterLibrary.Exec(s.LibraryDatabase(Misc), "UPDATE MenuData SET SortOrder = 0")
            Using f As ComponentLibraryManager = OpenManager()
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                ui.TreeViewHyDwExplorer.SelectedNode = Node(ui, "Pumps")
                ui.tsbMoveUp.PerformClick()
                Assert.Equal("Pumps Valves[Check Valves[Ball]]", Reopened(Misc))
                ui.tsbMoveDown.PerformClick()
                Assert.Equal("Valves[Check Valves[Ball]] Pumps", Reopened(Misc))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FolderNamesThatAreEmptyOrUsedBesideAreRefused()
        Using home As New TestHome(), m As New ModalAnswers()
            Library(home)
            Using f As ComponentLibraryManager = OpenManager()
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                ui.TreeViewHyDwExplorer.SelectedNode = Nothing
                ' Both answers serve one click of New Folder: blank space is refused, and pumps
                ' differs from Pumps only in case yet counts as used, so a refused name keeps the
                ' user in the dialog.
                For Each name As String In New String() {" ", "pumps"}
                    m.Then_(Of FNewUserMenuItem)(Sub(d)
                                                     d.TextBoxNodeName.Text = name
                                                     d.ButtonOK.PerformClick()
                                                 End Sub)
                Next
                ui.tsbCreateNewFolder.PerformClick()
                ui.TreeViewHyDwExplorer.SelectedNode = Node(ui, "Pumps")
                ' Rename is clicked once per answer: an empty name and VALVES, the name of Pumps'
                ' sibling in another case, are each refused with their own message.
                For Each name As String In New String() {"", "VALVES"}
                    m.Then_(Of FEditUserMenuItem)(Sub(d)
                                                      d.TextBoxName.Text = name
                                                      d.ButtonOK.PerformClick()
                                                  End Sub)
                    ui.tsbRenameFolder.PerformClick()
                Next
                Assert.Equal("Valves[Check Valves[Ball]] Pumps", Shape(ui.TreeViewHyDwExplorer.Nodes))
            End Using
            Assert.Equal(New String() {"Enter folder name", "Folder name already exists. Enter a different name.", "Enter folder name", "Folder name already exists"}, m.Messages.ToArray())
            Assert.Equal("Valves[Check Valves[Ball]] Pumps", Reopened(Misc))
        End Using
    End Sub

    <Fact>
    Public Sub FolderDroppedOnItsOwnChildOrDeeperIsRefused()
        Using home As New TestHome(), m As New ModalAnswers()
            Library(home)
            Using f As ComponentLibraryManager = OpenManager()
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                ' Valves is dropped on its child and then on its grandchild; both lie under the
                ' folder being moved.
                DropOnNode(ui, Node(ui, "Valves"), Node(ui, "Valves\Check Valves"))
                DropOnNode(ui, Node(ui, "Valves"), Node(ui, "Valves\Check Valves\Ball"))
                Assert.Equal("Valves[Check Valves[Ball]] Pumps", Shape(ui.TreeViewHyDwExplorer.Nodes))
            End Using
            ' Confirmation texts are set aside; every other message must be the one refusal, four
            ' messages in all.
            Assert.Equal(New String() {"Parent folder can not move to its own child folder"}, m.Messages.Where(Function(t) Not t.StartsWith("Are you sure")).Distinct().ToArray())
            Assert.Equal(4, m.Messages.Count)
            Assert.Equal("Valves[Check Valves[Ball]] Pumps", Reopened(Misc))
        End Using
    End Sub

    Private Shared Function Rows(ByVal dbFile As String) As String
        ' Lists each symbol as Name:NodeID:ComponentTypeID:DisplayOrder, sorted by name and joined
        ' by spaces, with '-' for a missing order; Pump A:2:3:0 is Pump A in folder 2, type 3,
        ' order 0.
        Return CStr(StarterLibrary.Exec(dbFile, "SELECT group_concat(r, ' ') FROM (SELECT DrawingName || ':' || NodeID || ':' || ComponentTypeID || ':' || IFNULL(DisplayOrder, '-') AS r FROM GN_PAGEDATA ORDER BY DrawingName)"))
    End Function

    <Fact>
    Public Sub SymbolChangesAreKeptInTheLibrary()
        Using home As New TestHome(), m As New ModalAnswers()
            Dim s As StarterLibrary = Library(home)
            Using f As ComponentLibraryManager = OpenManager()
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                Dim list As ListView = ui.ListViewHyDwExplorer
                ui.TreeViewHyDwExplorer.SelectedNode = Node(ui, "Valves")
                ' The insertion mark before item 0 is where the drop places the dragged item:
                ' O'Ring, third in the list, moves to the front, and its new order 0 is what Rows
                ' shows.
                list.InsertionMark.Index = 0
                list.InsertionMark.AppearsAfterItem = False
                Drop(ui, list, Point.Empty, list.Items(2))
                ' A folder dragged from the tree onto the list is no symbol to place: nothing moves.
                Drop(ui, list, Point.Empty, Node(ui, "Pumps"))
                Assert.Equal("O'Ring,Valve A,Valve B", Shown(ui))
                ' Items(2) is now Valve B, dropped on Pumps; it leaves the Valves list, so
                ' Items(1) is Valve A from here on.
                DropOnNode(ui, list.Items(2), Node(ui, "Pumps"))
                list.Items(1).Selected = True
                m.Then_(Of EditSymbolProperties)(Sub(d)
                                                     d.ComboType.SelectedValue = 2
                                                     d.ButtonOK.PerformClick()
                                                 End Sub)
                ' PerformButtonClick presses the button part of this split button; the type chosen
                ' for Valve A goes with the row when Valve A is deleted next, which also removes
                ' its model link.
                ui.tsbEditSymbolProp.PerformButtonClick()
                list.Items(1).Selected = True
                ui.tsbDeleteSymbol.PerformClick()
                Assert.Equal("O'Ring", Shown(ui))
                ui.TreeViewHyDwExplorer.SelectedNode = Node(ui, "Pumps")
                m.Then_(Of EditComponentType)(Sub(d)
                                                  d.ComboType.SelectedValue = 3
                                                  d.ButtonOK.PerformClick()
                                              End Sub)
                ' The type set on the Pumps folder reaches each symbol in it: Pump A and the moved
                ' Valve B both end with type 3.
                ui.tsmEditComponentType.PerformClick()
            End Using
            Assert.Equal(New String() {"Are you sure you want to delete the selected symbol"}, m.Messages.ToArray())
            Assert.Equal("Ball 1:4:1:0 Check 1:3:1:0 O'Ring:1:0:0 Pump A:2:3:0 Valve B:2:3:2", Rows(s.LibraryDatabase(Misc)))
            Assert.Equal("Check 1", CStr(StarterLibrary.Exec(s.GeneralDatabase, "SELECT group_concat(DrawingName) FROM SymbolModelLinks")))
        End Using
    End Sub

    <Fact>
    Public Sub SearchCombinesItsCriteriaAndSelectsTheFolderOfAResult()
        Using home As New TestHome(), m As New ModalAnswers()
            Library(home)
            Using f As ComponentLibraryManager = OpenManager()
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                ui.TreeViewHyDwExplorer.SelectedNode = Node(ui, "Pumps")
                Assert.Equal("None,Pump,Valve", String.Join(",", ui.cmbComponentType.Items.Cast(Of DataRowView).Select(Function(r) r(0))))
                ui.ExColButtonDisplayProp.PerformClick()
                ' January 2020, type 1 and model code v-1 (case aside, against V-100) leave only
                ' Valve A: Check 1 shares the model code and creation date but was modified in
                ' 2022.
                ui.MonthCalendar1.SetSelectionRange(#1/1/2020#, #1/31/2020#)
                ui.txtDate.Text = "1/1/2020 .. 1/31/2020"
                ui.cmbComponentType.SelectedValue = 1
                ui.TxtModelCode.Text = "v-1"
                ui.btnSearch.PerformClick()
                Assert.Equal("Valve A", Shown(ui))
                ' The results belong to no folder, so none is selected: Rename does nothing.
                ui.tsbRenameFolder.PerformClick()
                ' Without the date, Check 1 matches as well.
                ui.txtDate.Text = ""
                ui.btnSearch.PerformClick()
                Assert.Equal("Check 1,Valve A", Shown(ui))
                ' Selecting a result selects its folder: Check 1 has NodeID 3, Valves\Check
                ' Valves.
                ui.ListViewHyDwExplorer.Items(0).Selected = True
                Assert.Equal("Valves\Check Valves", ui.TreeViewHyDwExplorer.SelectedNode.FullPath)
                ' The only model's description is Check valve small, so large finds nothing and
                ' brings the no-result message.
                ui.txtModelDescription.Text = "large"
                ui.btnSearch.PerformClick()
                Assert.Equal("", Shown(ui))
                ui.btnClear.PerformClick()
                Assert.Equal(-1, ui.cmbComponentType.SelectedIndex)
                Assert.Equal("", ui.txtDate.Text & ui.TxtModelCode.Text & ui.txtModelDescription.Text)
                Assert.False(ui.btnSearch.Enabled)
            End Using
            Assert.Equal(New String() {"Search is complete. There is no result to display." & Environment.NewLine & "Change the search criteria and try again"}, m.Messages.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub MoreThan1000ResultsAreCutWithTheMessage()
        Using home As New TestHome(), m As New ModalAnswers()
            Dim s As StarterLibrary = Library(home)
            ' A recursive CTE adds 1001 symbols of type 3 in Pumps; Pump A has type 2, so exactly
            ' 1001 rows match, the message states that count and the list stops at 1000.
            StarterLibrary.Exec(s.LibraryDatabase(Misc), "WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 1001) " &
                                "INSERT INTO GN_PAGEDATA (DrawingName, NodeID, Path, ComponentTypeID, DateCreated, DateModified) SELECT 'Cyl ' || i, 2, 'Pumps', 3, '2020-01-01', '2020-01-01' FROM n")
            Using f As ComponentLibraryManager = OpenManager()
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                ui.ExColButtonDisplayProp.PerformClick()
                ui.cmbComponentType.SelectedValue = 3
                ui.btnSearch.PerformClick()
                Assert.Equal(1000, ui.ListViewHyDwExplorer.Items.Count)
            End Using
            Assert.Equal(New String() {"There are 1001 Symbols matching to search criteria" & Environment.NewLine & "The first 1000 items are displayed. Refine the search criteria for a more accurate result."}, m.Messages.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ImportAddsTheParentsSymbolsThatTheChildLacks()
        Using home As New TestHome(), m As New ModalAnswers()
            Dim s As StarterLibrary = Library(home)
            Dim listed As String = Nothing
            Using f As ComponentLibraryManager = OpenManager()
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                ui.cmboLibrary.Text = "My Symbols"
                ' Import on a child library offers the parent's symbols the child lacks: Valve A
                ' is already in My Symbols, so only Valve B and O'Ring are listed.
                ui.TreeViewHyDwExplorer.SelectedNode = Node(ui, "Mine")
                m.Then_(Of ImportSymbol)(Sub(d)
                                             ' ViewPageDetails(1) fills the dialog's list; the
                                             ' select and add buttons take the listed symbols and
                                             ' OK imports them into Mine.
                                             d.ViewPageDetails(1)
                                             listed = String.Join(",", d.ListViewHyDwExplorer.Items.Cast(Of ListViewItem).Select(Function(i) i.Tag))
                                             d.tsbSelect.PerformClick()
                                             d.tsbAddSymbols.PerformClick()
                                             d.ButtonOK.PerformClick()
                                         End Sub)
                ui.tsImportSymbol.PerformClick()
                Assert.Equal("Valve A,Valve B,O'Ring", Shown(ui))
                ' A second import offers nothing: the child has every symbol now.
                m.Then_(Of ImportSymbol)(Sub(d)
                                             d.ViewPageDetails(1)
                                             listed &= ";" & String.Join(",", d.ListViewHyDwExplorer.Items.Cast(Of ListViewItem).Select(Function(i) i.Tag))
                                         End Sub)
                ui.tsImportSymbol.PerformClick()
            End Using
            Assert.Equal("Valve B,O'Ring;", listed)
            ' Imported rows take NodeID 1, the Mine folder, and keep the parent's type and display
            ' order: Valve B type 1 order 1, O'Ring type 0 order 2.
            Assert.Equal("O'Ring:1:0:2 Valve A:1:0:- Valve B:1:1:1", Rows(s.LibraryDatabase("My Symbols")))
            ' strftime puts the stored date in a fixed text form, so DateModified is compared as
            ' the parent's 2020-02-10.
            Assert.Equal("2020-02-10 00:00:00", CStr(StarterLibrary.Exec(s.LibraryDatabase("My Symbols"), "SELECT strftime('%Y-%m-%d %H:%M:%S', DateModified) FROM GN_PAGEDATA WHERE DrawingName = 'Valve B'")))
        End Using
    End Sub

    <Fact>
    Public Sub SubSystemsEntryOpensTheSubSystemsLibrary()
        Using home As New TestHome(), main As New HyDrawLibraryManager(), m As New ModalAnswers()
            Dim s As StarterLibrary = Library(home)
            ' The sub-systems library is its own database under MenuData in the sub-systems path,
            ' given one folder and one symbol here.
            Dim subSystems As String = Path.Combine(s.SubSystemDataPath, "MenuData", "SubsystemData.mdb")
            StarterLibrary.Exec(subSystems, "INSERT INTO MenuData (NodeID, NodeName, ParentID, SortOrder) VALUES (1, 'Units', 0, 1);" &
                                "INSERT INTO GN_PAGEDATA (DrawingName, NodeID, Path, DateCreated, DateModified) VALUES ('HPU 1', 1, 'Units', '2020-01-01', '2020-01-01')")
            Dim seen As String = Nothing
            ' Both answers are queued before the menu click: the edit dialog opens inside the
            ' first answer and takes the second.
            m.Then_(Of ComponentLibraryManager)(Sub(f)
                                                    Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                                                    ui.TreeViewHyDwExplorer.SelectedNode = Node(ui, "Units")
                                                    ui.ListViewHyDwExplorer.Items(0).Selected = True
                                                    ' Records the tree, the list, the type label and
                                                    ' whether the library combo can be changed, for the
                                                    ' assert below.
                                                    seen = Shape(ui.TreeViewHyDwExplorer.Nodes) & ": " & Shown(ui) & "; " & ui.Label5.Text & "; " & ui.cmboLibrary.Enabled
                                                    ui.tsbEditSymbolProp.PerformButtonClick()
                                                    f.Close()
                                                End Sub)
            Dim edit As String = Nothing
            m.Then_(Of EditSymbolProperties)(Sub(d)
                                                 edit = d.Text & ": " & String.Join(",", d.ComboType.Items.Cast(Of DataRowView).Select(Function(r) r(0)))
                                                 ' Value 4 is Power Unit's, stored as HPU 1's
                                                 ' ComponentTypeID.
                                                 d.ComboType.SelectedValue = 4
                                                 d.ButtonOK.PerformClick()
                                             End Sub)
            main.Show()
            main.mnuSubSystems.PerformClick()
            Assert.Equal("Units: HPU 1; Sub-System Type; False", seen)
            Assert.Equal("Edit Sub-System Type: None,Power Unit", edit)
            Assert.Equal("HPU 1:1:4:-", Rows(subSystems))
        End Using
    End Sub
End Class
