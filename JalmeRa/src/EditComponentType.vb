' Builds a fixed-size modal dialog entirely in code. On Load it fills the drop-down with component
' types, led by a None entry, and on OK it writes the chosen ID to one folder record through
' LibrariesData. Cancel, or Escape through CancelButton, closes it with DialogResult.Cancel and
' writes nothing.
Imports VestLocalization
Imports HyDrawDataManger

''' <summary>
''' Sets the component type of every symbol of one folder of a library's menu database; in the
''' sub-systems library it is the sub-system type. SetResourceManager must be called before an
''' instance is made.
''' </summary>
Public Class EditComponentType
    Inherits System.Windows.Forms.Form

    Private Shared oResManager As ResManager
    Private ReadOnly mvarNodeID As Integer
    Private ReadOnly mvarDatabasePath As String
    Private ReadOnly mvarIsSubSystem As Boolean
    Friend WithEvents LabelType As New Label
    Friend WithEvents ComboType As New ComboBox
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    ''' <param name="nodeID">The folder's NodeID (the tree node's Tag).</param>
    Public Sub New(ByVal nodeID As Object, ByVal menuDatabasePath As String, ByVal isSubSystem As Boolean)
        ' CInt on the Object tag throws if the tag cannot be converted to a number, so a bad node
        ' fails here, before the rest of the form is set up.
        mvarNodeID = CInt(nodeID)
        mvarDatabasePath = menuDatabasePath
        mvarIsSubSystem = isSubSystem
        Name = "EditComponentType"
        Text = oResManager.GetString(If(isSubSystem, "EditSubSystemType", "EditComponentType"))
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 76)
        LabelType.Name = "LabelType"
        LabelType.Text = oResManager.GetString(If(isSubSystem, "SubSystemType", "ComponentType"))
        LabelType.SetBounds(12, 15, 110, 20)
        ComboType.Name = "ComboType"
        ComboType.DropDownStyle = ComboBoxStyle.DropDownList
        ComboType.SetBounds(125, 12, 223, 21)
        ButtonOK.Name = "ButtonOK"
        ButtonOK.Text = "OK"
        ButtonOK.SetBounds(192, 44, 75, 23)
        ButtonCancel.Name = "ButtonCancel"
        ButtonCancel.Text = "Cancel"
        ' This property alone makes Cancel close the modal dialog. OK has no DialogResult of its
        ' own, so only its click handler closes it, and only after the save has run.
        ButtonCancel.DialogResult = DialogResult.Cancel
        ButtonCancel.SetBounds(273, 44, 75, 23)
        Controls.AddRange(New Control() {LabelType, ComboType, ButtonOK, ButtonCancel})
        AcceptButton = ButtonOK
        CancelButton = ButtonCancel
        ' Runs after Controls.AddRange, so all four controls are already in Controls when their
        ' text is replaced from the resources.
        oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    ''' <summary>Lists the types of every application, with "None" (0).</summary>
    Private Sub EditComponentType_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim oGen As New HyDrawGenData(String.Empty)
        ' Application ID 0 lists types across all applications, and WithNone puts (None, 0) first.
        ' A DropDownList bound this way starts on that first row, so pressing OK without choosing
        ' sets the folder's type to 0.
        ComboType.DataSource = EditSymbolProperties.WithNone(oGen.GetComponentTypes(0, mvarIsSubSystem, 0), oResManager.GetString("None"))
        oGen.Dispose()
        ComboType.DisplayMember = "ComponentType"
        ComboType.ValueMember = "ComponentTypeID"
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Dim oLibData As New LibrariesData(mvarDatabasePath, String.Empty)
        ' SelectedValue holds the ComponentTypeID column only because ValueMember was set on Load.
        oLibData.UpdateFolderComponentTypeID(mvarNodeID, CInt(ComboType.SelectedValue))
        oLibData.Dispose()
        DialogResult = DialogResult.OK
    End Sub
End Class
