Option Explicit On

Imports System.Collections
Imports System.Data


''' <summary>
''' Keeps one entry per library row, spread over parallel ArrayLists, so position i in every list
''' describes the same row; the lists are filled once by the constructor and only read afterwards.
''' </summary>
Public Class CLibraryList

    ''' <summary>
    ''' Library IDs are stored as strings here, while the parent IDs in mvarBaseLibraryID are stored
    ''' as integers.
    ''' </summary>
    Private mvarLibraryId As New ArrayList
    Private mvarLibraryName As New ArrayList
    Private mvarDatabaseName As New ArrayList
    Private mvarDatabasePath As New ArrayList
    Private mvarSymbolLibraryPath As New ArrayList
    Private mvarSymbolLibraryLocation As New ArrayList
    Private mvarIsUserData As New ArrayList
    Private mvarIsSubSystem As New ArrayList
    Private mvarIsDefaultData As New ArrayList
    Private mvarDataLibrary As New ArrayList
    ''' <summary>
    ''' Set from the table's row count before the loop, so it matches the list lengths because every
    ''' row adds one item to each list.
    ''' </summary>
    Private mvarCount As Integer = 0
    Private mvarBaseLibraryID As New ArrayList


    ''' <summary>
    ''' The database is queried while the object is being constructed, so each new instance reflects
    ''' the libraries installed at that moment.
    ''' </summary>
    Public Sub New()
        AddMenuData()

    End Sub

    Private Sub AddMenuData()

        Dim DT As New DataTable
        Dim LibID As Integer = 0
        Dim LibraryName As String
        Dim IsDefaultData, IsSubSystem, IsUserData As Boolean
        Dim i As Integer
        Dim SysSymbolLibraryPath As String = String.Empty
        Dim DatabaseName, DatabasePath, LibraryID, SymbolLibraryPath, DataLibrary As String

        Dim oUtility As New HyDrawLibraryManager_Utility.CUtility
        ' Root folder for libraries that are not sub-systems; their symbol and menu-data paths are
        ' built under it.
        Dim SystemSymbolLibraryPath As String = oUtility.UnqualifyPath(oUtility.SymbolLibraryPath)

        Dim oHyDrawGenData As New HyDrawDataManger.HyDrawGenData("")

        ' The table is fetched in a single call and the data object is disposed straight away; the
        ' loop reads only from the returned table.
        DT = oHyDrawGenData.GetLibraryDetailsWithSubSystem()
        oHyDrawGenData.Dispose()
        oHyDrawGenData = Nothing

        ' With no table, the lists stay empty and GetCount stays 0.
        If DT Is Nothing Then Exit Sub

        mvarCount = DT.Rows.Count

        For i = 0 To DT.Rows.Count - 1

            ' Reset for each row so a failed read can never carry over the previous row's parent
            ' ID.
            LibID = 0

            ' Each column is read in its own Try, so a missing, DBNull or unconvertible value only
            ' falls back to 0, an empty string or False, and the row is still added.
            Try
                LibID = DT.Rows(i).Item("ParentLibraryID")
            Catch ex As Exception
                LibID = 0
            End Try

            Try
                LibraryID = DT.Rows(i).Item("ID")
            Catch ex As Exception
                LibraryID = ""
            End Try

            Try
                LibraryName = DT.Rows(i).Item("LibraryName")
            Catch ex As Exception
                LibraryName = ""
            End Try

            Try
                DatabaseName = DT.Rows(i).Item("DatabaseName")
            Catch ex As Exception
                DatabaseName = ""
            End Try

            Try
                IsUserData = DT.Rows(i).Item("IsUserData")
            Catch ex As Exception
                IsUserData = False
            End Try

            Try
                IsDefaultData = DT.Rows(i).Item("IsDefaultData")
            Catch ex As Exception
                IsDefaultData = False
            End Try

            Try
                IsSubSystem = DT.Rows(i).Item("IsSubSystem")
            Catch ex As Exception
                IsSubSystem = False
            End Try

            Try
                DataLibrary = DT.Rows(i).Item("DataLibrary")
            Catch ex As Exception
                DataLibrary = ""
            End Try

            ' Sub-system libraries take their folders from SubSystemDataPath and ignore the system
            ' library root.
            If IsSubSystem Then

                ' The row's SymbolLibraryPath is still kept as the location, but the Symbols
                ' folder is always SubSystemDataPath\Symbols; if the read fails, both are empty.
                Try
                    SysSymbolLibraryPath = DT.Rows(i).Item("SymbolLibraryPath")
                    SymbolLibraryPath = oUtility.SubSystemDataPath & "\Symbols"
                Catch ex As Exception
                    SysSymbolLibraryPath = ""
                    SymbolLibraryPath = ""
                End Try

                ' For example, with SubSystemDataPath "D:\Sub" and DatabaseName "M.mdb", the path
                ' becomes "D:\Sub\MenuData\M.mdb".
                DatabasePath = oUtility.SubSystemDataPath & "\MenuData\" & DatabaseName
            Else
                Try
                    SysSymbolLibraryPath = DT.Rows(i).Item("SymbolLibraryPath")
                    ' For example, with root "C:\Lib" and column value "Std", this gives
                    ' "C:\Lib\Std\Symbols".
                    SymbolLibraryPath = SystemSymbolLibraryPath & "\" & SysSymbolLibraryPath & "\Symbols"
                Catch ex As Exception
                    SysSymbolLibraryPath = ""
                    SymbolLibraryPath = ""
                End Try

                ' The menu-data folder is built from LibraryName, not from the SymbolLibraryPath
                ' column: LibraryName "Elec" with DatabaseName "M.mdb" gives
                ' "C:\Lib\Elec\MenuData\M.mdb".
                DatabasePath = SystemSymbolLibraryPath & "\" & LibraryName & "\MenuData\" & DatabaseName


            End If

            ' The lists start empty and i counts up from 0, so each Insert adds at the end and
            ' keeps all lists aligned.
            mvarLibraryId.Insert(i, LibraryID)
            mvarLibraryName.Insert(i, LibraryName)
            mvarDatabaseName.Insert(i, DatabaseName)
            mvarDatabasePath.Insert(i, DatabasePath)
            mvarSymbolLibraryPath.Insert(i, SymbolLibraryPath)
            mvarIsUserData.Insert(i, IsUserData)
            mvarIsDefaultData.Insert(i, IsDefaultData)
            mvarIsSubSystem.Insert(i, IsSubSystem)
            mvarDataLibrary.Insert(i, DataLibrary)
            mvarBaseLibraryID.Insert(i, LibID)
            mvarSymbolLibraryLocation.Insert(i, SysSymbolLibraryPath)

        Next

    End Sub

    ''' <summary>
    ''' As the default property, list(i) returns the ID string at position i; an index outside 0 to
    ''' GetCount - 1 throws from the ArrayList.
    ''' </summary>
    Default Public ReadOnly Property GetLibraryID(ByVal index As Integer) As String
        Get
            Return mvarLibraryId(index)
        End Get
    End Property

    Public ReadOnly Property GetLibraryName(ByVal index As Integer) As String
        Get
            Return mvarLibraryName(index)
        End Get
    End Property


    Public ReadOnly Property GetDatabaseName(ByVal index As Integer) As String
        Get
            Return mvarDatabaseName(index)

        End Get
    End Property

    Public ReadOnly Property GetDatabasePath(ByVal index As Integer) As String
        Get
            Return mvarDatabasePath(index)
        End Get
    End Property

    Public ReadOnly Property GetSymbolLibraryPath(ByVal index As Integer) As String
        Get
            Return mvarSymbolLibraryPath(index)
        End Get
    End Property

    Public ReadOnly Property BasLibraryID(ByVal index As Integer) As Integer
        Get
            Return mvarBaseLibraryID(index)
        End Get
    End Property

    ''' <summary>
    ''' The name match ignores case and returns the first matching row; when no name matches, the
    ''' loop ends without a Return and the property yields 0.
    ''' </summary>
    Public ReadOnly Property BasLibraryIDByInternalName(ByVal Name As String) As Integer
        Get
            For i As Integer = 0 To mvarLibraryName.Count - 1
                If mvarLibraryName(i).ToString.ToUpper = Name.ToUpper Then
                    Return mvarBaseLibraryID(i)
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property IsUserData(ByVal index As Integer) As Boolean
        Get
            Return mvarIsUserData(index)
        End Get
    End Property

    ''' <summary>
    ''' Same case-insensitive first-match search as above; when no name matches, the property yields
    ''' False.
    ''' </summary>
    Public ReadOnly Property IsUserDataByInternalName(ByVal Name As String) As Boolean
        Get
            For i As Integer = 0 To mvarLibraryName.Count - 1
                If mvarLibraryName(i).ToString.ToUpper = Name.ToUpper Then
                    Return mvarIsUserData(i)
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property IsSubSystem(ByVal index As Integer) As Boolean
        Get
            Return mvarIsSubSystem(index)
        End Get
    End Property

    Public ReadOnly Property IsDefaultData(ByVal index As Integer) As Boolean
        Get
            Return mvarIsDefaultData(index)
        End Get

    End Property
    Public ReadOnly Property GetLibrary(ByVal index As Integer) As String
        Get
            Return mvarDataLibrary(index)
        End Get
    End Property

    Public ReadOnly Property GetCount() As Integer
        Get
            Return mvarCount
        End Get
    End Property

    ''' <summary>
    ''' The stored string IDs are compared with the integer argument; the first matching row's name
    ''' is returned, or an empty string when none matches.
    ''' </summary>
    Public ReadOnly Property GetNameByLibraryID(ByVal LibraryID As Integer) As String
        Get
            For i = 0 To mvarLibraryId.Count - 1
                If mvarLibraryId(i) = LibraryID Then

                    Return mvarLibraryName(i)
                End If
            Next i

            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Returns the raw SymbolLibraryPath column value kept for the row, not the full Symbols folder
    ''' held by GetSymbolLibraryPath.
    ''' </summary>
    Public ReadOnly Property GetLibraryPathByLibraryID(ByVal LibraryID As Integer) As String
        Get
            For i = 0 To mvarLibraryId.Count - 1
                If mvarLibraryId(i) = LibraryID Then

                    Return mvarSymbolLibraryLocation(i)
                End If
            Next i

            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Returns the full menu-data database path built in AddMenuData for the first row whose ID
    ''' matches.
    ''' </summary>
    Public ReadOnly Property GetDataPathByLibraryID(ByVal LibraryID As Integer) As String
        Get
            For i = 0 To mvarLibraryId.Count - 1
                If mvarLibraryId(i) = LibraryID Then

                    Return mvarDatabasePath(i)
                End If
            Next i

            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Unlike the ByInternalName lookups, this comparison is case-sensitive; when no name matches,
    ''' it returns 0.
    ''' </summary>
    Public ReadOnly Property GetLibraryIDByName(ByVal Library As String) As Integer
        Get
            For i = 0 To mvarLibraryName.Count - 1
                If mvarLibraryName(i) = Library Then

                    Return mvarLibraryId(i)
                End If
            Next i

            Return 0
        End Get
    End Property

End Class
