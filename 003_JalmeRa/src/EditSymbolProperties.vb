Imports VestLocalization

''' <summary>Edits a symbol's component type. (Filled by the library manager issue.)</summary>
Public Class EditSymbolProperties
    Inherits System.Windows.Forms.Form

    Private Shared oResManager As ResManager

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    Public Sub New(ByVal drawingName As String, ByVal menuDatabasePath As String, ByVal libraryID As Integer, ByVal isSubSystem As Boolean)
    End Sub
End Class
