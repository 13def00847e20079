Imports Mono.Data.Sqlite
Imports HyDrawLibraryManager_Utility

''' <summary>
''' Lays out a starter library from the shipped schema, as the README's commands do, under a test's
''' temporary HOME and saves its three folders through CUtility: Data\HyDrawData.mdb,
''' Symbols\Miscellaneous Symbols (a library with its MenuData database and Symbols folder) and
''' SubSystems\MenuData\SubsystemData.mdb.
''' </summary>
Public Class StarterLibrary
    Public ReadOnly DataPath, SymbolLibraryPath, SubSystemDataPath As String

    Public Sub New(ByVal home As TestHome)
        DataPath = Path.Combine(home.Folder, "Data")
        SymbolLibraryPath = Path.Combine(home.Folder, "Symbols")
        SubSystemDataPath = Path.Combine(home.Folder, "SubSystems")
        Run(GeneralDatabase, "General.sql")
        Run(LibraryDatabase("Miscellaneous Symbols"), "Library.sql")
        Directory.CreateDirectory(Path.Combine(SymbolLibraryPath, "Miscellaneous Symbols", "Symbols"))
        Run(Path.Combine(SubSystemDataPath, "MenuData", "SubsystemData.mdb"), "Library.sql")
        Dim u As New CUtility()
        u.DataPath = DataPath
        u.SymbolLibraryPath = SymbolLibraryPath
        u.SubSystemDataPath = SubSystemDataPath
    End Sub

    Public ReadOnly Property GeneralDatabase As String
        Get
            Return Path.Combine(DataPath, "HyDrawData.mdb")
        End Get
    End Property

    Public Function LibraryDatabase(ByVal libraryName As String) As String
        Return Path.Combine(SymbolLibraryPath, libraryName, "MenuData", libraryName & ".mdb")
    End Function

    ''' <summary>Runs a shipped schema script (Schema\*.sql) on a new database file.</summary>
    Public Shared Sub Run(ByVal dbFile As String, ByVal schemaName As String)
        Directory.CreateDirectory(Path.GetDirectoryName(dbFile))
        Exec(dbFile, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Schema", schemaName)))
    End Sub

    ''' <summary>Runs SQL on a database file; values go in as @p0, @p1, ...</summary>
    Public Shared Function Exec(ByVal dbFile As String, ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Using cn As New SqliteConnection("Data Source=" & dbFile & ";Pooling=False")
            cn.Open()
            Using cmd As SqliteCommand = cn.CreateCommand()
                cmd.CommandText = sql
                For i As Integer = 0 To args.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, args(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Class
