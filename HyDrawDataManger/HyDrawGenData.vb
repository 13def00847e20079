Imports HyDrawSystem

''' <summary>
''' The general database HyDrawData.mdb: the list of libraries (BasLibrary), the applications and
''' the data's settings (unit system, default library).
''' </summary>
Public Class HyDrawGenData
    Implements IDisposable

    Friend ReadOnly db As Db

    ''' <param name="dataFolder">Folder of HyDrawData.mdb; "" = the folder configured in CUtility.</param>
    Public Sub New(ByVal dataFolder As String)
        db = Db.General(dataFolder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

#Region "Libraries"
    ''' <summary>Every library row, sub-system rows included.</summary>
    Public Function GetLibraryDetailsWithSubSystem() As DataTable
        Return db.Table("SELECT ID, LibraryName, DatabaseName, SymbolLibraryPath, IsUserData, IsDefaultData, IsSubSystem, DataLibrary, ParentLibraryID FROM BasLibrary ORDER BY ID")
    End Function

    ''' <summary>The library's ID; 0 when there is none of that name.</summary>
    Public Function GetLibraryID(ByVal libraryName As String) As Integer
        Return CInt(If(db.Scalar("SELECT ID FROM BasLibrary WHERE LibraryName = @p0", libraryName), 0))
    End Function

    ''' <summary>0 for a top-level library.</summary>
    Public Function GetParentLibraryID(ByVal libraryID As Integer) As Integer
        Return CInt(If(db.Scalar("SELECT ParentLibraryID FROM BasLibrary WHERE ID = @p0", libraryID), 0))
    End Function

    Public Function GetLibraryName(ByVal libraryID As Integer) As String
        Return If(db.Scalar("SELECT LibraryName FROM BasLibrary WHERE ID = @p0", libraryID), "").ToString()
    End Function

    ''' <summary>Names of the libraries made from this one.</summary>
    Public Function GetChildLibraryNames(ByVal libraryID As Integer) As Collection
        Dim names As New Collection
        For Each row As DataRow In db.Table("SELECT LibraryName FROM BasLibrary WHERE ParentLibraryID = @p0 ORDER BY ID", libraryID).Rows
            names.Add(row(0).ToString())
        Next
        Return names
    End Function

    ''' <summary>Makes (1) or unmakes (0) the library the one opened by default.</summary>
    Public Sub SetDefaultLibrary(ByVal libraryName As String, ByVal isDefault As Integer)
        db.Execute("UPDATE BasLibrary SET IsDefaultData = @p1 WHERE LibraryName = @p0", libraryName, isDefault <> 0)
    End Sub

    Public ReadOnly Property GetDefaultLibrary As String
        Get
            Return If(db.Scalar("SELECT LibraryName FROM BasLibrary WHERE IsDefaultData = 1 AND IsSubSystem = 0 ORDER BY ID"), "").ToString()
        End Get
    End Property

    ''' <summary>A library of that name exists (names are compared without case).</summary>
    Public Function isLibraryExist(ByVal libraryName As String) As Boolean
        Return CInt(db.Scalar("SELECT COUNT(*) FROM BasLibrary WHERE LibraryName = @p0", libraryName.Trim)) > 0
    End Function

    Public Sub AddLibrary(ByVal libraryName As String, ByVal databaseName As String, ByVal symbolLibraryPath As String, ByVal isUserData As Integer, ByVal isDefaultData As Integer, ByVal parentLibraryID As Integer)
        db.Execute("INSERT INTO BasLibrary (LibraryName, DatabaseName, SymbolLibraryPath, IsUserData, IsDefaultData, ParentLibraryID) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                   libraryName, databaseName, symbolLibraryPath, isUserData <> 0, isDefaultData <> 0, parentLibraryID)
    End Sub

    ''' <summary>Renames a library; its children that share its symbol folder follow the new folder.</summary>
    Public Sub UpdateLibrary(ByVal oldName As String, ByVal newName As String, ByVal newDatabaseName As String, ByVal symbolLibraryPath As String)
        Dim oldPath As Object = db.Scalar("SELECT SymbolLibraryPath FROM BasLibrary WHERE LibraryName = @p0", oldName)
        db.Execute("UPDATE BasLibrary SET SymbolLibraryPath = @p1 WHERE SymbolLibraryPath = @p0 AND LibraryName <> @p2", oldPath, symbolLibraryPath, oldName)
        db.Execute("UPDATE BasLibrary SET LibraryName = @p1, DatabaseName = @p2, SymbolLibraryPath = @p3 WHERE LibraryName = @p0", oldName, newName, newDatabaseName, symbolLibraryPath)
    End Sub

    Public Sub DeleteLibrary(ByVal libraryName As String)
        db.Execute("DELETE FROM BasLibrary WHERE LibraryName = @p0", libraryName)
    End Sub

    ''' <summary>Renames a library by ID; the libraries whose symbol folder was named after it follow the renamed folder.</summary>
    Public Function EditLibrary(ByVal libraryID As Integer, ByVal newLibraryName As String) As Boolean
        db.Execute("UPDATE BasLibrary SET SymbolLibraryPath = @p1 WHERE SymbolLibraryPath = (SELECT LibraryName FROM BasLibrary WHERE ID = @p0)", libraryID, newLibraryName)
        Return db.Execute("UPDATE BasLibrary SET LibraryName = @p1 WHERE ID = @p0", libraryID, newLibraryName) = 1
    End Function
#End Region

#Region "Applications"
    Public Function GetApplicationID(ByVal applicationName As String) As Integer
        Return CInt(If(db.Scalar("SELECT ApplicationID FROM Applications WHERE ApplicationName = @p0 COLLATE NOCASE", applicationName), 0))
    End Function

    Public Function GetApplicationName(ByVal applicationID As Integer) As String
        Return If(db.Scalar("SELECT ApplicationName FROM Applications WHERE ApplicationID = @p0", applicationID), "").ToString()
    End Function

    ''' <summary>
    ''' Component types (ComponentType, ComponentTypeID) of an application (0 = every application),
    ''' either the sub-system types or the others; the type alsoID is listed in any case.
    ''' </summary>
    Public Function GetComponentTypes(ByVal applicationID As Integer, ByVal isSubSystem As Boolean, ByVal alsoID As Integer) As DataTable
        Return db.Table("SELECT ComponentType, ComponentTypeID FROM ComponentTypes WHERE (IsSubSystem = @p1 AND (@p0 = 0 OR ApplicationID = @p0)) OR ComponentTypeID = @p2 ORDER BY ComponentType", applicationID, isSubSystem, alsoID)
    End Function
#End Region

#Region "Units"
    Public Function GetCurrentDataUnitType() As Utilities.EnumUnitType
        Return CType(CInt(If(db.Scalar("SELECT Value FROM Settings WHERE Name = 'CurrentUnitType'"), 0)), Utilities.EnumUnitType)
    End Function

    Public Sub SetCurrentUnit(ByVal unitType As Utilities.EnumUnitType)
        db.Execute("INSERT OR REPLACE INTO Settings (Name, Value) VALUES ('CurrentUnitType', @p0)", CInt(unitType).ToString())
    End Sub

    ''' <summary>UnitCategory and Unit: the unit chosen for each category of the unit system.</summary>
    Public Function GetUnitCategories(ByVal unitType As Utilities.EnumUnitType) As DataTable
        Return db.Table("SELECT UnitCategory, Unit FROM UnitCategories WHERE UnitType = @p0 ORDER BY UnitCategory", CInt(unitType))
    End Function

    ''' <summary>The units a category may be given in the unit system.</summary>
    Friend Function GetUnits(ByVal unitCategory As String, ByVal unitType As Utilities.EnumUnitType) As DataTable
        Return db.Table("SELECT Unit FROM Units WHERE UnitCategory = @p0 AND UnitType = @p1 ORDER BY rowid", unitCategory, CInt(unitType))
    End Function

    Friend Sub SetUnit(ByVal unitCategory As String, ByVal unitType As Utilities.EnumUnitType, ByVal unit As String)
        db.Execute("INSERT OR REPLACE INTO UnitCategories (UnitCategory, UnitType, Unit) VALUES (@p0, @p1, @p2)", unitCategory, CInt(unitType), unit)
    End Sub

    ''' <summary>
    ''' Gives the connection lines of the data folder's HyDrawData.mdb their ISO line patterns, once:
    ''' the ConnectionLinesISO setting records it. A folder without connection lines throws.
    ''' </summary>
    Public Sub UpdateConnectionLineAsperISO(ByVal dataPath As String)
        Dim data As Db = Db.General(dataPath)
        If If(data.Scalar("SELECT Value FROM Settings WHERE Name = 'ConnectionLinesISO'"), "0").ToString() = "1" Then Exit Sub
        data.Execute("UPDATE ConnectionLines SET LinePattern = IsoLinePattern WHERE IsoLinePattern IS NOT NULL")
        data.Execute("INSERT OR REPLACE INTO Settings (Name, Value) VALUES ('ConnectionLinesISO', '1')")
    End Sub
#End Region
End Class
