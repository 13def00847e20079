' Stand-in for the vendor's symbol data web service (not reachable from here). It answers the update
' dialog's contract from a server-side library root laid out like a local one:
'   <root>\HyDrawData.mdb                              libraries (BasLibrary) and component types
'   <root>\<LibraryName>\MenuData\<DatabaseName>       the library's folders and symbol rows
'   <root>\<SymbolLibraryPath>\Symbols\<Path>\<Path>gif|dwg|vss\<DrawingName>.gif|dwg|vss
' Calls that name a library read that library; the others read the library the server was started for.
Imports System.ServiceModel
Imports Mono.Data.Sqlite
Imports HyDrawDataManger
Imports Hydraw_UpdateLibrary.HyDrawDataService

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults:=True)>
Public Class SymbolDataService
    Implements IHyDrawDataService

    Private ReadOnly root As String
    Private ReadOnly servedLibrary As String

    ''' <param name="root">The server's library root.</param>
    ''' <param name="libraryName">The library the calls without a library name are about.</param>
    Public Sub New(ByVal root As String, ByVal libraryName As String)
        Me.root = root
        servedLibrary = libraryName
    End Sub

#Region "Library files"
    ''' <summary>The library's menu database and Symbols folder, found through its BasLibrary row.</summary>
    Private Sub Locate(ByVal libraryName As String, ByRef menuDatabase As String, ByRef symbolsFolder As String)
        Using gen As New HyDrawGenData(root)
            For Each row As DataRow In gen.GetLibraryDetailsWithSubSystem().Rows
                If String.Equals(row("LibraryName").ToString(), libraryName, StringComparison.OrdinalIgnoreCase) Then
                    menuDatabase = Path.Combine(root, row("LibraryName").ToString(), "MenuData", row("DatabaseName").ToString())
                    symbolsFolder = Path.Combine(root, row("SymbolLibraryPath").ToString(), "Symbols")
                    Return
                End If
            Next
        End Using
        Throw New FaultException("The library " & libraryName & " is not on this server.")
    End Sub

    Private Function MenuDatabase(ByVal libraryName As String) As String
        Dim db As String = Nothing, symbols As String = Nothing
        Locate(libraryName, db, symbols)
        Return db
    End Function

    Private Function Library(ByVal libraryName As String) As LibrariesData
        Return New LibrariesData(MenuDatabase(libraryName), String.Empty)
    End Function

    ''' <summary>Runs a query on a database file; values go in as @p0, @p1, ...</summary>
    Private Shared Function Query(ByVal dbFile As String, ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
        Using cn As New SqliteConnection("Data Source=" & dbFile & ";Pooling=False"), cmd As SqliteCommand = cn.CreateCommand()
            cn.Open()
            cmd.CommandText = sql
            For i As Integer = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            Dim dt As New DataTable("Table")
            Using r As SqliteDataReader = cmd.ExecuteReader()
                For i As Integer = 0 To r.FieldCount - 1
                    dt.Columns.Add(r.GetName(i), r.GetFieldType(i))
                Next
                While r.Read()
                    Dim values(r.FieldCount - 1) As Object
                    r.GetValues(values)
                    dt.Rows.Add(values)
                End While
            End Using
            Return dt
        End Using
    End Function

    ''' <summary>The names of a request: the non-empty slots of the array, or with wholeLibrary the DrawingName column of the table.</summary>
    Private Shared Function Names(ByVal nameArray As Object, ByVal wholeLibrary As Boolean, ByVal symbolTable As DataTable) As List(Of String)
        Dim list As New List(Of String)
        If wholeLibrary AndAlso symbolTable IsNot Nothing Then
            For Each row As DataRow In symbolTable.Rows
                list.Add(row("DrawingName").ToString())
            Next
        ElseIf TypeOf nameArray Is Object() Then
            For Each name As Object In CType(nameArray, Object())
                If name IsNot Nothing Then list.Add(name.ToString())
            Next
        ElseIf nameArray IsNot Nothing Then
            list.Add(nameArray.ToString())
        End If
        Return list
    End Function

    ''' <summary>The symbol rows (GN_PAGEDATA) of the named symbols.</summary>
    Private Function PageRows(ByVal libraryName As String, ByVal drawingNames As List(Of String)) As DataTable
        Dim slots As String = String.Join(", ", drawingNames.Select(Function(name, i) "@p" & i))
        Dim rows As DataTable = Query(MenuDatabase(libraryName), "SELECT * FROM GN_PAGEDATA WHERE DrawingName IN (" & If(slots = "", "NULL", slots) & ") ORDER BY DrawingName", drawingNames.Cast(Of Object)().ToArray())
        rows.TableName = "PageData"
        Return rows
    End Function

    ''' <summary>The names of the symbols modified after a date.</summary>
    Private Function ModifiedSince(ByVal libraryName As String, ByVal since As Date) As List(Of String)
        Return (From row As DataRow In Query(MenuDatabase(libraryName), "SELECT DrawingName FROM GN_PAGEDATA WHERE DateModified > @p0 ORDER BY DrawingName", since).Rows Select name = row(0).ToString()).ToList()
    End Function

    Private Function LastModified(ByVal libraryName As String) As Date
        Dim dt As DataTable = Query(MenuDatabase(libraryName), "SELECT MAX(DateModified) FROM GN_PAGEDATA")
        Return If(dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)), Date.MinValue, CDate(dt.Rows(0)(0)))
    End Function

    ''' <summary>A symbol's file: &lt;Symbols&gt;\&lt;Path&gt;\&lt;Path&gt;&lt;ext&gt;\&lt;name&gt;.&lt;ext&gt;; Nothing when there is none.</summary>
    Private Function SymbolFile(ByVal libraryName As String, ByVal symbolPath As String, ByVal drawingName As String, ByVal ext As String) As Byte()
        Dim db As String = Nothing, symbols As String = Nothing
        Locate(libraryName, db, symbols)
        Dim f As String = Path.Combine(symbols, symbolPath, symbolPath & ext, drawingName & "." & ext)
        Return If(File.Exists(f), File.ReadAllBytes(f), Nothing)
    End Function

    Private Function Images(ByVal libraryName As String, ByVal drawingNames As List(Of String), ByVal isNew As Boolean) As List(Of ImageData)
        Dim list As New List(Of ImageData)
        For Each row As DataRow In PageRows(libraryName, drawingNames).Rows
            list.Add(New ImageData With {.DrawingName = row("DrawingName").ToString(), .NodeID = CInt(row("NodeID")), .Path = row("Path").ToString(),
                                         .Image = SymbolFile(libraryName, row("Path").ToString(), row("DrawingName").ToString(), "gif"), .IsNewSymbols = isNew})
        Next
        Return list
    End Function

    Private Function DrawingFiles(ByVal libraryName As String, ByVal drawingNames As List(Of String), ByVal isVisioFile As Boolean) As VisioFilesData()
        Dim list As New List(Of VisioFilesData)
        For Each row As DataRow In PageRows(libraryName, drawingNames).Rows
            list.Add(New VisioFilesData With {.Drawingname = row("DrawingName").ToString(), .Path = row("Path").ToString(),
                                              .VisioFile = SymbolFile(libraryName, row("Path").ToString(), row("DrawingName").ToString(), If(isVisioFile, "vss", "dwg"))})
        Next
        Return list.ToArray()
    End Function
#End Region

#Region "Symbols to update"
    Public Function GetNumberOfUpdates_new() As DataTable Implements IHyDrawDataService.GetNumberOfUpdates_new
        Using menuData As LibrariesData = Library(servedLibrary)
            Dim dt As DataTable = menuData.GetNumberOfUpdates()
            dt.TableName = "Updates"
            Return dt
        End Using
    End Function

    Public Function FetchMenuDataTable(ByVal HyDrawSerialNo As String, ByVal LibraryName As String, ByVal DiskID As String) As DataTable Implements IHyDrawDataService.FetchMenuDataTable
        Dim dt As DataTable = Query(MenuDatabase(LibraryName), "SELECT NodeID, NodeName, ParentID, IsStackable, SortOrder, FolderID FROM MenuData ORDER BY SortOrder, NodeID")
        dt.TableName = "MenuData"
        Return dt
    End Function

    Public Function FetchImages_new(ByVal LibraryName As String, ByVal NewDataTable As DataTable, ByVal ModifyDatatatble As DataTable) As ImageData() Implements IHyDrawDataService.FetchImages_new
        Dim list As List(Of ImageData) = Images(LibraryName, Names(Nothing, True, NewDataTable), True)
        list.AddRange(Images(LibraryName, Names(Nothing, True, ModifyDatatatble), False))
        Return list.ToArray()
    End Function

    Public Function FetchUpdatedVisioFiles_new(ByVal Libraryname As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal ModifiedSymbolDT As DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchUpdatedVisioFiles_new
        Return DrawingFiles(Libraryname, Names(CollArray, IsWholeLibUpdated, ModifiedSymbolDT), IsVisioFile)
    End Function

    Public Function FetchNewVisioFiles_new(ByVal libraryName As String, ByVal CollDrNamesArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal NewsymbolDT As DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchNewVisioFiles_new
        Return DrawingFiles(libraryName, Names(CollDrNamesArray, IsWholeLibUpdated, NewsymbolDT), IsVisioFile)
    End Function

    Public Function FetchDatabaseForModifiedSymbolsAndServerDate_new(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal ModifiedSymbolDT As DataTable) As DataTable Implements IHyDrawDataService.FetchDatabaseForModifiedSymbolsAndServerDate_new
        Return PageRows(librarayName, Names(CollArray, IsWholeLibUpdated, ModifiedSymbolDT))
    End Function

    Public Function FetchDatabaseForNewSymbolsAndServerDate_new(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal NewsymbolDT As DataTable) As DataTable Implements IHyDrawDataService.FetchDatabaseForNewSymbolsAndServerDate_new
        Return PageRows(librarayName, Names(CollArray, IsWholeLibUpdated, NewsymbolDT))
    End Function
#End Region

#Region "Symbols modified after a date"
    Public Function TotalUpdatedSymbols(ByVal LibraryName As String, ByVal UpdatedServerDateStored As Date, ByRef LastModifiedDateOnServer As Date) As Integer Implements IHyDrawDataService.TotalUpdatedSymbols
        LastModifiedDateOnServer = LastModified(LibraryName)
        Return ModifiedSince(LibraryName, UpdatedServerDateStored).Count
    End Function

    Public Function FetchImages(ByVal LibraryName As String, ByVal UpdatedServerDate As Date) As ImageData() Implements IHyDrawDataService.FetchImages
        Return Images(LibraryName, ModifiedSince(LibraryName, UpdatedServerDate), False).ToArray()
    End Function

    Public Function FetchUpdatedVisioFiles(ByVal Libraryname As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal UpdatedServerDate As Date, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchUpdatedVisioFiles
        Return DrawingFiles(Libraryname, If(IsWholeLibUpdated, ModifiedSince(Libraryname, UpdatedServerDate), Names(CollArray, False, Nothing)), IsVisioFile)
    End Function

    Public Function FetchNewVisioFiles(ByVal libraryName As String, ByVal CollDrNamesArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal UpdatedServerDate As Date, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchNewVisioFiles
        Return FetchUpdatedVisioFiles(libraryName, CollDrNamesArray, IsWholeLibUpdated, UpdatedServerDate, IsVisioFile)
    End Function

    Public Function FetchDatabaseForModifiedSymbolsAndServerDate(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object, ByVal IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, ByVal DiskID As String) As DataTable Implements IHyDrawDataService.FetchDatabaseForModifiedSymbolsAndServerDate
        Dim rows As DataTable = PageRows(librarayName, If(IsWholeLibUpdated, ModifiedSince(librarayName, UpdatedServerDate), Names(CollArray, False, Nothing)))
        UpdatedServerDate = LastModified(librarayName)
        Return rows
    End Function

    Public Function FetchDatabaseForNewSymbolsAndServerDate(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, ByVal DiskID As String) As DataTable Implements IHyDrawDataService.FetchDatabaseForNewSymbolsAndServerDate
        Return FetchDatabaseForModifiedSymbolsAndServerDate(HyDrawSerialNo, librarayName, CollArray, IsWholeLibUpdated, UpdatedServerDate, DiskID)
    End Function
#End Region

#Region "One symbol of the served library"
    Public Function GetComponentTypeID(ByVal Dname As String) As String Implements IHyDrawDataService.GetComponentTypeID
        Using menuData As LibrariesData = Library(servedLibrary)
            Return menuData.GetComponentTypeID(Dname)
        End Using
    End Function

    Public Function GetPath(ByVal drawingName As String) As String Implements IHyDrawDataService.GetPath
        Using menuData As LibrariesData = Library(servedLibrary)
            Return menuData.GetPath(drawingName)
        End Using
    End Function

    Public Function GetDateCreatedOfSelectedItem(ByVal Dname As String) As Date Implements IHyDrawDataService.GetDateCreatedOfSelectedItem
        Using menuData As LibrariesData = Library(servedLibrary)
            Return menuData.GetDateCreatedOfSelectedItem(Dname)
        End Using
    End Function

    Public Function GetDateModifiedOfSelectedItem(ByVal Dname As String) As Date Implements IHyDrawDataService.GetDateModifiedOfSelectedItem
        Using menuData As LibrariesData = Library(servedLibrary)
            Return menuData.GetDateModifiedOfSelectedItem(Dname)
        End Using
    End Function

    Public Function GetVESTModifiedOfSelectedItem(ByVal Dname As String) As Date Implements IHyDrawDataService.GetVESTModifiedOfSelectedItem
        Using menuData As LibrariesData = Library(servedLibrary)
            Return menuData.GetVESTModifiedOfSelectedItem(Dname)
        End Using
    End Function
#End Region

#Region "Component types"
    Public Function GetComponentTypesWithSymbol(ByVal applicationID As Integer) As DataTable Implements IHyDrawDataService.GetComponentTypesWithSymbol
        Using data As New HyDrawGenData(root)
            Dim dt As DataTable = data.GetComponentTypes(applicationID, False, 0)
            dt.TableName = "ComponentTypes"
            Return dt
        End Using
    End Function

    Public Function GetCompTypeFromCompTypeID(ByVal compID As Integer) As String Implements IHyDrawDataService.GetCompTypeFromCompTypeID
        Using data As New ComponentData(root)
            Return data.GetCompTypeFromCompTypeID(compID)
        End Using
    End Function
#End Region
End Class
