Imports VestLocalization

''' <summary>Imports model data from a spreadsheet. (Filled by the linked-models issue.)</summary>
Public Class ImportfromExcel
    Inherits System.Windows.Forms.Form

    Private Shared oResManager As ResManager
    Public NewModelCodeIDArray As Integer()

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    Public Sub New(ByVal applicationID As Integer, ByVal componentTypeName As String, ByVal calledFromLibraryManager As Boolean, ByVal linkAfterImport As Boolean)
    End Sub
End Class
