' Tests the About box, opening it from the main menu, how CUtility saves and reloads its three
' paths, when those paths count as valid, and text lookup and form localization by ResManager.
' Tests that touch CUtility run inside a TestHome, so their config file is written under that
' temporary folder.
Imports HyDrawLibraryManager_Utility
Imports VestLocalization

Public Class StartTests

    <Fact>
    Public Sub AboutShowsBuildAndVersionOfCUtility()
        Using New TestHome()
            Using f As New JalmeRa.FAbout()
                f.Show()
                ' Processes pending window messages before the labels are read.
                Application.DoEvents()
                Assert.Equal("Build: HLM2018.0.1.4", f.LblBuild.Text)
                ' The bitness part accepts either 32 or 64, whichever the test process runs as.
                Assert.Matches("^Version: HLM2018 SP1 - CAD \((32|64) Bit\)$", f.LblVersion.Text)
                f.Close()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub MainWindowOpensAboutFromItsMenu()
        Using New TestHome()
            Using main As New JalmeRa.HyDrawLibraryManager()
                main.Show()
                Dim shown As Form = Nothing
                ' The handler records the About box and closes it as soon as Idle finds it open.
                AddHandler Application.Idle, Sub()
                                                 For Each f As Form In Application.OpenForms
                                                     If TypeOf f Is JalmeRa.FAbout Then shown = f : f.Close() : Exit For
                                                 Next
                                             End Sub
                main.mnuAbout.PerformClick()
                ' The About box must already have been seen when the click returns, so it was
                ' shown modally and the Idle handler ran during the click.
                Assert.NotNull(shown)
                main.Close()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PathsSavedThroughCUtilityAreReadBackFromConfigXml()
        Using home As New TestHome()
            Dim first As New CUtility()
            first.DataPath = "/data/lib"
            first.SymbolLibraryPath = "/symbols"
            first.SubSystemDataPath = "/subsystems"
            Dim configFile As String = first.ConfigFile
            Assert.StartsWith(home.Folder, configFile)
            Assert.Contains("<SymbolLibraryPath>/symbols</SymbolLibraryPath>", File.ReadAllText(configFile))
            ' A second instance has to read the paths back from the config file.
            Dim second As New CUtility()
            Assert.Equal("/data/lib", second.DataPath)
            Assert.Equal("/symbols", second.SymbolLibraryPath)
            Assert.Equal("/subsystems", second.SubSystemDataPath)
        End Using
    End Sub

    <Fact>
    Public Sub LibraryPathsAreValidOnlyWhenAllThreeFoldersExist()
        Using home As New TestHome()
            Dim u As New CUtility()
            ' In a fresh home no paths are saved, so the paths are not valid.
            Assert.False(u.IsValidLibraryPaths())
            u.DataPath = home.Folder
            u.SymbolLibraryPath = home.Folder
            u.SubSystemDataPath = Path.Combine(home.Folder, "missing")
            Assert.False(u.IsValidLibraryPaths())
            u.SubSystemDataPath = home.Folder
            Assert.True(u.IsValidLibraryPaths())
        End Using
    End Sub

    <Fact>
    Public Sub AConfigThatCannotBeReadLeavesThePathsEmpty()
        Using home As New TestHome()
            ' Creates a directory where the config file would be, so reading the config fails.
            Directory.CreateDirectory(Path.Combine(home.Folder, ".config", "ExampleCo", "HyDraw Library Manager 2018", "Config.xml"))
            Dim u As New CUtility()
            Assert.Null(u.DataPath)
            Assert.False(u.IsValidLibraryPaths())
        End Using
    End Sub

    <Fact>
    Public Sub ResManagerGivesEnglishTextAndLocalizesAForm()
        Dim res As New ResManager()
        Assert.Equal("Folder name already exists. Enter a different name.", res.GetString("FolderNameAlreadyExistsEnterADifferentName"))
        ' An unknown key gives back the key itself.
        Assert.Equal("NoSuchKey", res.GetString("NoSuchKey"))
        Using main As New JalmeRa.HyDrawLibraryManager()
            Dim caption As String = "x"
            ' The caption is passed ByRef and replaced with the localized window title.
            res.UpdateFromResourceFile(main.Controls, caption)
            Assert.Equal("HyDraw Library Manager", caption)
            Assert.Equal("&Help", main.mnuHelp.Text)
        End Using
    End Sub
End Class
