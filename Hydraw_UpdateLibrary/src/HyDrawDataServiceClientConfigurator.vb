Imports System.ServiceModel

''' <summary>
''' Builds a client of the symbol data service from the setting HyDrawDataServiceAddress
''' (My.Settings; the shipped value points at this machine). Each call gives a new client.
''' </summary>
Public Class HyDrawDataServiceClientConfigurator
    Public Shared ReadOnly Property GetConfiguredClient As HyDrawDataService.HyDrawDataServiceClient
        Get
            Dim binding As New BasicHttpBinding()
            binding.MaxReceivedMessageSize = Integer.MaxValue
            binding.ReaderQuotas = Xml.XmlDictionaryReaderQuotas.Max
            Return New HyDrawDataService.HyDrawDataServiceClient(binding, New EndpointAddress(My.Settings.HyDrawDataServiceAddress))
        End Get
    End Property
End Class
