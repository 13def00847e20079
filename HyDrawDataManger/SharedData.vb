''' <summary>Types shared by the data classes.</summary>
Public Class SharedData

    ''' <summary>An error, warning or information message of a data operation.</summary>
    Public Class ErrWarnInfoClass
    End Class
End Class
