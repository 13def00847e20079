''' <summary>Shows and edits the properties of one model. (Filled by the linked-models issue.)</summary>
Public Class EditModelProperties
    Inherits System.Windows.Forms.UserControl

    Public oReturnModelData As New HyDrawSystem.Properties
    Public Property AccessoriesGridVisible As Boolean
    Public Property TypeGridVisible As Boolean

    Public Sub Clear()
    End Sub

    Public Sub ShowModelProperties(ByVal modelCode As String)
    End Sub

    Public Function SaveModel(ByVal modelCodeID As Integer, ByVal showPromptForRequiredData As Boolean) As Boolean
        Return False
    End Function

    Public Function SaveAsNewModel(ByRef newModelCodeID As Integer) As Boolean
        Return False
    End Function

    Public Function IsAnyChange() As Boolean
        Return False
    End Function
End Class
