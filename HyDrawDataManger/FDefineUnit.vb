' Lets the user pick, for one unit category, a metric and an imperial unit from the units the
' general database lists. The constructor builds the controls in code, lists the categories and
' selects one. That selection raises SelectedIndexChanged, which fills both unit lists and
' preselects the unit each system uses now. OK stores each unit chosen. Captions are localized
' only if SetResourceManager was called before the form is created.
Imports VestLocalization
Imports HyDrawSystem

''' <summary>
''' Chooses the unit of a unit category, for the metric and for the imperial system, among the units
''' the general database lists for it. OK saves both choices.
''' </summary>
Public Class FDefineUnit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by all instances and set by SetResourceManager; while it is Nothing the English
    ''' captions set in the constructor stay.
    ''' </summary>
    Private Shared oResManager As ResManager
    Friend WithEvents LabelUnitCategory As New Label
    Friend WithEvents ComboUnitCategory As New ComboBox
    Friend WithEvents LabelMetric As New Label
    Friend WithEvents ComboMetricUnit As New ComboBox
    Friend WithEvents LabelImperial As New Label
    Friend WithEvents ComboImperialUnit As New ComboBox
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    ''' <param name="unitCategory">The category shown first; "" = the first one.</param>
    Public Sub New(ByVal unitCategory As String)
        Name = "FDefineUnit"
        Text = "Define Units"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(320, 150)
        LabelUnitCategory.Name = "LabelUnitCategory"
        LabelUnitCategory.Text = "Unit category"
        LabelUnitCategory.SetBounds(12, 15, 100, 20)
        ComboUnitCategory.Name = "ComboUnitCategory"
        ComboUnitCategory.SetBounds(118, 12, 190, 21)
        LabelMetric.Name = "LabelMetric"
        LabelMetric.Text = "Metric"
        LabelMetric.SetBounds(12, 45, 100, 20)
        ComboMetricUnit.Name = "ComboMetricUnit"
        ComboMetricUnit.SetBounds(118, 42, 190, 21)
        LabelImperial.Name = "LabelImperial"
        LabelImperial.Text = "Imperial"
        LabelImperial.SetBounds(12, 75, 100, 20)
        ComboImperialUnit.Name = "ComboImperialUnit"
        ComboImperialUnit.SetBounds(118, 72, 190, 21)
        ' DropDownList allows only listed entries, so each combo's Text is either an entry or "",
        ' which the OK handler relies on.
        For Each c As ComboBox In New ComboBox() {ComboUnitCategory, ComboMetricUnit, ComboImperialUnit}
            c.DropDownStyle = ComboBoxStyle.DropDownList
        Next
        ButtonOK.Name = "ButtonOK"
        ButtonOK.Text = "OK"
        ButtonOK.SetBounds(152, 113, 75, 25)
        ButtonCancel.Name = "ButtonCancel"
        ButtonCancel.Text = "Cancel"
        ' Cancel closes the modal dialog through its DialogResult alone; OK has none and sets the
        ' result in its click handler instead.
        ButtonCancel.DialogResult = DialogResult.Cancel
        ButtonCancel.SetBounds(233, 113, 75, 25)
        Controls.AddRange(New Control() {LabelUnitCategory, ComboUnitCategory, LabelMetric, ComboMetricUnit, LabelImperial, ComboImperialUnit, ButtonOK, ButtonCancel})
        AcceptButton = ButtonOK
        CancelButton = ButtonCancel
        ' Runs after every control is added and captioned, so the localization is given all of
        ' them.
        If oResManager IsNot Nothing Then oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)

        Using data As New HyDrawGenData("")
            ' Categories come from the unit system the data currently uses.
            For Each row As DataRow In data.GetUnitCategories(data.GetCurrentDataUnitType()).Rows
                ComboUnitCategory.Items.Add(row(0).ToString())
            Next
        End Using
        ' An empty or unknown category gives -1 and falls back to the first entry. With no
        ' categories the index stays -1, so the unit lists stay empty. Setting the index raises
        ' SelectedIndexChanged, which fills the unit lists.
        Dim index As Integer = ComboUnitCategory.FindStringExact(unitCategory)
        If index < 0 AndAlso ComboUnitCategory.Items.Count > 0 Then index = 0
        ComboUnitCategory.SelectedIndex = index
    End Sub

    Private Sub ComboUnitCategory_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboUnitCategory.SelectedIndexChanged
        Using data As New HyDrawGenData("")
            FillUnits(data, ComboMetricUnit, Utilities.EnumUnitType.Metric)
            FillUnits(data, ComboImperialUnit, Utilities.EnumUnitType.English)
        End Using
    End Sub

    ''' <summary>Lists the category's units of the system and selects the one chosen now.</summary>
    Private Sub FillUnits(ByVal data As HyDrawGenData, ByVal combo As ComboBox, ByVal unitType As Utilities.EnumUnitType)
        ' Cleared first so switching categories does not append to the previous category's units.
        combo.Items.Clear()
        For Each row As DataRow In data.GetUnits(ComboUnitCategory.Text, unitType).Rows
            combo.Items.Add(row(0).ToString())
        Next
        For Each row As DataRow In data.GetUnitCategories(unitType).Rows
            ' The row for this category gives the unit stored now. If that unit is not among the
            ' listed units, FindStringExact returns -1 and nothing is selected.
            If row("UnitCategory").ToString() = ComboUnitCategory.Text Then combo.SelectedIndex = combo.FindStringExact(row("Unit").ToString())
        Next
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' With no category nothing is saved. An empty unit list leaves that system's stored unit
        ' unchanged.
        If ComboUnitCategory.Text <> "" Then
            Using data As New HyDrawGenData("")
                If ComboMetricUnit.Text <> "" Then data.SetUnit(ComboUnitCategory.Text, Utilities.EnumUnitType.Metric, ComboMetricUnit.Text)
                If ComboImperialUnit.Text <> "" Then data.SetUnit(ComboUnitCategory.Text, Utilities.EnumUnitType.English, ComboImperialUnit.Text)
            End Using
        End If
        ' The dialog closes with OK even when nothing was saved.
        DialogResult = DialogResult.OK
    End Sub
End Class
