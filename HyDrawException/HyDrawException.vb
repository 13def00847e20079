Imports System.ServiceModel
Imports VestLocalization

''' <summary>Tells the user, in a message box, why a call to the symbol data service failed.</summary>
Public Class HyDrawException

    Private ReadOnly oResManager As New ResManager

    ''' <param name="ex">The error the service call gave.</param>
    ''' <param name="isCritical">True shows the message as a critical error, False as a warning.</param>
    ''' <param name="owner">The window the message belongs to.</param>
    Public Sub ProcessServiceException(ByVal ex As System.Exception, ByVal isCritical As Boolean, ByVal owner As IWin32Window)
        Dim text As String
        If TypeOf ex Is EndpointNotFoundException OrElse TypeOf ex Is TimeoutException OrElse TypeOf ex Is CommunicationException AndAlso TypeOf ex.InnerException Is Net.WebException Then
            text = oResManager.GetString("TheSymbolDataServiceCouldNotBeReached")
        ElseIf TypeOf ex Is FaultException Then
            text = oResManager.GetString("TheSymbolDataServiceReportedAnError")
        Else
            text = oResManager.GetString("TheSymbolDataServiceCallFailed")
        End If
        MessageBox.Show(owner, text & Environment.NewLine & ex.Message, oResManager.GetString("HydrawUpdateSymbolLibrary"), MessageBoxButtons.OK, If(isCritical, MessageBoxIcon.Error, MessageBoxIcon.Warning))
    End Sub
End Class
