Imports VestLocalization
Imports HyDrawDataManger

''' <summary>
''' Links existing models to a symbol: lists the models of the symbol's application and component type
''' (sub-system models in sub-system mode) that are not yet linked to it, and links the ones the user
''' selects under the library given (the parent library, where links are kept). The dialog answers OK
''' only when a link was made.
''' </summary>
Public Class AddSymbolDataLink
    Private Shared oResManager As ResManager
    Private ReadOnly mvarDrawingName As String
    Private ReadOnly mvarLibraryID As Integer

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    Public Sub New(ByVal applicationName As String, ByVal libraryName As String, ByVal componentTypeName As String, ByVal drawingName As String, ByVal isSubSystem As Boolean)

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)

        mvarDrawingName = drawingName
        Dim oGen As New HyDrawGenData("")
        Dim iApp As Integer = oGen.GetApplicationID(applicationName)
        mvarLibraryID = oGen.GetLibraryID(libraryName)
        oGen.Dispose()

        ' An unknown application or component type (ID 0) does not narrow the list.
        Dim oComp As New ComponentData("")
        Dim iCompType As Integer = If(componentTypeName = "", 0, oComp.GetCompTypeIDFromCompType(componentTypeName, iApp))
        Dim dtModels As DataTable = oComp.GetModelCodes(iApp, iCompType, isSubSystem)
        For Each oLinked As DataRow In oComp.GetModelDataLinkedToSymbol(drawingName, mvarLibraryID).Rows
            For Each oRow As DataRow In dtModels.Select("ModelCodeID = " & CInt(oLinked("ModelCodeID")))
                dtModels.Rows.Remove(oRow)
            Next
        Next
        oComp.Dispose()

        LabelSymbol.Text = LabelSymbol.Text & " " & drawingName & If(componentTypeName = "", "", " (" & componentTypeName & ")")
        dgvModels.DataSource = dtModels
    End Sub

    Private Sub AddSymbolDataLink_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' No model is chosen until the user picks one.
        dgvModels.Columns("ModelCodeID").Visible = False
        dgvModels.Columns("ModelCode").HeaderText = "Model Code"
        For Each oColumn As DataGridViewColumn In dgvModels.Columns
            oColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Next
        dgvModels.ClearSelection()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        If dgvModels.SelectedRows.Count = 0 Then
            MsgBox(oResManager.GetString("SelectTheModelsToLink"), MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
        Dim oComp As New ComponentData("")
        For Each oRow As DataGridViewRow In dgvModels.SelectedRows
            oComp.LinkComponentToSymbol(mvarDrawingName, CInt(oRow.Cells("ModelCodeID").Value), mvarLibraryID)
        Next
        oComp.Dispose()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub dgvModels_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvModels.CellDoubleClick
        If e.RowIndex >= 0 Then ButtonOK.PerformClick()
    End Sub
End Class
