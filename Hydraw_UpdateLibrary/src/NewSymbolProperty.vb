''' <summary>The details of a symbol of the online library that the local library does not have yet.</summary>
Public Class NewSymbolProperty
    Inherits System.Windows.Forms.Form

    Private ReadOnly values() As String
    Friend WithEvents PanelDetails As New TableLayoutPanel
    Friend WithEvents ButtonClose As New Button

    Public Sub New(ByVal dateCreated As Date, ByVal symbolFileName As String, ByVal compType As String, ByVal symbolLocation As String)
        values = New String() {symbolFileName, compType, symbolLocation, dateCreated.ToString()}
        Name = "NewSymbolProperty"
        Text = "New Symbol Details"
        DetailsForm.Lay(Me, PanelDetails, ButtonClose, New String() {"Symbol file", "Component type", "Location", "Date created"})
    End Sub

    Public Sub EnterValues()
        DetailsForm.Fill(PanelDetails, values)
    End Sub
End Class
