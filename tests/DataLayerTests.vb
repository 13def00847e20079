' Checks that a freshly built starter library passes CUtility's path check and that CLibraryList
' lists two libraries, the first Miscellaneous Symbols with an existing database file.
Imports HyDrawDataManger

Public Class DataLayerTests

    <Fact>
    Public Sub StarterLibraryIsValidAndListsItsLibraries()
        Using home As New TestHome()
            Dim starter As New StarterLibrary(home)
            Assert.True(New HyDrawLibraryManager_Utility.CUtility().IsValidLibraryPaths())
            Dim libraries As New JalmeRa.CLibraryList()
            Assert.Equal(2, libraries.GetCount)
            Assert.Equal("Miscellaneous Symbols", libraries.GetLibraryName(0))
            Assert.True(File.Exists(libraries.GetDatabasePath(0).Replace("\"c, "/"c)))
        End Using
    End Sub
End Class
