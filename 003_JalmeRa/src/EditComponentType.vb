Imports VestLocalization

''' <summary>Sets the component type of a folder's symbols. (Filled by the library manager issue.)</summary>
Public Class EditComponentType
    Inherits System.Windows.Forms.Form

    Private Shared oResManager As ResManager

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    Public Sub New(ByVal nodeID As Object, ByVal menuDatabasePath As String, ByVal isSubSystem As Boolean)
    End Sub
End Class
