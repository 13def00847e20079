' Stand-in for the vendor's symbol data web service: a console program that hosts the update dialog's
' service contract at http://127.0.0.1:<port>/HyDrawDataService with BasicHttpBinding.
'   HyDrawDataServer.exe <server library root> <library name> [port]
' The port comes from the command line, else from the Port setting in HyDrawDataServer.exe.config.
Imports System.Configuration
Imports System.ServiceModel
Imports Hydraw_UpdateLibrary.HyDrawDataService

Module Program
    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("Usage: HyDrawDataServer.exe <server library root> <library name> [port]")
            Return 2
        End If
        Dim port As Integer = CInt(If(args.Length > 2, args(2), ConfigurationManager.AppSettings("Port")))
        Dim host As ServiceHost = Start(args(0), args(1), port)
        Console.WriteLine("Serving " & args(1) & " from " & args(0) & " at " & host.BaseAddresses(0).ToString())
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function

    ''' <summary>Opens the service on 127.0.0.1 at the port, over the library root.</summary>
    Public Function Start(ByVal root As String, ByVal libraryName As String, ByVal port As Integer) As ServiceHost
        Dim host As New ServiceHost(New SymbolDataService(root, libraryName), New Uri("http://127.0.0.1:" & port & "/HyDrawDataService"))
        Dim binding As New BasicHttpBinding()
        binding.MaxReceivedMessageSize = Integer.MaxValue
        binding.ReaderQuotas = Xml.XmlDictionaryReaderQuotas.Max
        host.AddServiceEndpoint(GetType(IHyDrawDataService), binding, "")
        host.Open()
        Return host
    End Function
End Module
