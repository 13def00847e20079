Imports VestLocalization

''' <summary>The details of a symbol of the local library: its file, type, place and dates, and who changed it last.</summary>
Public Class LinkLabelDetails
    Inherits System.Windows.Forms.Form

    Private ReadOnly values() As String
    Friend WithEvents PanelDetails As New TableLayoutPanel
    Friend WithEvents ButtonClose As New Button

    ''' <param name="modifiedBy">Who changed it last, as shown: None, User or Vest.</param>
    ''' <param name="modifier">The stored ModifiedBy value; "NONE" when nobody changed it.</param>
    ''' <param name="vestModified">The date of the vendor's change as text, or "NONE".</param>
    Public Sub New(ByVal modifiedBy As String, ByVal dateModified As Date, ByVal modifier As String, ByVal symbolFileName As String, ByVal compType As String, ByVal symbolLocation As String, ByVal vestModified As String, ByVal dateCreated As Date)
        values = New String() {symbolFileName, compType, symbolLocation, dateCreated.ToString(), dateModified.ToString(), If(modifier = "NONE" OrElse modifier = modifiedBy, modifiedBy, modifiedBy & " (" & modifier & ")"), vestModified}
        Name = "LinkLabelDetails"
        Text = "Symbol Details"
        DetailsForm.Lay(Me, PanelDetails, ButtonClose, New String() {"Symbol file", "Component type", "Location", "Date created", "Date modified", "Modified by", "Vest modified"})
    End Sub

    ''' <summary>Shows the values given to the constructor.</summary>
    Public Sub EnterValues()
        DetailsForm.Fill(PanelDetails, values)
    End Sub
End Class

''' <summary>The layout the two details dialogs share: a caption and a value per row, and a Close button.</summary>
Friend Module DetailsForm
    Friend Sub Lay(ByVal form As Form, ByVal panel As TableLayoutPanel, ByVal closeButton As Button, ByVal captions() As String)
        form.FormBorderStyle = FormBorderStyle.FixedToolWindow
        form.StartPosition = FormStartPosition.Manual
        form.ClientSize = New Size(420, 40 + 24 * captions.Length + 60)
        panel.Name = "PanelDetails"
        panel.SetBounds(8, 8, 404, 24 * captions.Length + 60)
        panel.ColumnCount = 2
        panel.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 120))
        panel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        For i As Integer = 0 To captions.Length - 1
            panel.Controls.Add(New Label With {.Name = "Caption" & i, .Text = captions(i), .AutoSize = True})
            panel.Controls.Add(New Label With {.Name = "Value" & i, .AutoSize = True, .MaximumSize = New Size(276, 0)})
        Next
        closeButton.Name = "ButtonClose"
        closeButton.Text = "Close"
        closeButton.DialogResult = DialogResult.Cancel
        closeButton.SetBounds(337, form.ClientSize.Height - 33, 75, 25)
        form.Controls.AddRange(New Control() {panel, closeButton})
        form.CancelButton = closeButton
        Dim res As New ResManager
        Dim caption As String = form.Text
        res.UpdateFromResourceFile(form.Controls, caption)
        form.Text = caption
    End Sub

    Friend Sub Fill(ByVal panel As TableLayoutPanel, ByVal values() As String)
        For i As Integer = 0 To values.Length - 1
            panel.Controls("Value" & i).Text = values(i)
        Next
    End Sub
End Module
