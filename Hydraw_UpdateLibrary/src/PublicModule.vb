''' <summary>
''' State shared by the update dialog, its Compare dialog and PublicFunctions: the outcome of the last
''' service call, the caller's identity sent with each request, the new symbols found by the last
''' check, and the symbols the last replace took care of.
''' </summary>
Public Module PublicModule
    Public ExceptionOccurred As Boolean
    Public ServiceEx As System.Exception
    Public HyDrawSerialNo As String = String.Empty
    Public DiskID As String = String.Empty
    Public NewsymbolDT As New DataTable("NewSymbolsDT")
    ''' <summary>Non-zero once a replace (from the list or from Compare) has saved a symbol.</summary>
    Public RepCount As Integer
    ''' <summary>The symbols the last replace saved, so the dialog can take them off its list.</summary>
    Public RepDrNameColl As New List(Of String)

    ''' <summary>Writes a line about the service client to the trace output.</summary>
    Public Sub log(ByVal message As String)
        Trace.WriteLine(DateTime.Now.ToString("s") & " UpdateLibrary: " & message)
    End Sub
End Module
