Imports VestLocalization
Imports HyDrawDataManger
Imports ExcelDataReader

''' <summary>
''' Imports models of one application and component type from the first sheet of a spreadsheet
''' (.xlsx or .xls) the user picks. The first row names the columns: Model Code, Description,
''' Manufacturer, and any other column is a property of the models. Rows whose model code is empty or
''' already known are left out. NewModelCodeIDArray holds the IDs of the models made (Nothing when none).
''' </summary>
Public Class ImportfromExcel
    Private Shared oResManager As ResManager
    Public NewModelCodeIDArray As Integer()
    Private ReadOnly mvarApplicationID As Integer
    Private ReadOnly mvarComponentTypeName As String

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    ''' <param name="calledFromLibraryManager">True from the library manager.</param>
    ''' <param name="linkAfterImport">True from the library manager, which links the new models to its symbol.</param>
    Public Sub New(ByVal applicationID As Integer, ByVal componentTypeName As String, ByVal calledFromLibraryManager As Boolean, ByVal linkAfterImport As Boolean)

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)
        mvarApplicationID = applicationID
        mvarComponentTypeName = componentTypeName
        LabelComponentType.Text = LabelComponentType.Text & " " & componentTypeName
    End Sub

    Private Sub ButtonBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBrowse.Click
        Using oDialog As New OpenFileDialog
            oDialog.Filter = "Excel files (*.xlsx;*.xls)|*.xlsx;*.xls|All files (*.*)|*.*"
            If oDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then TextBoxFile.Text = oDialog.FileName
        End Using
    End Sub

    Private Sub ButtonImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImport.Click
        If Not File.Exists(TextBoxFile.Text) Then
            MsgBox(oResManager.GetString("SelectTheSpreadsheetFileToImport"), MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
        Dim oRows As List(Of String())
        Try
            oRows = ReadSheet(TextBoxFile.Text)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try
        Dim oHeader As List(Of String) = If(oRows.Count = 0, New List(Of String), oRows(0).Select(Function(name) name.Replace(" ", "").ToLowerInvariant()).ToList())
        Dim iCode As Integer = oHeader.IndexOf("modelcode")
        If iCode < 0 Then
            MsgBox(oResManager.GetString("TheFirstRowMustNameTheModelCodeColumn"), MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
        Dim iDescription As Integer = oHeader.IndexOf("description")
        Dim iManufacturer As Integer = oHeader.IndexOf("manufacturer")

        Dim oIDs As New List(Of Integer)
        Dim oComp As New ComponentData("")
        Dim iCompType As Integer = oComp.GetCompTypeIDFromCompType(mvarComponentTypeName, mvarApplicationID)
        For Each oRow As String() In oRows.Skip(1)
            Dim strCode As String = Cell(oRow, iCode)
            If strCode = "" OrElse oComp.getModelCodeIDbyModelCode(strCode) <> 0 Then Continue For
            Dim iModel As Integer = oComp.AddModelCode(strCode, Cell(oRow, iDescription), Cell(oRow, iManufacturer), iCompType, mvarApplicationID, False)
            Dim oValues As New HyDrawSystem.Properties
            For i As Integer = 0 To oRows(0).Length - 1
                If i <> iCode AndAlso i <> iDescription AndAlso i <> iManufacturer AndAlso oRows(0)(i) <> "" AndAlso Not oValues.Contains(oRows(0)(i)) Then
                    oValues.Add(New HyDrawSystem.Property With {.Name = oRows(0)(i), .Value = Cell(oRow, i)})
                End If
            Next
            oComp.SaveModelProperties(iModel, oValues)
            oIDs.Add(iModel)
        Next
        oComp.Dispose()

        If oIDs.Count = 0 Then
            MsgBox(oResManager.GetString("TheFileHasNoNewModels"), MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
        NewModelCodeIDArray = oIDs.ToArray()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Shared Function Cell(ByVal row As String(), ByVal index As Integer) As String
        If index < 0 OrElse index >= row.Length Then Return ""
        Return row(index)
    End Function

    ''' <summary>The rows of the file's first sheet, each cell as trimmed text.</summary>
    Private Shared Function ReadSheet(ByVal fileName As String) As List(Of String())
        Dim oRows As New List(Of String())
        Using oStream As FileStream = File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), oReader As IExcelDataReader = ExcelReaderFactory.CreateReader(oStream)
            While oReader.Read()
                Dim oCells(oReader.FieldCount - 1) As String
                For i As Integer = 0 To oReader.FieldCount - 1
                    oCells(i) = Convert.ToString(oReader.GetValue(i), CultureInfo.InvariantCulture).Trim
                Next
                oRows.Add(oCells)
            End While
        End Using
        Return oRows
    End Function
End Class
