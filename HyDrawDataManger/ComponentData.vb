''' <summary>
''' Component data in the general database HyDrawData.mdb: component types, manufacturers, models
''' (ModelCodes), the links between models and symbols (SymbolModelLinks, kept under the library's
''' ID, the parent's for a child library) and the data folder's migration flags.
''' </summary>
Public Class ComponentData
    Implements IDisposable

    Friend ReadOnly db As Db

    ''' <param name="dataFolder">Folder of HyDrawData.mdb; "" = the folder configured in CUtility.</param>
    Public Sub New(ByVal dataFolder As String)
        db = Db.General(dataFolder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

#Region "Migration flags"
    Public ReadOnly Property isDataAlreadyMigrated As Boolean
        Get
            Return Flag("DataMigrated")
        End Get
    End Property

    Public ReadOnly Property isDataAlreadyMigratedIn700 As Boolean
        Get
            Return Flag("DataMigratedIn700")
        End Get
    End Property

    Public ReadOnly Property IsDataAlreadyMigratedInCAD2018 As Boolean
        Get
            Return Flag("DataMigratedInCAD2018")
        End Get
    End Property

    Friend Function Flag(ByVal name As String) As Boolean
        Return If(db.Scalar("SELECT Value FROM Settings WHERE Name = @p0", name), "0").ToString() = "1"
    End Function

    ''' <summary>
    ''' Brings HyDrawData.mdb to the shipped schema (Schema\General.sql): the tables it lacks are
    ''' created, and those missing or empty before get the shipped rows.
    ''' </summary>
    Friend Sub UpdateSchema()
        Dim script As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Schema", "General.sql"))
        Dim statements() As String = String.Join(vbLf, script.Split(CChar(vbLf)).Where(Function(line) Not line.StartsWith("--"))).Split(";"c)
        Dim fill As New List(Of String)
        For Each statement As String In statements
            Dim words() As String = statement.Trim.Split(New Char() {" "c, "("c}, 4, StringSplitOptions.RemoveEmptyEntries)
            If words.Length > 2 AndAlso words(0) = "CREATE" Then
                If CInt(db.Scalar("SELECT COUNT(*) FROM sqlite_master WHERE type = 'table' AND name = @p0", words(2))) = 0 Then
                    db.Execute(statement)
                    fill.Add(words(2))
                ElseIf CInt(db.Scalar("SELECT COUNT(*) FROM " & words(2))) = 0 Then
                    fill.Add(words(2))
                End If
            End If
        Next
        For Each statement As String In statements
            Dim words() As String = statement.Trim.Split(New Char() {" "c, "("c}, 4, StringSplitOptions.RemoveEmptyEntries)
            If words.Length > 2 AndAlso words(0) = "INSERT" AndAlso fill.Contains(words(2)) Then db.Execute(statement)
        Next
    End Sub

    Friend Sub SetFlag(ByVal name As String)
        db.Execute("INSERT OR REPLACE INTO Settings (Name, Value) VALUES (@p0, '1')", name)
    End Sub
#End Region

#Region "Component types and manufacturers"
    Public Function GetCompTypeIDFromCompType(ByVal componentType As String, ByVal applicationID As Integer) As Integer
        Return CInt(If(db.Scalar("SELECT ComponentTypeID FROM ComponentTypes WHERE ComponentType = @p0 COLLATE NOCASE AND ApplicationID = @p1", componentType, applicationID), 0))
    End Function

    Public Function GetCompTypeFromCompTypeID(ByVal componentTypeID As Integer) As String
        Return If(db.Scalar("SELECT ComponentType FROM ComponentTypes WHERE ComponentTypeID = @p0", componentTypeID), "").ToString()
    End Function

    ''' <summary>Names (column 0) and IDs (column 1) of the component types in the ComponentTypeID column of the table.</summary>
    Public Function GetComponentTypeNames(ByVal componentTypeIDs As DataTable) As DataTable
        Dim args As New List(Of Object)
        Dim ids As String = Db.InList(componentTypeIDs.Rows.Cast(Of DataRow)().Select(Function(row) row("ComponentTypeID")), args)
        Return db.Table("SELECT ComponentType, ComponentTypeID FROM ComponentTypes WHERE ComponentTypeID IN (" & ids & ") ORDER BY ComponentType", args.ToArray())
    End Function

    ''' <summary>ID (column 0) and name (column 1) of each manufacturer that has models.</summary>
    Public ReadOnly Property GetManufacturersWithComponentData As DataTable
        Get
            Return db.Table("SELECT ManufacturerID, ManufacturerName FROM Manufacturers WHERE ManufacturerID IN (SELECT ManufacturerID FROM ModelCodes) ORDER BY ManufacturerName")
        End Get
    End Property
#End Region

#Region "Models and links"
    Public Function getModelCodeIDbyModelCode(ByVal modelCode As String) As Integer
        Return CInt(If(db.Scalar("SELECT ModelCodeID FROM ModelCodes WHERE ModelCode = @p0", modelCode), 0))
    End Function

    ''' <summary>The models linked to a symbol: ModelCodeID, ModelCode, Description, Manufacturer.</summary>
    Public Function GetModelDataLinkedToSymbol(ByVal drawingName As String, ByVal libraryID As Integer) As DataTable
        Dim dt As DataTable = db.Table("SELECT m.ModelCodeID, m.ModelCode, m.Description, IFNULL(f.ManufacturerName, '') AS Manufacturer FROM SymbolModelLinks l JOIN ModelCodes m ON m.ModelCodeID = l.ModelCodeID LEFT JOIN Manufacturers f ON f.ManufacturerID = m.ManufacturerID WHERE l.DrawingName = @p0 AND l.LibraryID = @p1 ORDER BY m.ModelCode", drawingName, libraryID)
        dt.TableName = "LinkedModels"
        Return dt
    End Function

    Public Sub LinkComponentToSymbol(ByVal drawingName As String, ByVal modelCodeID As Integer, ByVal libraryID As Integer)
        db.Execute("INSERT OR IGNORE INTO SymbolModelLinks (ModelCodeID, DrawingName, LibraryID) VALUES (@p0, @p1, @p2)", modelCodeID, drawingName, libraryID)
    End Sub

    Public Function DeleteModelCodeSymbolLink(ByVal modelCodeID As Integer, ByVal drawingName As String, ByVal libraryID As Integer) As Boolean
        Return db.Execute("DELETE FROM SymbolModelLinks WHERE ModelCodeID = @p0 AND DrawingName = @p1 AND LibraryID = @p2", modelCodeID, drawingName, libraryID) > 0
    End Function

    ''' <summary>Deletes every link of the symbol in the library.</summary>
    Public Function DeleteModelCodeSymbolLink(ByVal drawingName As String, ByVal libraryID As Integer) As Boolean
        Return db.Execute("DELETE FROM SymbolModelLinks WHERE DrawingName = @p0 AND LibraryID = @p1", drawingName, libraryID) > 0
    End Function

    ''' <summary>DrawingName of the symbols of the library linked to a model of the manufacturer.</summary>
    Public Function GetSymbolsLinkedToManufacturer(ByVal manufacturerName As String, ByVal libraryID As Integer) As DataTable
        Return db.Table("SELECT DISTINCT l.DrawingName FROM SymbolModelLinks l JOIN ModelCodes m ON m.ModelCodeID = l.ModelCodeID JOIN Manufacturers f ON f.ManufacturerID = m.ManufacturerID WHERE f.ManufacturerName = @p0 AND l.LibraryID = @p1", manufacturerName, libraryID)
    End Function

    ''' <summary>
    ''' DrawingName of the symbols linked to models whose code and description contain the given
    ''' texts ("" = any) and whose component type is given (-1 = any). A child library's links are
    ''' kept under its parent library, so the parent's links count too.
    ''' </summary>
    Public Function GetSymbolsLinkedToModelCode(ByVal modelCode As String, ByVal description As String, ByVal componentTypeID As Integer, ByVal libraryID As Integer) As DataTable
        Return db.Table("SELECT DISTINCT l.DrawingName FROM SymbolModelLinks l JOIN ModelCodes m ON m.ModelCodeID = l.ModelCodeID " &
                        "WHERE (l.LibraryID = @p3 OR l.LibraryID = (SELECT ParentLibraryID FROM BasLibrary WHERE ID = @p3)) " &
                        "AND m.ModelCode LIKE '%' || @p0 || '%' AND m.Description LIKE '%' || @p1 || '%' AND (@p2 = -1 OR m.ComponentTypeID = @p2)",
                        modelCode, description, componentTypeID, libraryID)
    End Function

    ''' <summary>Models of the application and component type (0 = any): ModelCodeID, ModelCode, Description, Manufacturer.</summary>
    Public Function GetModelCodes(ByVal applicationID As Integer, ByVal componentTypeID As Integer, ByVal isSubSystem As Boolean) As DataTable
        Return db.Table("SELECT m.ModelCodeID, m.ModelCode, m.Description, IFNULL(f.ManufacturerName, '') AS Manufacturer FROM ModelCodes m LEFT JOIN Manufacturers f ON f.ManufacturerID = m.ManufacturerID " &
                        "WHERE (@p0 = 0 OR m.ApplicationID = @p0) AND (@p1 = 0 OR m.ComponentTypeID = @p1) AND m.IsSubSystem = @p2 ORDER BY m.ModelCode", applicationID, componentTypeID, isSubSystem)
    End Function

    ''' <summary>The model of that code: ModelCodeID, ModelCode, Description, Manufacturer, ComponentTypeID, ApplicationID, IsSubSystem (no row when there is none).</summary>
    Public Function GetModelData(ByVal modelCode As String) As DataTable
        Return db.Table("SELECT m.ModelCodeID, m.ModelCode, m.Description, IFNULL(f.ManufacturerName, '') AS Manufacturer, m.ComponentTypeID, m.ApplicationID, m.IsSubSystem FROM ModelCodes m LEFT JOIN Manufacturers f ON f.ManufacturerID = m.ManufacturerID WHERE m.ModelCode = @p0", modelCode)
    End Function

    ''' <summary>
    ''' A model's property values (PropertyName, Value, IsRequired, IsTypeProperty): first the properties
    ''' its component type defines, in their order, then the other values kept for the model.
    ''' Model 0 gives the component type's properties without values.
    ''' </summary>
    Public Function GetModelProperties(ByVal modelCodeID As Integer, ByVal componentTypeID As Integer) As DataTable
        Return db.Table("SELECT d.PropertyName, IFNULL(p.Value, '') AS Value, d.IsRequired, 1 AS IsTypeProperty, d.DisplayOrder FROM ComponentTypeProperties d LEFT JOIN ModelProperties p ON p.ModelCodeID = @p0 AND p.PropertyName = d.PropertyName WHERE d.ComponentTypeID = @p1 " &
                        "UNION ALL SELECT p.PropertyName, IFNULL(p.Value, ''), 0, 0, 0 FROM ModelProperties p WHERE p.ModelCodeID = @p0 AND p.PropertyName NOT IN (SELECT PropertyName FROM ComponentTypeProperties WHERE ComponentTypeID = @p1) " &
                        "ORDER BY 4 DESC, 5, 1", modelCodeID, componentTypeID)
    End Function

    ''' <summary>Adds a model and gives its new ModelCodeID; the manufacturer is added when it is new.</summary>
    Public Function AddModelCode(ByVal modelCode As String, ByVal description As String, ByVal manufacturer As String, ByVal componentTypeID As Integer, ByVal applicationID As Integer, ByVal isSubSystem As Boolean) As Integer
        db.Execute("INSERT INTO ModelCodes (ModelCode, Description, ManufacturerID, ComponentTypeID, ApplicationID, IsSubSystem) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                   modelCode, description, GetManufacturerID(manufacturer), componentTypeID, applicationID, isSubSystem)
        Return getModelCodeIDbyModelCode(modelCode)
    End Function

    Public Sub UpdateModelCode(ByVal modelCodeID As Integer, ByVal modelCode As String, ByVal description As String, ByVal manufacturer As String)
        db.Execute("UPDATE ModelCodes SET ModelCode = @p1, Description = @p2, ManufacturerID = @p3 WHERE ModelCodeID = @p0", modelCodeID, modelCode, description, GetManufacturerID(manufacturer))
    End Sub

    ''' <summary>Replaces a model's property values with the given ones; empty values are not kept.</summary>
    Public Sub SaveModelProperties(ByVal modelCodeID As Integer, ByVal values As HyDrawSystem.Properties)
        db.Execute("DELETE FROM ModelProperties WHERE ModelCodeID = @p0", modelCodeID)
        For Each p As HyDrawSystem.Property In values
            If If(p.Value, "").ToString().Trim <> "" Then UpdatePropertyValue(p.Name, modelCodeID, p.Value.ToString().Trim)
        Next
    End Sub

    ''' <summary>The manufacturer's ID, added when it is new; 0 for no name.</summary>
    Private Function GetManufacturerID(ByVal manufacturer As String) As Integer
        If If(manufacturer, "").Trim = "" Then Return 0
        db.Execute("INSERT OR IGNORE INTO Manufacturers (ManufacturerName) VALUES (@p0)", manufacturer.Trim)
        Return CInt(db.Scalar("SELECT ManufacturerID FROM Manufacturers WHERE ManufacturerName = @p0", manufacturer.Trim))
    End Function

    Public Sub UpdatePropertyValue(ByVal propertyName As String, ByVal modelCodeID As Integer, ByVal value As Object)
        db.Execute("INSERT OR REPLACE INTO ModelProperties (ModelCodeID, PropertyName, Value) VALUES (@p0, @p1, @p2)", modelCodeID, propertyName, value)
    End Sub
#End Region
End Class
