Imports VestLocalization

''' <summary>Links existing models to a symbol. (Filled by the linked-models issue.)</summary>
Public Class AddSymbolDataLink
    Inherits System.Windows.Forms.Form

    Private Shared oResManager As ResManager

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    Public Sub New(ByVal applicationName As String, ByVal libraryName As String, ByVal componentTypeName As String, ByVal drawingName As String, ByVal isSubSystem As Boolean)
    End Sub
End Class
