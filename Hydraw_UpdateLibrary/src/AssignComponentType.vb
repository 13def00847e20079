Imports VestLocalization

''' <summary>
''' Asks which local component type each server component type unknown here stands for. Each row
''' shows a server type name and a list of the local types of the same application; a local type of
''' the same name is chosen first. OK writes the choices into the map (key: server type name, item:
''' local ComponentTypeID).
''' </summary>
Public Class AssignComponentType
    Inherits System.Windows.Forms.Form

    Private Shared oResManager As ResManager
    Friend WithEvents LabelMessage As New Label
    Friend WithEvents PanelTypes As New TableLayoutPanel
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    Public Sub New()
        Name = "AssignComponentType"
        Text = "Assign Component Types"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(460, 300)
        LabelMessage.Name = "LabelMessage"
        LabelMessage.SetBounds(12, 12, 436, 36)
        LabelMessage.Text = "These component types of the online library are not in your data. Choose the component type each one stands for."
        PanelTypes.Name = "PanelTypes"
        PanelTypes.SetBounds(12, 54, 436, 200)
        PanelTypes.AutoScroll = True
        PanelTypes.ColumnCount = 2
        PanelTypes.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        PanelTypes.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        ButtonOK.Name = "ButtonOK"
        ButtonOK.Text = "OK"
        ButtonOK.DialogResult = DialogResult.OK
        ButtonOK.SetBounds(292, 264, 75, 25)
        ButtonCancel.Name = "ButtonCancel"
        ButtonCancel.Text = "Cancel"
        ButtonCancel.DialogResult = DialogResult.Cancel
        ButtonCancel.SetBounds(373, 264, 75, 25)
        Controls.AddRange(New Control() {LabelMessage, PanelTypes, ButtonOK, ButtonCancel})
        AcceptButton = ButtonOK
        CancelButton = ButtonCancel
        If oResManager IsNot Nothing Then oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    ''' <param name="assignedTypes">Receives the choices: key = server type name, item = local ComponentTypeID.</param>
    ''' <param name="applicationID">1 Hydraulic, 2 Pneumatic, 3 Electrical.</param>
    ''' <param name="serverTypeNames">The server type names to assign.</param>
    ''' <returns>False when the user cancels; nothing is assigned then.</returns>
    Public Function AssignComponentTypes(ByVal assignedTypes As Collection, ByVal applicationID As Integer, ByVal serverTypeNames As Collection) As Boolean
        Dim localTypes As DataTable
        Using data As New HyDrawDataManger.HyDrawGenData("")
            localTypes = data.GetComponentTypes(applicationID, False, 0)
        End Using
        Dim choices As New Dictionary(Of String, ComboBox)
        For Each serverType As String In serverTypeNames
            Dim choice As New ComboBox With {.Name = "Type" & choices.Count, .DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill}
            choice.DataSource = localTypes.Copy()
            choice.DisplayMember = "ComponentType"
            choice.ValueMember = "ComponentTypeID"
            PanelTypes.Controls.Add(New Label With {.Text = serverType, .AutoSize = True, .Anchor = AnchorStyles.Left})
            PanelTypes.Controls.Add(choice)
            choices.Add(serverType, choice)
        Next
        AddHandler Shown, Sub()
                              For Each pair As KeyValuePair(Of String, ComboBox) In choices
                                  Dim same As Integer = pair.Value.FindStringExact(pair.Key)
                                  If same >= 0 Then pair.Value.SelectedIndex = same
                              Next
                          End Sub
        If ShowDialog() <> DialogResult.OK Then Return False
        For Each pair As KeyValuePair(Of String, ComboBox) In choices
            If pair.Value.SelectedValue Is Nothing Then Return False
            If Not assignedTypes.Contains(pair.Key) Then assignedTypes.Add(CInt(pair.Value.SelectedValue), pair.Key)
        Next
        Return True
    End Function
End Class
