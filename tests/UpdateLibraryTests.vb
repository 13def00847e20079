Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.ServiceModel
Imports Xunit
Imports Hydraw_UpdateLibrary

''' <summary>
''' A local "Hydraulic Symbols" library beside the starter library, and a server library root whose
''' copy of it has changed: V1 is the same on both, V2 and V3 are newer on the server (V3 was also
''' modified by the user here), V4 is new in Valves and P1, P2 are new in the new folders
''' Pumps > Gear Pumps. The stand-in server runs in-process on 127.0.0.1 at a free port.
''' </summary>
Friend Class UpdateScenario
    Implements IDisposable

    Public Const LibraryName As String = "Hydraulic Symbols"
    Public Shared ReadOnly Valves As String = Guid.NewGuid().ToString(), Pumps As String = Guid.NewGuid().ToString(), Gear As String = Guid.NewGuid().ToString()
    Public Shared ReadOnly D0 As New Date(2020, 1, 1), D1 As New Date(2020, 2, 1), D2 As New Date(2020, 3, 1), D3 As New Date(2021, 4, 1)
    Public ReadOnly Home As New TestHome()
    Public ReadOnly Local As StarterLibrary
    Public ReadOnly ServerRoot, LocalDb, ServerDb, LocalSymbols, ServerSymbols As String
    Private host As ServiceHost

    Public Sub New()
        Local = New StarterLibrary(Home)
        ServerRoot = Path.Combine(Home.Folder, "Server")
        LocalDb = Local.LibraryDatabase(LibraryName)
        ServerDb = Path.Combine(ServerRoot, LibraryName, "MenuData", LibraryName & ".mdb")
        LocalSymbols = Path.Combine(Local.SymbolLibraryPath, LibraryName, "Symbols")
        ServerSymbols = Path.Combine(ServerRoot, LibraryName, "Symbols")
        StarterLibrary.Run(Path.Combine(ServerRoot, "HyDrawData.mdb"), "General.sql")
        For Each general As String In New String() {Local.GeneralDatabase, Path.Combine(ServerRoot, "HyDrawData.mdb")}
            StarterLibrary.Exec(general, "INSERT INTO BasLibrary (LibraryName, DatabaseName, SymbolLibraryPath) VALUES (@p0, @p1, @p0)", LibraryName, LibraryName & ".mdb")
        Next
        StarterLibrary.Exec(Local.GeneralDatabase, "INSERT INTO BasLibrary (LibraryName, DatabaseName, SymbolLibraryPath, IsUserData) VALUES ('My Symbols', 'My Symbols.mdb', 'My Symbols', 1)")
        StarterLibrary.Run(LocalDb, "Library.sql")
        StarterLibrary.Run(ServerDb, "Library.sql")
        Folder(LocalDb, 1, "Valves", 0, 1, Valves)
        Folder(ServerDb, 10, "Valves", 0, 1, Valves)
        Folder(ServerDb, 11, "Pumps", 0, 2, Pumps)
        Folder(ServerDb, 12, "Gear Pumps", 11, 1, Gear)
        Symbol(False, "V1", 1, "Valves", D1, "VEST", D1)
        Symbol(False, "V2", 1, "Valves", D1, "VEST", D1)
        Symbol(False, "V3", 1, "Valves", D2, "User", D1)
        Symbol(True, "V1", 10, "Valves", D1, "VEST", D1)
        Symbol(True, "V2", 10, "Valves", D3, "VEST", D3)
        Symbol(True, "V3", 10, "Valves", D3, "VEST", D3)
        Symbol(True, "V4", 10, "Valves", D3, "VEST", D3)
        Symbol(True, "P1", 12, "Pumps", D3, "VEST", D3)
        Symbol(True, "P2", 11, "Pumps", D3, "VEST", D3)
    End Sub

    Public Shared Sub Folder(ByVal db As String, ByVal nodeID As Integer, ByVal name As String, ByVal parentID As Integer, ByVal sortOrder As Integer, ByVal folderID As String)
        StarterLibrary.Exec(db, "INSERT INTO MenuData (NodeID, NodeName, ParentID, IsStackable, SortOrder, FolderID) VALUES (@p0, @p1, @p2, 0, @p3, @p4)", nodeID, name, parentID, sortOrder, folderID)
    End Sub

    ''' <summary>A symbol row with its GIF and DWG files; the DWG holds "server name" or "local name".</summary>
    Public Sub Symbol(ByVal onServer As Boolean, ByVal name As String, ByVal nodeID As Integer, ByVal symbolPath As String, ByVal modified As Date, ByVal modifiedBy As String, ByVal vestModified As Date, Optional ByVal componentTypeID As Integer = 1)
        StarterLibrary.Exec(If(onServer, ServerDb, LocalDb), "INSERT INTO GN_PAGEDATA (DrawingName, NodeID, Path, ApplicationID, ComponentTypeID, IsStackable, DateCreated, DateModified, DisplayOrder, ModifiedBy, VESTModified) VALUES (@p0, @p1, @p2, 1, @p3, 0, @p4, @p5, 1, @p6, @p7)",
                            name, nodeID, symbolPath, componentTypeID, D0, modified, modifiedBy, vestModified)
        Dim folder As String = Path.Combine(If(onServer, ServerSymbols, LocalSymbols), symbolPath)
        Directory.CreateDirectory(Path.Combine(folder, symbolPath & "gif"))
        Directory.CreateDirectory(Path.Combine(folder, symbolPath & "dwg"))
        Using bmp As New Bitmap(20, 10)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(If(onServer, Color.Blue, Color.Green))
            End Using
            bmp.Save(Path.Combine(folder, symbolPath & "gif", name & ".gif"), ImageFormat.Gif)
        End Using
        File.WriteAllText(Path.Combine(folder, symbolPath & "dwg", name & ".dwg"), If(onServer, "server ", "local ") & name)
    End Sub

    ''' <summary>Starts the stand-in server on a free port and points the dialog's setting at it.</summary>
    Public Sub StartServer()
        host = HyDrawDataServer.Program.Start(ServerRoot, LibraryName, FreePort())
        UseAddress(host.BaseAddresses(0).ToString())
    End Sub

    Public Shared Sub UseAddress(ByVal address As String)
        Hydraw_UpdateLibrary.My.MySettings.Default.Item("HyDrawDataServiceAddress") = address
    End Sub

    Public Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

    Public Function LocalValue(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Return StarterLibrary.Exec(LocalDb, sql, args)
    End Function

    Public Function LocalFile(ByVal symbolPath As String, ByVal ext As String, ByVal name As String) As String
        Return Path.Combine(LocalSymbols, symbolPath, symbolPath & ext, name & "." & ext)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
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
    ''' <summary>Decides how a modal dialog is closed; the default answers Yes / OK.</summary>
    Public Answer As Func(Of Form, DialogResult) = Function(f) If(IsMessageBox(f), DialogResult.Yes, DialogResult.OK)
    Public ReadOnly Main As New JalmeRa.HyDrawLibraryManager()
    Public Dialog As UpdateLibrary
    Private WithEvents closer As New Timer With {.Interval = 50}

    Public Sub New()
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Main.Show()
        closer.Start()
        Main.mnuUpdateLibrary.PerformClick()
        Dialog = Application.OpenForms.OfType(Of UpdateLibrary)().Single()
    End Sub

    Public Shared Function IsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType().Name = "MessageBoxForm"
    End Function

    Private Sub closer_Tick(sender As Object, e As EventArgs) Handles closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                Dim text As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Seen.Add(f.Text & If(text Is Nothing, "", ": " & CStr(text.GetValue(f))))
                f.DialogResult = Answer(f)
            End If
        Next
    End Sub

    ''' <summary>Pumps messages until the dialog's work is over (the library list is enabled again).</summary>
    Public Sub WaitForWork()
        Dim until As Date = Date.Now.AddSeconds(60)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop Until Dialog.ComLibrary.Enabled OrElse Date.Now > until
        Application.DoEvents()
        Assert.True(Dialog.ComLibrary.Enabled, "the dialog's work did not end")
    End Sub

    ''' <summary>Chooses the library and checks for updates.</summary>
    Public Sub Check()
        Dialog.ComLibrary.SelectedItem = UpdateScenario.LibraryName
        Dialog.butCheckUpdates.PerformClick()
        WaitForWork()
    End Sub

    Public Shared Function NodeNames(ByVal tree As TreeView) As String
        Dim names As New List(Of String)
        For Each n As TreeNode In tree.Nodes
            names.Add(n.Text & If(n.Nodes.Count = 0, "", "(" & String.Join(",", n.Nodes.Cast(Of TreeNode)().Select(Function(c) c.Text)) & ")"))
        Next
        Return String.Join(";", names)
    End Function

    ''' <summary>Selects a folder of a tree, as a click does, and gives the names of the thumbnails shown.</summary>
    Public Function ShowFolder(ByVal tree As TreeView, ByVal node As TreeNode) As String
        Dialog.TabControl1.SelectedIndex = If(tree Is Dialog.TVAdd, 0, 1)
        tree.SelectedNode = node
        Application.DoEvents()
        Return String.Join(",", Dialog.LstViewImages.Items.Cast(Of ListViewItem)().Select(Function(i) i.Name).OrderBy(Function(n) n))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Stop()
        If Not Dialog.IsDisposed Then Dialog.Close()
        Main.Close()
        Main.Dispose()
    End Sub
End Class

Public Class UpdateLibraryTests

    <Fact>
    Public Sub CheckFindsNewSymbolsForAddAndChangedOnesForReplace()
        Using s As New UpdateScenario(), d As New DialogDriver()
            s.StartServer()
            d.Check()
            Assert.Empty(d.Seen)
            Assert.Equal("Pumps(Gear Pumps);Valves", DialogDriver.NodeNames(d.Dialog.TVAdd))
            Assert.Equal("Valves", DialogDriver.NodeNames(d.Dialog.TVModify))
            Assert.Equal("P1,P2", d.ShowFolder(d.Dialog.TVAdd, d.Dialog.TVAdd.Nodes(0)))
            Assert.Equal("V4", d.ShowFolder(d.Dialog.TVAdd, d.Dialog.TVAdd.Nodes(1)))
        End Using
    End Sub
End Class
