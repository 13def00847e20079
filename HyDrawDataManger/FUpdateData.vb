Imports VestLocalization

''' <summary>
''' Updates a data folder's HyDrawData.mdb for this version: the tables of the shipped schema
''' (Schema\General.sql) that it lacks are created, those left empty get the shipped rows (units,
''' unit categories, connection lines), then the folder is marked as updated. It localizes itself.
''' </summary>
Public Class FUpdateData
    Inherits System.Windows.Forms.Form

    Private ReadOnly mvarDataPath As String
    Friend WithEvents LabelMessage As New Label
    Friend WithEvents ButtonUpdate As New Button
    Friend WithEvents ButtonCancel As New Button

    ''' <param name="dataPath">Folder of HyDrawData.mdb; "" = the folder configured in CUtility.</param>
    Public Sub New(ByVal dataPath As String)
        mvarDataPath = dataPath
        Name = "FUpdateData"
        Text = "Update Data Library"
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(420, 120)
        LabelMessage.Name = "LabelMessage"
        LabelMessage.SetBounds(12, 12, 396, 60)
        LabelMessage.Text = "The data library must be updated with the units and connection lines of this version."
        ButtonUpdate.Name = "ButtonUpdate"
        ButtonUpdate.Text = "Update"
        ButtonUpdate.SetBounds(252, 84, 75, 25)
        ButtonCancel.Name = "ButtonCancel"
        ButtonCancel.Text = "Cancel"
        ButtonCancel.DialogResult = DialogResult.Cancel
        ButtonCancel.SetBounds(333, 84, 75, 25)
        Controls.AddRange(New Control() {LabelMessage, ButtonUpdate, ButtonCancel})
        AcceptButton = ButtonUpdate
        CancelButton = ButtonCancel
        Dim oResManager As New ResManager
        oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    Private Sub ButtonUpdate_Click(sender As Object, e As EventArgs) Handles ButtonUpdate.Click
        Try
            Dim data As New ComponentData(mvarDataPath)
            data.UpdateSchema()
            data.SetFlag("DataMigratedInCAD2018")
            DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Text)
        End Try
    End Sub
End Class
