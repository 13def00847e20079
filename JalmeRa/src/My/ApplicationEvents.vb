Namespace My
    Partial Friend Class MyApplication
        ''' <summary>Asks for the library folders at start-up while the saved ones are not valid.</summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If Not New HyDrawLibraryManager_Utility.CUtility().IsValidLibraryPaths() Then
                fSetLibraryPath.SetResourceManager(New VestLocalization.ResManager)
                Using f As New fSetLibraryPath
                    f.ShowDialog()
                End Using
                ' Without valid folders the program does not start.
                e.Cancel = Not New HyDrawLibraryManager_Utility.CUtility().IsValidLibraryPaths()
            End If
        End Sub
    End Class
End Namespace
