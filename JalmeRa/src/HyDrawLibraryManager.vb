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
    Friend WithEvents mnuLibraryManager As New ToolStripMenuItem("Library Manager")
    Friend WithEvents mnuSubSystems As New ToolStripMenuItem("Sub-systems Library")
    Friend WithEvents mnuSetLibraryPath As New ToolStripMenuItem("Set Library Path")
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
        mnuRenameLibrary.Name = "mnuRenameLibrary"
        mnuOptions.Name = "mnuOptions"
        mnuUpdateLibrary.Name = "mnuUpdateLibrary"
        mnuHelp.DropDownItems.Add(mnuAbout)
        mnuLibraryManager.Name = "mnuLibraryManager"
        mnuSubSystems.Name = "mnuSubSystems"
        mnuSetLibraryPath.Name = "mnuSetLibraryPath"
        mnuLibrary.DropDownItems.AddRange(New ToolStripItem() {mnuLibraryManager, mnuSubSystems, mnuSetLibraryPath, mnuRenameLibrary, mnuOptions, mnuUpdateLibrary})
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
        MExplorer.oUtility = New CUtility
        MExplorer.myLibrary = New CLibraryList
        Using f As New FEditLibrary
            f.ShowDialog(Me)
            If f.IsOKClicked Then MExplorer.myLibrary = New CLibraryList
        End Using
    End Sub

    ''' <summary>The Library Manager on the symbol libraries, or on the sub-systems library.</summary>
    Private Sub mnuLibraryManager_Click(sender As Object, e As EventArgs) Handles mnuLibraryManager.Click, mnuSubSystems.Click
        MExplorer.oUtility = New CUtility
        MExplorer.myLibrary = New CLibraryList
        ComponentLibraryManager.SetResourceManager(oResManager)
        ' The sub-systems library is opened by the name the window falls back to, so that its library ID is known.
        Using f As New ComponentLibraryManager(False, If(sender Is mnuSubSystems, "Subsystems", ""), sender Is mnuSubSystems)
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub mnuSetLibraryPath_Click(sender As Object, e As EventArgs) Handles mnuSetLibraryPath.Click
        fSetLibraryPath.SetResourceManager(oResManager)
        Using f As New fSetLibraryPath
            f.ShowDialog(Me)
        End Using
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
