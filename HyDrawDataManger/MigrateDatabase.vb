' Shows a fixed-size dialog for the data folder it is given. Migrate opens ComponentData on that
' folder, updates its schema, sets two flags and closes the dialog with OK. Cancel or Esc closes
' it with Cancel. A failure shows the error and keeps the dialog open, so the user can retry.
' SetResourceManager must be called before construction for the texts to be translated.
Imports VestLocalization

''' <summary>
''' Migrates a data folder's HyDrawData.mdb to the current format (ComponentData.UpdateSchema),
''' then marks it as migrated.
''' The dialog answers OK only after a successful migration.
''' </summary>
Public Class MigrateDatabase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by every instance; while it is Nothing, the English texts set in New stay as they
    ''' are.
    ''' </summary>
    Private Shared oResManager As ResManager
    Private ReadOnly mvarDataPath As String
    Friend WithEvents LabelMessage As New Label
    Friend WithEvents ButtonMigrate As New Button
    Friend WithEvents ButtonCancel As New Button

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    Public Sub New(ByVal dataPath As String)
        mvarDataPath = dataPath
        Name = "MigrateDatabase"
        Text = "Migrate Data Library"
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(420, 120)
        LabelMessage.Name = "LabelMessage"
        LabelMessage.SetBounds(12, 12, 396, 60)
        LabelMessage.Text = "The data library must be migrated to the current version before it is used."
        ButtonMigrate.Name = "ButtonMigrate"
        ButtonMigrate.Text = "Migrate"
        ButtonMigrate.SetBounds(252, 84, 75, 25)
        ButtonCancel.Name = "ButtonCancel"
        ButtonCancel.Text = "Cancel"
        ' Only Cancel has a DialogResult, so the dialog stays open after Migrate until the handler
        ' sets OK.
        ButtonCancel.DialogResult = DialogResult.Cancel
        ButtonCancel.SetBounds(333, 84, 75, 25)
        Controls.AddRange(New Control() {LabelMessage, ButtonMigrate, ButtonCancel})
        AcceptButton = ButtonMigrate
        CancelButton = ButtonCancel
        ' Runs after Controls.AddRange, so the translation reaches all three controls.
        If oResManager IsNot Nothing Then oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    Private Sub ButtonMigrate_Click(sender As Object, e As EventArgs) Handles ButtonMigrate.Click
        Try
            Dim data As New ComponentData(mvarDataPath)
            data.UpdateSchema()
            ' Reached only when UpdateSchema returned without an exception. An exception from any
            ' of these calls skips the rest, and the OK result with them.
            data.SetFlag("DataMigrated")
            data.SetFlag("DataMigratedIn700")
            DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Text)
        End Try
    End Sub
End Class
