' Stand-in for the DC valve symbol builder (HyDrawLibraryManager_DCBuilder.CSymbolBuilder), which builds
' a valve symbol in Visio and adds it to a library folder. Visio is a host program that cannot run
' here, so the builder cannot start: ClassInitialise throws, and the caller reports that Visio is needed.

Public Class CSymbolBuilder
    Public Property AccessCode As String
    Public Property HyDrawExplorerHwndLng As Integer
    Public Property IsOkClicked As Boolean
    Public Property CalledApplication As String

    Public Sub ClassInitialise(ByVal nodeID As Object, ByVal libraryDatabasePath As String, ByVal libraryName As String)
        Throw New NotSupportedException("Visio is not available.")
    End Sub
End Class
