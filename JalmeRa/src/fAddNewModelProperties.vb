Imports VestLocalization
Imports HyDrawDataManger

''' <summary>
''' Enters a new model of the symbol's application and component type (a sub-system model in
''' sub-system mode) and saves it. The dialog answers OK only once the model is saved; NewModelID then
''' holds its ID.
''' </summary>
Public Class fAddNewModelProperties
    Private Shared oResManager As ResManager
    Public NewModelID As Integer

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    Public Sub New(ByVal applicationID As Integer, ByVal componentTypeName As String, ByVal isSubSystem As Boolean)

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)

        Dim oComp As New ComponentData("")
        Dim iCompType As Integer = oComp.GetCompTypeIDFromCompType(componentTypeName, applicationID)
        oComp.Dispose()
        EditModelProperties1.NewModel(applicationID, iCompType, isSubSystem)
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' The editor tells the user what is missing and keeps the dialog open until the model is saved.
        If EditModelProperties1.SaveAsNewModel(NewModelID) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
