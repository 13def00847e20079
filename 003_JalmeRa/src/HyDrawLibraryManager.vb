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
    Friend WithEvents mnuHelp As New ToolStripMenuItem("Help")
    Friend WithEvents mnuAbout As New ToolStripMenuItem("About HyDraw Library Manager")
    Friend WithEvents mnuUpdateLibrary As New ToolStripMenuItem("Update Library")

    Public Sub New()
        Name = "HyDrawLibraryManager"
        Text = "HyDraw Library Manager"
        Size = New Size(640, 420)
        Icon = My.Resources.HLM2017_48
        BackgroundImage = My.Resources.HLM2018_Home_v170412
        mnuLibrary.Name = "mnuLibrary"
        mnuHelp.Name = "mnuHelp"
        mnuAbout.Name = "mnuAbout"
        mnuUpdateLibrary.Name = "mnuUpdateLibrary"
        mnuLibrary.DropDownItems.Add(mnuUpdateLibrary)
        mnuHelp.DropDownItems.Add(mnuAbout)
        MainMenu.Items.AddRange(New ToolStripItem() {mnuLibrary, mnuHelp})
        Controls.Add(MainMenu)
        MainMenuStrip = MainMenu
        oResManager.UpdateFromResourceFile(Controls, Text)
    End Sub

    ''' <summary>Opens the online library update; while it is open, GetInstance gives Nothing and the item does nothing.</summary>
    Private Sub mnuUpdateLibrary_Click(sender As Object, e As EventArgs) Handles mnuUpdateLibrary.Click
        Hydraw_UpdateLibrary.UpdateLibrary.SetResourceManager(oResManager)
        Dim updateDialog As Hydraw_UpdateLibrary.UpdateLibrary = Hydraw_UpdateLibrary.UpdateLibrary.GetInstance()
        If updateDialog IsNot Nothing Then updateDialog.Show()
    End Sub

    Private Sub mnuAbout_Click(sender As Object, e As EventArgs) Handles mnuAbout.Click
        Using f As New FAbout
            f.ShowDialog(Me)
        End Using
    End Sub
End Class
