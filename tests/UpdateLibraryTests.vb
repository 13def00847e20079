' Runs the symbol-library update dialog end to end against a data server started in the same
' process. UpdateScenario puts HOME under a temporary folder, prepares a local library and a
' server library that differ in known ways, and can start the server. DialogDriver opens the
' dialog from the main window, answers its modal dialogs from a timer and waits for its background
' work. Each test builds a scenario, may alter either database, starts the server, runs Check,
' then clicks through the dialog and asserts on files, rows and the captions and texts it saw. The
' scenario is created before the driver so the dialog reads the temporary settings, and it is
' disposed after the driver.
Imports System.Drawing.Imaging
Imports System.Net
Imports System.Net.Sockets
Imports System.ServiceModel
Imports Hydraw_UpdateLibrary

''' <summary>
''' A local "Hydraulic Symbols" library beside the starter library, and a server library root whose
''' copy of it has changed: V1 is the same on both, V2 and V3 are newer on the server (V3 was also
''' modified by the user here), V4 is new in Valves and P1, P2 are new in the new folders
''' Pumps > Gear Pumps. The stand-in server runs in-process on 127.0.0.1 at a free port.
''' </summary>
Friend Class UpdateScenario
    Implements IDisposable

    ''' <summary>
    ''' Library that the tests update. It is registered in both general databases so the dialog
    ''' lists it and the server serves it.
    ''' </summary>
    Public Const LibraryName As String = "Hydraulic Symbols"
    ''' <summary>
    ''' FolderIDs shared by the local and server menu databases, so the same folder matches across
    ''' them even though its NodeIDs differ (Valves is node 1 locally and node 10 on the server).
    ''' </summary>
    Public Shared ReadOnly Valves As String = Guid.NewGuid().ToString(), Pumps As String = Guid.NewGuid().ToString(), Gear As String = Guid.NewGuid().ToString()
    ''' <summary>
    ''' D0 is every row's creation date. D1 is the last common version, D2 is the user's own later
    ''' edit of V3, and D3 is the newer server version.
    ''' </summary>
    Public Shared ReadOnly D0 As New Date(2020, 1, 1), D1 As New Date(2020, 2, 1), D2 As New Date(2020, 3, 1), D3 As New Date(2021, 4, 1)
    Public ReadOnly Home As New TestHome()
    Public ReadOnly Local As StarterLibrary
    ''' <summary>
    ''' Paths derived from the temporary home in the constructor. The Symbols folders hold one
    ''' subfolder per symbol Path, as laid out by Symbol.
    ''' </summary>
    Public ReadOnly ServerRoot, LocalDb, ServerDb, LocalSymbols, ServerSymbols As String
    Private host As ServiceHost

    Public Sub New()
        ' The starter library is created under the temporary home before any other path is derived
        ' from it.
        Local = New StarterLibrary(Home)
        ServerRoot = Path.Combine(Home.Folder, "Server")
        LocalDb = Local.LibraryDatabase(LibraryName)
        ServerDb = Path.Combine(ServerRoot, LibraryName, "MenuData", LibraryName & ".mdb")
        LocalSymbols = Path.Combine(Local.SymbolLibraryPath, LibraryName, "Symbols")
        ServerSymbols = Path.Combine(ServerRoot, LibraryName, "Symbols")
        ' The server root gets a general database of its own, prepared from the same script as the
        ' local one, so that it can carry a BasLibrary row and ComponentTypes rows.
        StarterLibrary.Run(Path.Combine(ServerRoot, "HyDrawData.mdb"), "General.sql")
        For Each general As String In New String() {Local.GeneralDatabase, Path.Combine(ServerRoot, "HyDrawData.mdb")}
            ' @p0 fills both LibraryName and SymbolLibraryPath, so the library's symbol folder has
            ' the library's name in both general databases.
            StarterLibrary.Exec(general, "INSERT INTO BasLibrary (LibraryName, DatabaseName, SymbolLibraryPath) VALUES (@p0, @p1, @p0)", LibraryName, LibraryName & ".mdb")
        Next
        ' This user-data library exists only locally, and the opening test shows that it is not
        ' offered for update.
        StarterLibrary.Exec(Local.GeneralDatabase, "INSERT INTO BasLibrary (LibraryName, DatabaseName, SymbolLibraryPath, IsUserData) VALUES ('My Symbols', 'My Symbols.mdb', 'My Symbols', 1)")
        StarterLibrary.Run(LocalDb, "Library.sql")
        StarterLibrary.Run(ServerDb, "Library.sql")
        ' The local menu has only Valves. The server adds Pumps and Gear Pumps, with Gear Pumps
        ' under Pumps (ParentID 11), so an add must create both folders, parent first.
        Folder(LocalDb, 1, "Valves", 0, 1, Valves)
        Folder(ServerDb, 10, "Valves", 0, 1, Valves)
        Folder(ServerDb, 11, "Pumps", 0, 2, Pumps)
        Folder(ServerDb, 12, "Gear Pumps", 11, 1, Gear)
        ' V1 matches on both sides. V2 is older locally. V3 is older and was edited by the user
        ' (ModifiedBy 'User', DateModified D2 after its last server update D1).
        Symbol(False, "V1", 1, "Valves", D1, "VEST", D1)
        Symbol(False, "V2", 1, "Valves", D1, "VEST", D1)
        Symbol(False, "V3", 1, "Valves", D2, "User", D1)
        Symbol(True, "V1", 10, "Valves", D1, "VEST", D1)
        Symbol(True, "V2", 10, "Valves", D3, "VEST", D3)
        Symbol(True, "V3", 10, "Valves", D3, "VEST", D3)
        Symbol(True, "V4", 10, "Valves", D3, "VEST", D3)
        ' P1 sits in Gear Pumps (node 12) but its files go under Path "Pumps", the same place as
        ' P2.
        Symbol(True, "P1", 12, "Pumps", D3, "VEST", D3)
        Symbol(True, "P2", 11, "Pumps", D3, "VEST", D3)
    End Sub

    ''' <summary>
    ''' Adds a menu folder row: NodeID and ParentID place it in the tree (ParentID 0 is top level),
    ''' SortOrder orders siblings, and folderID identifies it across databases.
    ''' </summary>
    Public Shared Sub Folder(ByVal db As String, ByVal nodeID As Integer, ByVal name As String, ByVal parentID As Integer, ByVal sortOrder As Integer, ByVal folderID As String)
        StarterLibrary.Exec(db, "INSERT INTO MenuData (NodeID, NodeName, ParentID, IsStackable, SortOrder, FolderID) VALUES (@p0, @p1, @p2, 0, @p3, @p4)", nodeID, name, parentID, sortOrder, folderID)
    End Sub

    ''' <summary>A symbol row with its GIF and DWG files; the DWG holds "server name" or "local name".</summary>
    Public Sub Symbol(ByVal onServer As Boolean, ByVal name As String, ByVal nodeID As Integer, ByVal symbolPath As String, ByVal modified As Date, ByVal modifiedBy As String, ByVal vestModified As Date, Optional ByVal componentTypeID As Integer = 1)
        ' The row and the files both go to one side. DateCreated is always D0, and the optional
        ' componentTypeID defaults to 1.
        StarterLibrary.Exec(If(onServer, ServerDb, LocalDb), "INSERT INTO GN_PAGEDATA (DrawingName, NodeID, Path, ApplicationID, ComponentTypeID, IsStackable, DateCreated, DateModified, DisplayOrder, ModifiedBy, VESTModified) VALUES (@p0, @p1, @p2, 1, @p3, 0, @p4, @p5, 1, @p6, @p7)",
                            name, nodeID, symbolPath, componentTypeID, D0, modified, modifiedBy, vestModified)
        ' Files go under <symbolPath>/<symbolPath>gif and <symbolPath>/<symbolPath>dwg. For
        ' example, V1 on the server ends up at Server/Hydraulic
        ' Symbols/Symbols/Valves/Valvesdwg/V1.dwg.
        Dim folder As String = Path.Combine(If(onServer, ServerSymbols, LocalSymbols), symbolPath)
        Directory.CreateDirectory(Path.Combine(folder, symbolPath & "gif"))
        Directory.CreateDirectory(Path.Combine(folder, symbolPath & "dwg"))
        Using bmp As New Bitmap(20, 10)
            Using g As Graphics = Graphics.FromImage(bmp)
                ' The colour differs by side, so a GIF copied from the server differs from the
                ' local one.
                g.Clear(If(onServer, Color.Blue, Color.Green))
            End Using
            bmp.Save(Path.Combine(folder, symbolPath & "gif", name & ".gif"), ImageFormat.Gif)
        End Using
        ' The DWG holds "server V2" or "local V2", which lets the tests tell from its text whether
        ' a replace copied the server file.
        File.WriteAllText(Path.Combine(folder, symbolPath & "dwg", name & ".dwg"), If(onServer, "server ", "local ") & name)
    End Sub

    ''' <summary>Starts the stand-in server on a free port and points the dialog's setting at it.</summary>
    Public Sub StartServer()
        ' Mono's ServiceHost.Open leaves an ambient transaction on the opening thread (the database calls of
        ' that thread would join it), so the server is opened on a thread of its own.
        Dim opener As New Threading.Thread(Sub() host = HyDrawDataServer.Program.Start(ServerRoot, LibraryName, FreePort()))
        ' Join waits until the server is open, so host is set before its base address is read.
        opener.Start()
        opener.Join()
        ' The first base address the server opened with becomes the dialog's service setting.
        UseAddress(host.BaseAddresses(0).ToString())
    End Sub


    ''' <summary>
    ''' Writes the setting the dialog reads for the server address. Tests also point it at a free
    ''' port where nothing listens, to make the service unreachable.
    ''' </summary>
    Public Shared Sub UseAddress(ByVal address As String)
        Hydraw_UpdateLibrary.My.MySettings.Default.Item("HyDrawDataServiceAddress") = address
    End Sub

    ''' <summary>
    ''' Binding to port 0 lets the system choose an unused loopback port. The listener is stopped
    ''' again, so the port is returned free for the server or for an address with no listener.
    ''' </summary>
    Public Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

    ''' <summary>A number from the local menu database; -1 when the query finds no row.</summary>
    Public Function LocalNumber(ByVal sql As String, ByVal ParamArray args() As Object) As Long
        ' Exec's scalar result is converted with CLng. A query that finds no row yields Nothing,
        ' and this method maps that to -1.
        Dim value As Object = StarterLibrary.Exec(LocalDb, sql, args)
        Return If(value Is Nothing, -1, CLng(value))
    End Function

    Public Function LocalFile(ByVal symbolPath As String, ByVal ext As String, ByVal name As String) As String
        ' Follows the same layout as Symbol. For example, LocalFile("Pumps", "dwg", "P1") gives
        ' <LocalSymbols>/Pumps/Pumpsdwg/P1.dwg.
        Return Path.Combine(LocalSymbols, symbolPath, symbolPath & ext, name & "." & ext)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' host stays Nothing when StartServer was not called. The temporary home is removed last,
        ' after the server that reads from it is closed.
        If host IsNot Nothing Then host.Close()
        Home.Dispose()
    End Sub
End Class

''' <summary>
''' Drives the update dialog as a user does: opened from the main window, its buttons clicked, its
''' background work and message boxes waited for. Modal dialogs are answered from a timer.
''' </summary>
Friend Class DialogDriver
    Implements IDisposable

    ''' <summary>What each modal dialog showed: its caption and, for a message box, its text.</summary>
    Public ReadOnly Seen As New List(Of String)
    ''' <summary>How message boxes are answered.</summary>
    Public MessageAnswer As DialogResult = DialogResult.Yes
    ''' <summary>Answers the other modal dialogs (after looking at or working them); the default closes them.</summary>
    Public Answer As Func(Of Form, DialogResult) = Function(f) DialogResult.Cancel
    ''' <summary>
    ''' Opened from the main window, as a user does, so the dialog is created by the main window's
    ''' own menu handler.
    ''' </summary>
    Public ReadOnly Main As New JalmeRa.HyDrawLibraryManager()
    Public Dialog As UpdateLibrary
    ''' <summary>
    ''' Runs through the message loop, including the loop a modal dialog runs, so it can answer
    ''' message boxes and forms that block the thread that opened them.
    ''' </summary>
    Private WithEvents closer As New Timer With {.Interval = 50}
    Private ReadOnly oldContext As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
    ''' <summary>
    ''' Set when the background work has finished its DoWork handlers. WaitForWork resets it for the
    ''' next run.
    ''' </summary>
    Private ReadOnly workDone As New Threading.ManualResetEventSlim(False)
    Private ReadOnly oldCrossThreadCheck As Boolean = Control.CheckForIllegalCrossThreadCalls

    Public Sub New()
        ' With this context on the test thread, the BackgroundWorker's progress and completion
        ' callbacks are queued to it and run when messages are pumped.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Main.Show()
        ' The timer starts before the menu click, so any modal dialog raised while the update
        ' dialog opens is answered too.
        closer.Start()
        Main.mnuUpdateLibrary.PerformClick()
        ' The update dialog is found among the open forms, and exactly one must be open.
        Dialog = Application.OpenForms.OfType(Of UpdateLibrary)().Single()
        ' The dialog's Load turns the cross-thread check off: on again, a control touched by the background work fails the test.
        Control.CheckForIllegalCrossThreadCalls = True
        ' The worker is read through a non-public instance property named backgrndWorker.
        Dim worker As Object = GetType(UpdateLibrary).GetProperty("backgrndWorker", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Dialog)
        ' Added after the dialog's own DoWork handler, so it runs only once that handler has
        ' returned without an exception.
        AddHandler CType(worker, ComponentModel.BackgroundWorker).DoWork, Sub() workDone.Set()
    End Sub

    Private Sub closer_Tick(sender As Object, e As EventArgs) Handles closer.Tick
        ' The list is copied first, because answering a modal form closes it and changes
        ' Application.OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' Only visible modal forms not yet answered are handled. Checking DialogResult None
            ' keeps a form from being recorded twice on consecutive ticks.
            If f.Modal AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                ' A form with a non-public msgbox_text field is treated as a message box. Its text
                ' is recorded and it gets MessageAnswer. Other forms go to Answer.
                Dim text As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Seen.Add(f.Text & If(text Is Nothing, "", ": " & CStr(text.GetValue(f))))
                f.DialogResult = If(text Is Nothing, Answer(f), MessageAnswer)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Waits for the dialog's background work, then pumps messages until its results are shown (the
    ''' library list is enabled again); the status texts that the work reports wait in the queue until
    ''' then. (Work that ends in an error does not reach the handler that tells; the wait then gives up
    ''' after 10 seconds.)
    ''' </summary>
    Public Sub WaitForWork()
        ' The 10-second wait ends early once DoWork completes.
        workDone.Wait(TimeSpan.FromSeconds(10))
        workDone.Reset()
        ' The loop pumps the queued progress and completion messages until the library combo box
        ' is enabled again, or until 60 seconds have passed.
        Dim until As Date = Date.Now.AddSeconds(60)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop Until Dialog.ComLibrary.Enabled OrElse Date.Now > until
        ' One more pump runs messages posted while the combo box was being re-enabled.
        Application.DoEvents()
        Assert.True(Dialog.ComLibrary.Enabled, "the dialog's work did not end")
    End Sub

    ''' <summary>Clicks a button or menu item, which must be enabled (Mono's PerformClick does not look).</summary>
    Public Sub Click(ByVal item As Object)
        ' CallByName binds late, so the same code clicks a Button or a ToolStripMenuItem.
        Assert.True(CBool(CallByName(item, "Enabled", CallType.Get)), CStr(CallByName(item, "Name", CallType.Get)) & " is disabled")
        CallByName(item, "PerformClick", CallType.Method)
    End Sub

    ''' <summary>Chooses the library and checks for updates.</summary>
    Public Sub Check()
        ' Selecting the library by its text requires the combo box to list it.
        Dialog.ComLibrary.SelectedItem = UpdateScenario.LibraryName
        Click(Dialog.butCheckUpdates)
        WaitForWork()
    End Sub

    ''' <summary>Clicks a tab: 0 Add (new symbols), 1 Replace (changed symbols).</summary>
    Public Sub ClickTab(ByVal index As Integer)
        ' The dialog reacts to the tab control's Click, so the protected OnClick is invoked
        ' through reflection after the index changes.
        Dialog.TabControl1.SelectedIndex = index
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Dialog.TabControl1, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Lists the top-level nodes and one level of their children only. For example, "Pumps(Gear
    ''' Pumps);Valves" describes Pumps with the child Gear Pumps, and Valves with none.
    ''' </summary>
    Public Shared Function NodeNames(ByVal tree As TreeView) As String
        Dim names As New List(Of String)
        For Each n As TreeNode In tree.Nodes
            names.Add(n.Text & If(n.Nodes.Count = 0, "", "(" & String.Join(",", n.Nodes.Cast(Of TreeNode)().Select(Function(c) c.Text)) & ")"))
        Next
        Return String.Join(";", names)
    End Function

    ''' <summary>Selects a folder of a tree, as a click does, and gives the names of the thumbnails shown.</summary>
    Public Function ShowFolder(ByVal tree As TreeView, ByVal node As TreeNode) As String
        ' TVAdd belongs to tab 0 and any other tree to tab 1. The tab is clicked only when it is
        ' not already selected.
        If Dialog.TabControl1.SelectedIndex <> If(tree Is Dialog.TVAdd, 0, 1) Then ClickTab(If(tree Is Dialog.TVAdd, 0, 1))
        tree.SelectedNode = node
        Application.DoEvents()
        Return Thumbnails()
    End Function

    ''' <summary>Selects the named thumbnails only; the last one named gets the focus.</summary>
    Public Sub SelectOnly(ByVal ParamArray names() As String)
        ' Each item's selection is set explicitly, so items not named are deselected. At least one
        ' name is needed, because Last throws on an empty array.
        For Each item As ListViewItem In Dialog.LstViewImages.Items
            item.Selected = names.Contains(item.Name)
            If names.Last() = item.Name Then Dialog.LstViewImages.FocusedItem = item
        Next
        Application.DoEvents()
    End Sub

    Public Shared Function Folder(ByVal tree As TreeView, ByVal name As String) As TreeNode
        ' Looks among top-level nodes only, and the name must match exactly one of them.
        Return tree.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = name)
    End Function

    Public Function Thumbnails() As String
        ' Names are sorted and joined with commas, so "P1,P2" does not depend on display order. An
        ' empty list gives "".
        Return String.Join(",", Dialog.LstViewImages.Items.Cast(Of ListViewItem)().Select(Function(i) i.Name).OrderBy(Function(n) n))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Close may raise the remaining-updates question, which the timer answers with
        ' MessageAnswer. The dialog is disposed only if closing did not already dispose it.
        If Not Dialog.IsDisposed Then Dialog.Close()
        If Not Dialog.IsDisposed Then Dialog.Dispose()
        closer.Stop()
        Main.Close()
        Main.Dispose()
        ' The cross-thread check is a process-wide static, so the value it had before this driver
        ' is restored.
        Control.CheckForIllegalCrossThreadCalls = oldCrossThreadCheck
        ' The test ran on a pool thread: a context left on it would catch the callbacks of later tests.
        Threading.SynchronizationContext.SetSynchronizationContext(oldContext)
    End Sub
End Class

''' <summary>
''' Each test creates its own scenario and driver. The assembly turns off parallel runs because both
''' change the process's HOME and static settings.
''' </summary>
Public Class UpdateLibraryTests

    <Fact>
    Public Sub OpenFromMainWindowListsSharedLibrariesAndLastUpdate()
        Using s As New UpdateScenario()
            ' A 'DWG' row in LastUpdateInfo is what the dialog shows as the last update date.
            StarterLibrary.Exec(s.LocalDb, "INSERT INTO LastUpdateInfo (Name, LastUpdate) VALUES ('DWG', @p0)", UpdateScenario.D2)
            Using d As New DialogDriver()
                ' The user-data library 'My Symbols' is left out of the list, while the starter
                ' libraries and the added one appear.
                Assert.Equal({"Miscellaneous Symbols", "SubSystems", UpdateScenario.LibraryName}, d.Dialog.ComLibrary.Items.Cast(Of String)())
                Assert.Equal(UpdateScenario.LibraryName, d.Dialog.ComLibrary.Text)
                ' CStr formats the date with the current culture, so the expected text follows the
                ' label's own formatting.
                Assert.Equal("My last update: " & CStr(UpdateScenario.D2), d.Dialog.lblLasteUpdated.Text)
                d.Dialog.ComLibrary.SelectedItem = "Miscellaneous Symbols"
                ' Choosing a library with no 'DWG' row changes the label to the first-time text.
                Assert.Equal("Updating for the first time", d.Dialog.lblLasteUpdated.Text)
                Assert.Empty(d.Seen)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OpensOnTheStarterLibraryThatHasNoHydraulicSymbols()
        Using home As New TestHome()
            ' Only the starter library is created, and no Hydraulic Symbols library is registered.
            Dim starter As New StarterLibrary(home)
            Using d As New DialogDriver()
                Assert.Equal({"Miscellaneous Symbols", "SubSystems"}, d.Dialog.ComLibrary.Items.Cast(Of String)())
                Assert.Equal("Updating for the first time", d.Dialog.lblLasteUpdated.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AddSelectedAndAddAllSaveFilesFoldersRowsAndDate()
        Using s As New UpdateScenario(), d As New DialogDriver()
            s.StartServer()
            d.Check()
            ' The Pumps folder also lists P1 from its subfolder Gear Pumps.
            Assert.Equal("P1,P2", d.ShowFolder(d.Dialog.TVAdd, DialogDriver.Folder(d.Dialog.TVAdd, "Pumps")))
            For Each item As ListViewItem In d.Dialog.LstViewImages.Items
                ' Only P1 is selected. P2 stays on the list for the later Add All.
                item.Selected = item.Name = "P1"
            Next
            d.Click(d.Dialog.BtnUpSelectedSymbols)
            d.WaitForWork()
            ' The server's DWG text shows that the file was copied, and its GIF is copied too.
            Assert.Equal("server P1", File.ReadAllText(s.LocalFile("Pumps", "dwg", "P1")))
            Assert.True(File.Exists(s.LocalFile("Pumps", "gif", "P1")))
            Assert.False(File.Exists(s.LocalFile("Pumps", "dwg", "P2")))
            ' The added folders must keep the server's FolderIDs: Pumps at top level, and Gear
            ' Pumps under the new Pumps node.
            Dim pumps As Long = s.LocalNumber("SELECT NodeID FROM MenuData WHERE FolderID = @p0 AND ParentID = 0", UpdateScenario.Pumps)
            Dim gear As Long = s.LocalNumber("SELECT NodeID FROM MenuData WHERE FolderID = @p0 AND ParentID = @p1", UpdateScenario.Gear, pumps)
            Assert.Equal(gear, s.LocalNumber("SELECT NodeID FROM GN_PAGEDATA WHERE DrawingName = 'P1'"))
            Assert.Equal(-1, s.LocalNumber("SELECT NodeID FROM GN_PAGEDATA WHERE DrawingName = 'P2'"))
            ' A successful add records a last update date in the local library.
            Assert.NotEqual(Date.MinValue, New HyDrawDataManger.LibrariesData(s.LocalDb, "").GetLastUpdateDate(False))

            ' Still on the Add tab, so Add All copies only the new symbols that remain.
            d.Click(d.Dialog.BtnWholeLib)
            d.WaitForWork()
            For Each name As String In {"P2", "V4"}
                Assert.Equal("server " & name, File.ReadAllText(s.LocalFile(If(name = "V4", "Valves", "Pumps"), "dwg", name)))
                ' Each one is added once, which shows that P1, added earlier, was not counted or
                ' duplicated.
                Assert.Equal(1, s.LocalNumber("SELECT COUNT(*) FROM GN_PAGEDATA WHERE DrawingName = @p0", name))
            Next
            Assert.Equal(pumps, s.LocalNumber("SELECT NodeID FROM GN_PAGEDATA WHERE DrawingName = 'P2'"))
            ' V2 changed on the server but is not new, so Add All leaves it alone.
            Assert.Equal("local V2", File.ReadAllText(s.LocalFile("Valves", "dwg", "V2")))
            ' Add Selected asked nothing, and Add All asked once.
            Assert.Equal({"HyDraw Update Symbol Library: Are you sure you want to add all the selected symbols"}, d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingWithSomeUpdatesLeftAsksAndNoKeepsTheDialogWorking()
        Using s As New UpdateScenario(), d As New DialogDriver()
            s.StartServer()
            d.Check()
            d.ShowFolder(d.Dialog.TVAdd, DialogDriver.Folder(d.Dialog.TVAdd, "Valves"))
            d.SelectOnly("V4")
            d.Click(d.Dialog.BtnUpSelectedSymbols)
            d.WaitForWork()
            d.MessageAnswer = DialogResult.No
            d.Dialog.Close()
            ' After V4 is added, 4 updates remain: P1 and P2 to add, and V2 and V3 to replace,
            ' with the user-modified V3 included.
            Assert.StartsWith("HyDraw Update Symbol Library: There are 4 updates remaining.", d.Seen.Last())
            ' Answering No cancels the close, and the dialog stays open and usable.
            Assert.False(d.Dialog.IsDisposed)
            Assert.True(d.Dialog.Visible)
            d.Click(d.Dialog.BtnWholeLib)
            d.WaitForWork()
            Assert.Equal("server P2", File.ReadAllText(s.LocalFile("Pumps", "dwg", "P2")))
            ' The answer is set back to Yes, so the close in the driver's Dispose is confirmed.
            d.MessageAnswer = DialogResult.Yes
        End Using
    End Sub

    <Fact>
    Public Sub CheckFindsNewSymbolsForAddAndChangedOnesForReplace()
        Using s As New UpdateScenario(), d As New DialogDriver()
            s.StartServer()
            d.Check()
            Assert.Empty(d.Seen)
            ' The Add tree holds only folders with new symbols, and the Replace tree only folders
            ' with changed ones. Valves appears in both.
            Assert.Equal("Pumps(Gear Pumps);Valves", DialogDriver.NodeNames(d.Dialog.TVAdd))
            Assert.Equal("Valves", DialogDriver.NodeNames(d.Dialog.TVModify))
            Assert.Equal("P1,P2", d.ShowFolder(d.Dialog.TVAdd, DialogDriver.Folder(d.Dialog.TVAdd, "Pumps")))
            Assert.Equal("V4", d.ShowFolder(d.Dialog.TVAdd, DialogDriver.Folder(d.Dialog.TVAdd, "Valves")))
        End Using
    End Sub
    <Fact>
    Public Sub CheckWithNothingToUpdateSaysSo()
        Using s As New UpdateScenario(), d As New DialogDriver()
            ' The copy replaces the server's menu database with an identical one before the server
            ' starts, so no symbol or folder differs.
            File.Copy(s.LocalDb, s.ServerDb, True)
            s.StartServer()
            d.Check()
            Assert.Equal({"HyDraw Update Symbol Library: There is no update available"}, d.Seen)
            Assert.Equal(0, d.Dialog.TVAdd.Nodes.Count + d.Dialog.TVModify.Nodes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ErrorsOfTheCheckAndOfAReplaceAreReportedAndTheDialogStaysUsable()
        Using s As New UpdateScenario(), d As New DialogDriver()
            ' The address is a free port where nothing listens, so the check cannot reach the
            ' service.
            UpdateScenario.UseAddress("http://127.0.0.1:" & UpdateScenario.FreePort() & "/HyDrawDataService")
            d.Check()
            Assert.Single(d.Seen)
            Assert.StartsWith("HyDraw Update Symbol Library: The symbol data service could not be reached.", d.Seen(0))
            ' After the error the check button is enabled again, so the user can retry.
            Assert.True(d.Dialog.butCheckUpdates.Enabled)
            s.StartServer()
            d.Check()
            Assert.Equal("Pumps(Gear Pumps);Valves", DialogDriver.NodeNames(d.Dialog.TVAdd))
            ' The server goes away before a replace through the list's menu.
            Dim address As Object = Hydraw_UpdateLibrary.My.MySettings.Default.Item("HyDrawDataServiceAddress")
            ' The dialog's address is kept so it can be restored later.
            Assert.Equal("V2", d.ShowFolder(d.Dialog.TVModify, d.Dialog.TVModify.Nodes(0)))
            d.SelectOnly("V2")
            UpdateScenario.UseAddress("http://127.0.0.1:" & UpdateScenario.FreePort() & "/HyDrawDataService")
            ' A right-click mouse-up on the thumbnail list opens the context menu that holds the
            ' update command.
            GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d.Dialog.LstViewImages, New Object() {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
            d.Click(d.Dialog.UpdateSymbolsToolStripMenuItem)
            ' The menu is closed by hand, because clicking the item through code may leave it
            ' open.
            d.Dialog.ContextMenuSelect.Close()
            Assert.Equal(2, d.Seen.Count)
            Assert.StartsWith("HyDraw Update Symbol Library: The symbol data service could not be reached.", d.Seen(1))
            ' The failed replace left the local file unchanged.
            Assert.Equal("local V2", File.ReadAllText(s.LocalFile("Valves", "dwg", "V2")))
            ' A local library from before the VESTModified column: the check fails and says so.
            UpdateScenario.UseAddress(CStr(address))
            ' Dropping the column leaves the local database without the VESTModified column that
            ' the check's query reads.
            StarterLibrary.Exec(s.LocalDb, "ALTER TABLE GN_PAGEDATA DROP COLUMN VESTModified")
            d.Check()
            Assert.Equal(3, d.Seen.Count)
            Assert.StartsWith("HyDraw Update Symbol Library: The call to the symbol data service failed.", d.Seen(2))
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceSelectedLeavesUserModifiedSymbolsUntilTheBoxIsCleared()
        Using s As New UpdateScenario(), d As New DialogDriver()
            s.StartServer()
            d.Check()
            Assert.Equal("V2", d.ShowFolder(d.Dialog.TVModify, d.Dialog.TVModify.Nodes(0)))
            ' The exclude box starts checked, which hides V3 because the user modified it after
            ' its last server update.
            Assert.True(d.Dialog.ChkExclude.Checked)
            d.Click(d.Dialog.BtnUpSelectedSymbols)
            d.WaitForWork()
            Assert.Equal("server V2", File.ReadAllText(s.LocalFile("Valves", "dwg", "V2")))
            ' The row takes the server's DateModified and ModifiedBy, while VESTModified is set to
            ' the time of the update. That time is later than D3, which is why the next check does
            ' not list V2 again.
            Assert.Equal(1, s.LocalNumber("SELECT COUNT(*) FROM GN_PAGEDATA WHERE DrawingName = 'V2' AND DateModified = @p0 AND ModifiedBy = 'VEST' AND VESTModified > DateModified", UpdateScenario.D3))
            Assert.Equal("local V3", File.ReadAllText(s.LocalFile("Valves", "dwg", "V3")))

            ' V2 has left the folder, and V3 is still hidden by the box.
            Assert.Equal("", d.ShowFolder(d.Dialog.TVModify, d.Dialog.TVModify.Nodes(0)))
            d.Dialog.ChkExclude.Checked = False
            Assert.Equal("V3", d.Thumbnails())
            d.SelectOnly("V3")
            d.Click(d.Dialog.BtnUpSelectedSymbols)
            d.WaitForWork()
            Assert.Equal("server V3", File.ReadAllText(s.LocalFile("Valves", "dwg", "V3")))
            ' After the replace, the row's ModifiedBy is the server's value and no longer 'User'.
            Assert.Equal("VEST", StarterLibrary.Exec(s.LocalDb, "SELECT ModifiedBy FROM GN_PAGEDATA WHERE DrawingName = 'V3'"))
            ' The three messages are the confirmation for the first replace, the warning on
            ' clearing the box, and the confirmation for the user-modified replace.
            Assert.Equal(3, d.Seen.Count)
            Assert.EndsWith("Are you sure you want to replace all the selected symbols", d.Seen(0))
            Assert.EndsWith("If you replace symbols that you modified then you will permanently lose your modifications", d.Seen(1))
            Assert.Contains("Are you sure you want to replace the symbols?", d.Seen(2))
        End Using
    End Sub

    <Fact>
    Public Sub CheckingTheBoxAgainDropsAFolderLeftWithOnlyUserModifiedSymbols()
        Using s As New UpdateScenario(), d As New DialogDriver()
            ' With V2 gone from the server, V3 is the only changed symbol, and the box hides it.
            StarterLibrary.Exec(s.ServerDb, "DELETE FROM GN_PAGEDATA WHERE DrawingName = 'V2'")
            s.StartServer()
            d.Check()
            Assert.Equal("", d.ShowFolder(d.Dialog.TVModify, d.Dialog.TVModify.Nodes(0)))
            d.Dialog.ChkExclude.Checked = False
            Assert.Equal("V3", d.Thumbnails())
            d.Dialog.ChkExclude.Checked = True
            ' Checking the box again removes the folder, because it has nothing left to show.
            Assert.Equal(0, d.Dialog.TVModify.Nodes.Count)
            Assert.True(d.Dialog.butCheckUpdates.Enabled, "a new check was started")
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceAllReplacesEveryChangedSymbol()
        Using s As New UpdateScenario(), d As New DialogDriver()
            s.StartServer()
            d.Check()
            ' Replace All runs on the Replace tab and covers every changed symbol, including the
            ' user-modified V3.
            d.ClickTab(1)
            d.Click(d.Dialog.BtnWholeLib)
            d.WaitForWork()
            For Each name As String In {"V2", "V3"}
                Assert.Equal("server " & name, File.ReadAllText(s.LocalFile("Valves", "dwg", name)))
                Assert.Equal(1, s.LocalNumber("SELECT COUNT(*) FROM GN_PAGEDATA WHERE DrawingName = @p0 AND DateModified = @p1", name, UpdateScenario.D3))
            Next
            ' V1 has the same date on both sides, so it is not replaced.
            Assert.Equal("local V1", File.ReadAllText(s.LocalFile("Valves", "dwg", "V1")))
            Assert.Equal(0, d.Dialog.TVModify.Nodes.Count)
            ' Replace All finished without any message.
            Assert.Empty(d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceInAFolderMadeWithoutAnIDWritesFilesAndRows()
        Using s As New UpdateScenario(), d As New DialogDriver()
            ' A folder made as the README's commands make one, without FolderID; the server's copy of it holds a newer V6.
            StarterLibrary.Exec(s.LocalDb, "INSERT INTO MenuData (NodeID, NodeName) VALUES (2, 'Plain')")
            ' The server's folder takes whatever FolderID the local row holds, so both sides match
            ' by that value.
            UpdateScenario.Folder(s.ServerDb, 15, "Plain", 0, 3, StarterLibrary.Exec(s.LocalDb, "SELECT FolderID FROM MenuData WHERE NodeID = 2").ToString())
            ' Local V6 dates from D1 and the server's V6 from D3, so V6 is listed for replace.
            s.Symbol(False, "V6", 2, "Plain", UpdateScenario.D1, "VEST", UpdateScenario.D1)
            s.Symbol(True, "V6", 15, "Plain", UpdateScenario.D3, "VEST", UpdateScenario.D3)
            s.StartServer()
            d.Check()
            Assert.Equal("V6", d.ShowFolder(d.Dialog.TVModify, DialogDriver.Folder(d.Dialog.TVModify, "Plain")))
            d.SelectOnly("V6")
            d.Click(d.Dialog.BtnUpSelectedSymbols)
            d.WaitForWork()
            Assert.Equal("server V6", File.ReadAllText(s.LocalFile("Plain", "dwg", "V6")))
            Assert.Equal(1, s.LocalNumber("SELECT COUNT(*) FROM GN_PAGEDATA WHERE DrawingName = 'V6' AND DateModified = @p0", UpdateScenario.D3))
        End Using
    End Sub

    <Fact>
    Public Sub AddedOrReplacedSymbolsAreListedAgainOnlyWhenTheServerChangesThem()
        Using s As New UpdateScenario(), d As New DialogDriver()
            s.StartServer()
            d.Check()
            ' The first Add All runs on the Add tab. After switching to the Replace tab, the
            ' second Add All replaces everything.
            d.Click(d.Dialog.BtnWholeLib)
            d.WaitForWork()
            d.ClickTab(1)
            d.Click(d.Dialog.BtnWholeLib)
            d.WaitForWork()
            d.Check()
            Assert.Equal("HyDraw Update Symbol Library: There is no update available", d.Seen.Last())
            ' A later date on the server makes V2 and V4 changed again. V4 now exists locally, so
            ' it appears under Replace and not Add.
            StarterLibrary.Exec(s.ServerDb, "UPDATE GN_PAGEDATA SET DateModified = @p0, VESTModified = @p0 WHERE DrawingName IN ('V2', 'V4')", Date.Now.AddDays(1))
            d.Check()
            Assert.Equal("V2,V4", d.ShowFolder(d.Dialog.TVModify, d.Dialog.TVModify.Nodes(0)))
        End Using
    End Sub

    <Fact>
    Public Sub UnknownServerComponentTypeIsAssignedOnceAndWrittenIntoTheRows()
        Using s As New UpdateScenario(), d As New DialogDriver()
            ' Manifold is hydraulic; Actuator is pneumatic, and V4 a pneumatic symbol (locally: Air Cylinder, 5).
            StarterLibrary.Exec(Path.Combine(s.ServerRoot, "HyDrawData.mdb"), "INSERT INTO ComponentTypes (ComponentTypeID, ComponentType, ApplicationID) VALUES (7, 'Manifold', 1), (8, 'Actuator', 2)")
            StarterLibrary.Exec(s.Local.GeneralDatabase, "INSERT INTO ComponentTypes (ComponentTypeID, ComponentType, ApplicationID) VALUES (5, 'Air Cylinder', 2)")
            StarterLibrary.Exec(s.ServerDb, "UPDATE GN_PAGEDATA SET ComponentTypeID = 7 WHERE DrawingName IN ('P1', 'P2')")
            StarterLibrary.Exec(s.ServerDb, "UPDATE GN_PAGEDATA SET ComponentTypeID = 8, ApplicationID = 2 WHERE DrawingName = 'V4'")
            Dim offered As New List(Of String)
            ' The assignment form offers its unknown types as labels in PanelTypes. The handler
            ' picks whichever of "Pump" or "Air Cylinder" its first combo box lists.
            ' FindStringExact returns -1 when a text is missing, so Math.Max takes the one that is
            ' present.
            d.Answer = Function(f)
                           Dim choice As ComboBox = CType(f.Controls.Find("Type0", True).Single(), ComboBox)
                           offered.Add(String.Join(",", f.Controls.Find("PanelTypes", True).Single().Controls.OfType(Of Label)().Select(Function(l) l.Text)))
                           choice.SelectedIndex = Math.Max(choice.FindStringExact("Pump"), choice.FindStringExact("Air Cylinder"))
                           Return DialogResult.OK
                       End Function
            s.StartServer()
            d.Check()
            d.Click(d.Dialog.BtnWholeLib)
            d.WaitForWork()
            ' The form is shown once per unknown type. P1 and P2 share Manifold, so it is asked
            ' about once for both.
            Assert.Equal({"Assign Component Types", "Assign Component Types"}, d.Seen)
            Assert.Equal({"Manifold", "Actuator"}, offered)
            ' The chosen local type IDs are written into the added rows.
            Assert.Equal(2, s.LocalNumber("SELECT ComponentTypeID FROM GN_PAGEDATA WHERE DrawingName = 'P1'"))
            Assert.Equal(2, s.LocalNumber("SELECT ComponentTypeID FROM GN_PAGEDATA WHERE DrawingName = 'P2'"))
            Assert.Equal(5, s.LocalNumber("SELECT ComponentTypeID FROM GN_PAGEDATA WHERE DrawingName = 'V4'"))
        End Using
    End Sub

    <Fact>
    Public Sub CancellingTheComponentTypeAssignmentSavesNothing()
        Using s As New UpdateScenario(), d As New DialogDriver()
            StarterLibrary.Exec(Path.Combine(s.ServerRoot, "HyDrawData.mdb"), "INSERT INTO ComponentTypes (ComponentTypeID, ComponentType, ApplicationID) VALUES (7, 'Manifold', 1)")
            StarterLibrary.Exec(s.ServerDb, "UPDATE GN_PAGEDATA SET ComponentTypeID = 7 WHERE DrawingName = 'P1'")
            ' Cancelling the assignment form stops the whole Add All.
            d.Answer = Function(f) DialogResult.Cancel
            s.StartServer()
            d.Check()
            d.Click(d.Dialog.BtnWholeLib)
            d.WaitForWork()
            Assert.Equal({"Assign Component Types"}, d.Seen)
            ' Nothing was saved: no rows, no Pumps folder and no GIF file.
            Assert.Equal(0, s.LocalNumber("SELECT COUNT(*) FROM GN_PAGEDATA WHERE DrawingName IN ('P1', 'P2', 'V4')"))
            Assert.Equal(-1, s.LocalNumber("SELECT NodeID FROM MenuData WHERE FolderID = @p0", UpdateScenario.Pumps))
            Assert.False(File.Exists(s.LocalFile("Pumps", "gif", "P1")))
        End Using
    End Sub

    <Fact>
    Public Sub CompareShowsBothSymbolsAndReplacesAndDetailsShowLocalAndServerData()
        Using s As New UpdateScenario(), d As New DialogDriver()
            s.StartServer()
            d.Check()
            Dim shown As New List(Of String)
            ' Compare forms record the symbol name and whether both pictures loaded, then click
            ' Replace. Other forms are details forms, from which Value0, Value1 and Value3 are
            ' recorded. Each form is then closed with Cancel.
            d.Answer = Function(f)
                           If TypeOf f Is Compare Then
                               Dim c As Compare = CType(f, Compare)
                               shown.Add(c.ListSymbols.Text & " " & (c.PictureLocal.Image IsNot Nothing) & " " & (c.PictureServer.Image IsNot Nothing))
                               c.ButtonReplace.PerformClick()
                               Return DialogResult.Cancel
                           End If
                           Dim panel As Control = f.Controls.Find("PanelDetails", True).Single()
                           shown.Add(String.Join("|", {0, 1, 3}.Select(Function(i) panel.Controls("Value" & i).Text)))
                           Return DialogResult.Cancel
                       End Function
            Assert.Equal("V2", d.ShowFolder(d.Dialog.TVModify, d.Dialog.TVModify.Nodes(0)))
            d.SelectOnly("V2")
            d.Click(d.Dialog.DetailsOfSelectedSymbol)
            d.Click(d.Dialog.CompareButton)
            ' The Replace button inside Compare copied the server's V2.
            Assert.Equal("server V2", File.ReadAllText(s.LocalFile("Valves", "dwg", "V2")))
            ' The replaced V2 has left the thumbnail list of its folder.
            Assert.Equal("", d.Thumbnails())
            Assert.Equal(1, RepCount)
            d.ShowFolder(d.Dialog.TVAdd, DialogDriver.Folder(d.Dialog.TVAdd, "Valves"))
            d.SelectOnly("V4")
            d.Click(d.Dialog.DetailsOfSelectedSymbol)
            ' The details show the DWG file name, the name of component type 1 and the creation
            ' date D0. Details, compare and details were shown in that order.
            Assert.Equal({"V2.dwg|Valve|" & UpdateScenario.D0.ToString(), "V2 True True", "V4.dwg|Valve|" & UpdateScenario.D0.ToString()}, shown)
        End Using
    End Sub

    <Fact>
    Public Sub ChangedMeansDifferentNotUpdatedHereSinceAndUserModifiedOnesWaitForTheBox()
        Using s As New UpdateScenario(), d As New DialogDriver()
            ' Local V5 dates from D1 but was last updated from the server at D3, which is later
            ' than the server's D2. So V5 is listed neither for add nor for replace.
            s.Symbol(False, "V5", 1, "Valves", UpdateScenario.D1, "VEST", UpdateScenario.D3)
            s.Symbol(True, "V5", 10, "Valves", UpdateScenario.D2, "VEST", UpdateScenario.D2)
            s.StartServer()
            d.Check()
            Assert.Equal("V4", d.ShowFolder(d.Dialog.TVAdd, DialogDriver.Folder(d.Dialog.TVAdd, "Valves")))
            Assert.Equal("V2", d.ShowFolder(d.Dialog.TVModify, d.Dialog.TVModify.Nodes(0)))
            d.Dialog.ChkExclude.Checked = False
            ' Clearing the box adds the user-modified V3 next to V2.
            Assert.Equal("V2,V3", d.Thumbnails())
        End Using
    End Sub

    <Fact>
    Public Sub AddAllFetchesDrawingFilesFiftyNamesAtATime()
        Using s As New UpdateScenario(), d As New DialogDriver()
            ' The three new symbols are removed, so Add All adds only the 60 bulk symbols.
            StarterLibrary.Exec(s.ServerDb, "DELETE FROM GN_PAGEDATA WHERE DrawingName IN ('V4', 'P1', 'P2')")
            UpdateScenario.Folder(s.ServerDb, 20, "Bulk", 0, 3, Guid.NewGuid().ToString())
            For i As Integer = 1 To 60
                s.Symbol(True, "B" & i.ToString("000"), 20, "Bulk", UpdateScenario.D3, "VEST", UpdateScenario.D3)
            Next
            s.StartServer()
            d.Check()
            Dim remaining As New List(Of String)
            ' The handler is attached after the check, so it sees only Add All's status texts.
            ' Each text ending in a count that contains "remaining" contributes that count.
            AddHandler d.Dialog.statuslbl.TextChanged, Sub() If d.Dialog.statuslbl.Text.Contains("remaining") Then remaining.Add(d.Dialog.statuslbl.Text.Split(" "c).Last())
            d.Click(d.Dialog.BtnWholeLib)
            d.WaitForWork()
            Assert.Equal(60, s.LocalNumber("SELECT COUNT(*) FROM GN_PAGEDATA WHERE DrawingName LIKE 'B%'"))
            Assert.Equal(60, Directory.GetFiles(Path.Combine(s.LocalSymbols, "Bulk", "Bulkdwg")).Length)
            ' Files are fetched in batches of 50 names, so 60 remain before the first batch and 10
            ' before the second.
            Assert.Equal({"60", "10"}, remaining)
        End Using
    End Sub

    <Fact>
    Public Sub MissingFoldersAreAddedParentFirstUnderTheFolderThatExists()
        Using s As New UpdateScenario(), d As New DialogDriver()
            Dim checkValves As String = Guid.NewGuid().ToString(), pilot As String = Guid.NewGuid().ToString(), directional As String = Guid.NewGuid().ToString()
            ' Directional comes first on the server and is kept fourth here: Check Valves goes in after it.
            UpdateScenario.Folder(s.LocalDb, 2, "Directional", 1, 4, directional)
            UpdateScenario.Folder(s.ServerDb, 15, "Directional", 10, 1, directional)
            UpdateScenario.Folder(s.ServerDb, 13, "Check Valves", 10, 2, checkValves)
            UpdateScenario.Folder(s.ServerDb, 14, "Pilot", 13, 1, pilot)
            ' C1 lives in Pilot, two levels below Valves, while its files go under the Valves
            ' path.
            s.Symbol(True, "C1", 14, "Valves", UpdateScenario.D3, "VEST", UpdateScenario.D3)
            s.StartServer()
            d.Check()
            Assert.Equal("C1,V4", d.ShowFolder(d.Dialog.TVAdd, DialogDriver.Folder(d.Dialog.TVAdd, "Valves")))
            d.SelectOnly("C1")
            d.Click(d.Dialog.BtnUpSelectedSymbols)
            d.WaitForWork()
            Dim checkNode As Long = s.LocalNumber("SELECT NodeID FROM MenuData WHERE FolderID = @p0 AND ParentID = 1", checkValves)
            Dim pilotNode As Long = s.LocalNumber("SELECT NodeID FROM MenuData WHERE FolderID = @p0 AND ParentID = @p1", pilot, checkNode)
            ' Check Valves gets a NodeID after the existing nodes 1 and 2 but lower than Pilot's,
            ' which shows that the parent was created first.
            Assert.InRange(checkNode, 3, pilotNode - 1)
            ' Check Valves follows the server's order after Directional, so it takes the local
            ' Directional's SortOrder 4 plus one.
            Assert.Equal(5, s.LocalNumber("SELECT SortOrder FROM MenuData WHERE NodeID = @p0", checkNode))
            Assert.Equal(pilotNode, s.LocalNumber("SELECT NodeID FROM GN_PAGEDATA WHERE DrawingName = 'C1'"))
            ' The existing Valves folder is reused, not added a second time.
            Assert.Equal(1, s.LocalNumber("SELECT COUNT(*) FROM MenuData WHERE FolderID = @p0", UpdateScenario.Valves))
        End Using
    End Sub
End Class
