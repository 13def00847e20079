Imports VestLocalization

''' <summary>
''' Shows and edits one model of the general database: its model code, description, manufacturer and
''' the properties its component type defines (required ones are marked with *), above a grid of its
''' other values (AccessoriesGridVisible; rows may be added there) and below its application and
''' component type (TypeGridVisible). Edits are kept only by SaveModel or SaveAsNewModel.
''' </summary>
Public Class EditModelProperties
    Inherits System.Windows.Forms.UserControl

    ''' <summary>The values of the model shown as last loaded or saved: ModelCode, Description, Manufacturer and its properties.</summary>
    Public oReturnModelData As New HyDrawSystem.Properties
    Friend WithEvents dgvType As New DataGridView
    Friend WithEvents dgvProperties As New DataGridView
    Friend WithEvents dgvAccessories As New DataGridView
    Private mvarModelCodeID, mvarComponentTypeID, mvarApplicationID As Integer
    Private mvarIsSubSystem, mvarIsShown, mvarAccessoriesGridVisible, mvarTypeGridVisible As Boolean
    Private mvarSavedValues As String = ""
    Private ReadOnly mvarRequired As New List(Of String)
    Private Shared ReadOnly GeneralNames() As String = {"ModelCode", "Description", "Manufacturer"}
    Private Shared ReadOnly oResManager As New ResManager

    Public Sub New()
        SetUpGrid(dgvType, "dgvType", "Property", DockStyle.Top, 72)
        SetUpGrid(dgvProperties, "dgvProperties", "Property", DockStyle.Fill, 0)
        SetUpGrid(dgvAccessories, "dgvAccessories", "Accessory", DockStyle.Bottom, 100)
        dgvType.ReadOnly = True
        dgvAccessories.Columns(0).ReadOnly = False
        dgvAccessories.AllowUserToAddRows = True
        dgvAccessories.AllowUserToDeleteRows = True
        AccessoriesGridVisible = True
        TypeGridVisible = True
        ' The filling grid is added first, so the docked grids take their room before it.
        Controls.AddRange(New Control() {dgvProperties, dgvAccessories, dgvType})
    End Sub

    Private Shared Sub SetUpGrid(ByVal grid As DataGridView, ByVal name As String, ByVal nameHeader As String, ByVal dock As DockStyle, ByVal height As Integer)
        grid.Name = name
        grid.Dock = dock
        If height > 0 Then grid.Height = height
        grid.AllowUserToAddRows = False
        grid.AllowUserToDeleteRows = False
        grid.RowHeadersVisible = False
        grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grid.BackgroundColor = SystemColors.Window
        grid.Columns.Add("PropertyName", nameHeader)
        grid.Columns.Add("Value", "Value")
        grid.Columns(0).ReadOnly = True
    End Sub

    Public Property AccessoriesGridVisible As Boolean
        Get
            Return mvarAccessoriesGridVisible
        End Get
        Set(ByVal value As Boolean)
            mvarAccessoriesGridVisible = value
            dgvAccessories.Visible = value
        End Set
    End Property

    Public Property TypeGridVisible As Boolean
        Get
            Return mvarTypeGridVisible
        End Get
        Set(ByVal value As Boolean)
            mvarTypeGridVisible = value
            dgvType.Visible = value
        End Set
    End Property

    Public Sub Clear()
        dgvType.Rows.Clear()
        dgvProperties.Rows.Clear()
        dgvAccessories.Rows.Clear()
        mvarRequired.Clear()
        mvarModelCodeID = 0
        mvarIsShown = False
        mvarSavedValues = ""
        oReturnModelData = New HyDrawSystem.Properties
    End Sub

    ''' <summary>Shows the model of that code; the editor stays empty when there is none.</summary>
    Public Sub ShowModelProperties(ByVal modelCode As String)
        Clear()
        Dim data As New ComponentData("")
        Dim model As DataTable = data.GetModelData(modelCode)
        If model.Rows.Count > 0 Then
            Dim row As DataRow = model.Rows(0)
            mvarModelCodeID = CInt(row("ModelCodeID"))
            mvarComponentTypeID = CInt(row("ComponentTypeID"))
            mvarApplicationID = CInt(row("ApplicationID"))
            mvarIsSubSystem = CBool(row("IsSubSystem"))
            Fill(data, row("ModelCode").ToString(), row("Description").ToString(), row("Manufacturer").ToString())
        End If
        data.Dispose()
    End Sub

    ''' <summary>Shows an empty model of the application and component type, to be kept by SaveAsNewModel.</summary>
    Public Sub NewModel(ByVal applicationID As Integer, ByVal componentTypeID As Integer, ByVal isSubSystem As Boolean)
        Clear()
        mvarComponentTypeID = componentTypeID
        mvarApplicationID = applicationID
        mvarIsSubSystem = isSubSystem
        Dim data As New ComponentData("")
        Fill(data, "", "", "")
        data.Dispose()
    End Sub

    Private Sub Fill(ByVal data As ComponentData, ByVal modelCode As String, ByVal description As String, ByVal manufacturer As String)
        Dim gen As New HyDrawGenData("")
        dgvType.Rows.Add("Application", gen.GetApplicationName(mvarApplicationID))
        dgvType.Rows.Add("Component Type", data.GetCompTypeFromCompTypeID(mvarComponentTypeID))
        gen.Dispose()
        mvarRequired.Add("ModelCode")
        AddProperty("ModelCode", "Model Code", modelCode)
        AddProperty("Description", "Description", description)
        AddProperty("Manufacturer", "Manufacturer", manufacturer)
        For Each row As DataRow In data.GetModelProperties(mvarModelCodeID, mvarComponentTypeID).Rows
            If CInt(row("IsTypeProperty")) = 0 Then
                dgvAccessories.Rows.Add(row("PropertyName"), row("Value"))
            Else
                If CBool(row("IsRequired")) Then mvarRequired.Add(row("PropertyName").ToString())
                AddProperty(row("PropertyName").ToString(), row("PropertyName").ToString(), row("Value").ToString())
            End If
        Next
        mvarIsShown = True
        Saved(GridValues())
    End Sub

    Private Sub AddProperty(ByVal name As String, ByVal caption As String, ByVal value As String)
        Dim i As Integer = dgvProperties.Rows.Add(caption & If(mvarRequired.Contains(name), " *", ""), value)
        dgvProperties.Rows(i).Tag = name
    End Sub

    ''' <summary>The values in the grids: the model's own and properties first, then the other values.</summary>
    Private Function GridValues() As HyDrawSystem.Properties
        dgvProperties.EndEdit()
        dgvAccessories.EndEdit()
        Dim result As New HyDrawSystem.Properties
        For Each row As DataGridViewRow In dgvProperties.Rows
            result.Add(New HyDrawSystem.Property With {.Name = row.Tag.ToString(), .Value = If(row.Cells(1).Value, "").ToString().Trim})
        Next
        For Each row As DataGridViewRow In dgvAccessories.Rows
            Dim name As String = If(row.Cells(0).Value, "").ToString().Trim
            If Not row.IsNewRow AndAlso name <> "" AndAlso Not result.Contains(name) Then
                result.Add(New HyDrawSystem.Property With {.Name = name, .Value = If(row.Cells(1).Value, "").ToString().Trim})
            End If
        Next
        Return result
    End Function

    Private Shared Function AsText(ByVal values As HyDrawSystem.Properties) As String
        Return String.Join(vbLf, values.Select(Function(p) p.Name & "=" & p.Value.ToString()))
    End Function

    Private Sub Saved(ByVal values As HyDrawSystem.Properties)
        mvarSavedValues = AsText(values)
        oReturnModelData = values
    End Sub

    ''' <summary>The values shown differ from those last loaded or saved.</summary>
    Public Function IsAnyChange() As Boolean
        Return mvarIsShown AndAlso AsText(GridValues()) <> mvarSavedValues
    End Function

    ''' <summary>
    ''' A model needs a model code no other model has. With showPrompt the user is also told of required
    ''' properties left empty, and nothing is saved until they are filled in; without it (a save the user
    ''' already agreed to) the model is saved as it is.
    ''' </summary>
    Private Function CanSave(ByVal values As HyDrawSystem.Properties, ByVal modelCodeID As Integer, ByVal showPrompt As Boolean) As Boolean
        Dim message As String = ""
        Dim code As String = values("ModelCode").Value.ToString()
        Dim data As New ComponentData("")
        Dim existingID As Integer = If(code = "", 0, data.getModelCodeIDbyModelCode(code))
        data.Dispose()
        Dim missing As List(Of String) = mvarRequired.Where(Function(name) values(name).Value.ToString() = "").ToList()
        If code = "" Then
            message = oResManager.GetString("EnterModelCode")
        ElseIf existingID <> 0 AndAlso existingID <> modelCodeID Then
            message = oResManager.GetString("ModelCodeAlreadyExistsEnterADifferentModelCode")
        ElseIf missing.Count > 0 AndAlso showPrompt Then
            message = oResManager.GetString("EnterTheRequiredData") & ": " & String.Join(", ", missing)
        End If
        If message = "" Then Return True
        MsgBox(message, MsgBoxStyle.Exclamation)
        Return False
    End Function

    Private Shared Function ModelProperties(ByVal values As HyDrawSystem.Properties) As HyDrawSystem.Properties
        Dim result As New HyDrawSystem.Properties
        For Each p As HyDrawSystem.Property In values
            If Array.IndexOf(GeneralNames, p.Name) < 0 Then result.Add(p)
        Next
        Return result
    End Function

    ''' <summary>Saves the values shown as the model of that ID.</summary>
    Public Function SaveModel(ByVal modelCodeID As Integer, ByVal showPromptForRequiredData As Boolean) As Boolean
        If Not mvarIsShown OrElse modelCodeID = 0 Then Return False
        Dim values As HyDrawSystem.Properties = GridValues()
        If Not CanSave(values, modelCodeID, showPromptForRequiredData) Then Return False
        Dim data As New ComponentData("")
        data.UpdateModelCode(modelCodeID, values("ModelCode").Value, values("Description").Value, values("Manufacturer").Value)
        data.SaveModelProperties(modelCodeID, ModelProperties(values))
        data.Dispose()
        mvarModelCodeID = modelCodeID
        Saved(values)
        Return True
    End Function

    ''' <summary>Saves the values shown as a new model of the same application and component type; the model shown is left as it was.</summary>
    Public Function SaveAsNewModel(ByRef newModelCodeID As Integer) As Boolean
        If Not mvarIsShown Then Return False
        Dim values As HyDrawSystem.Properties = GridValues()
        If Not CanSave(values, 0, True) Then Return False
        Dim data As New ComponentData("")
        newModelCodeID = data.AddModelCode(values("ModelCode").Value, values("Description").Value, values("Manufacturer").Value, mvarComponentTypeID, mvarApplicationID, mvarIsSubSystem)
        data.SaveModelProperties(newModelCodeID, ModelProperties(values))
        data.Dispose()
        mvarModelCodeID = newModelCodeID
        Saved(values)
        Return True
    End Function
End Class
