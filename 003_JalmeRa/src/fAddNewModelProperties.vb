Imports VestLocalization

''' <summary>Enters a new model. (Filled by the linked-models issue.)</summary>
Public Class fAddNewModelProperties
    Inherits System.Windows.Forms.Form

    Private Shared oResManager As ResManager
    Public NewModelID As Integer

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    Public Sub New(ByVal applicationID As Integer, ByVal componentTypeName As String, ByVal isSubSystem As Boolean)
    End Sub
End Class
