Imports VestLocalization
Imports HyDrawLibraryManager_Utility

''' <summary>
''' The main window: one menu that opens each top-level window of the program. It creates the one
''' resource manager that every window receives through SetResourceManager.
''' </summary>
Public Class HyDrawLibraryManager
    Inherits System.Windows.Forms.Form

    Friend ReadOnly oResManager As New ResManager
    Friend WithEvents MainMenu As New MenuStrip
    Friend WithEvents mnuLibrary As New ToolStripMenuItem("Library")
    Friend WithEvents mnuRenameLibrary As New ToolStripMenuItem("Rename Library")
    Friend WithEvents mnuOptions As New ToolStripMenuItem("Options")
    Friend WithEvents mnuHelp As New ToolStripMenuItem("Help")
    Friend WithEvents mnuAbout As New ToolStripMenuItem("About HyDraw Library Manager")

    Public Sub New()
        Name = "HyDrawLibraryManager"
        Text = "HyDraw Library Manager"
        Size = New Size(640, 420)
        Icon = My.Resources.HLM2017_48
        BackgroundImage = My.Resources.HLM2018_Home_v170412
        mnuLibrary.Name = "mnuLibrary"
        mnuHelp.Name = "mnuHelp"
        mnuAbout.Name = "mnuAbout"
        mnuRenameLibrary.Name = "mnuRenameLibrary"
        mnuOptions.Name = "mnuOptions"
        mnuLibrary.DropDownItems.AddRange(New ToolStripItem() {mnuRenameLibrary, mnuOptions})
        mnuHelp.DropDownItems.Add(mnuAbout)
        MainMenu.Items.AddRange(New ToolStripItem() {mnuLibrary, mnuHelp})
        Controls.Add(MainMenu)
        MainMenuStrip = MainMenu
        oResManager.UpdateFromResourceFile(Controls, Text)
    End Sub

    ''' <summary>Options: the library list is read again when a library folder was changed.</summary>
    Private Sub mnuOptions_Click(sender As Object, e As EventArgs) Handles mnuOptions.Click
        JalmeRa.Settings.SetResourceManager(oResManager)
        Using f As New JalmeRa.Settings
            f.ShowDialog(Me)
            If f.IsDatabaseChanged Then MExplorer.myLibrary = New CLibraryList
        End Using
    End Sub

    Private Sub mnuRenameLibrary_Click(sender As Object, e As EventArgs) Handles mnuRenameLibrary.Click
        If MExplorer.oUtility Is Nothing Then MExplorer.oUtility = New CUtility
        If MExplorer.myLibrary Is Nothing Then MExplorer.myLibrary = New CLibraryList
        Using f As New FEditLibrary
            f.ShowDialog(Me)
            If f.IsOKClicked Then MExplorer.myLibrary = New CLibraryList
        End Using
    End Sub

    Private Sub mnuAbout_Click(sender As Object, e As EventArgs) Handles mnuAbout.Click
        Using f As New FAbout
            f.ShowDialog(Me)
        End Using
    End Sub
End Class
