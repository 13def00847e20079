' Builds a modal dialog in code that shows one symbol's name and application read-only and lets
' the user change only its component type. Load finds the symbol's row by drawing name in the menu
' database at the given path, turns the application ID into a name, and binds that application's
' types with a leading None entry. OK writes the selected type ID back, keyed by the same drawing
' name. WithNone is shared with the folder-level type dialog.
Imports VestLocalization
Imports HyDrawDataManger

''' <summary>
''' Shows a symbol's row in a library's menu database (its name, application and component type) and
''' saves the component type the user picks; in the sub-systems library it is the sub-system type.
''' SetResourceManager must be called before an instance is made.
''' </summary>
Public Class EditSymbolProperties
    Inherits System.Windows.Forms.Form

    Private Shared oResManager As ResManager
    Private ReadOnly mvarDrawingName As String
    Private ReadOnly mvarDatabasePath As String
    Private ReadOnly mvarIsSubSystem As Boolean
    Friend WithEvents LabelSymbol As New Label
    Friend WithEvents TextSymbol As New TextBox
    Friend WithEvents LabelApplication As New Label
    Friend WithEvents TextApplication As New TextBox
    Friend WithEvents LabelType As New Label
    Friend WithEvents ComboType As New ComboBox
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    ''' <param name="libraryID">The library's ID; the symbol's row is found through its database path.</param>
    Public Sub New(ByVal drawingName As String, ByVal menuDatabasePath As String, ByVal libraryID As Integer, ByVal isSubSystem As Boolean)
        mvarDrawingName = drawingName
        mvarDatabasePath = menuDatabasePath
        mvarIsSubSystem = isSubSystem
        Name = "EditSymbolProperties"
        Text = oResManager.GetString(If(isSubSystem, "EditSubSystemType", "EditComponentType"))
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 130)
        LabelSymbol.Name = "LabelSymbol"
        LabelSymbol.Text = "Symbol"
        LabelSymbol.SetBounds(12, 15, 110, 20)
        TextSymbol.Name = "TextSymbol"
        ' Read-only because the drawing name is the key the save uses, so it cannot be changed
        ' here.
        TextSymbol.ReadOnly = True
        TextSymbol.Text = drawingName
        TextSymbol.SetBounds(125, 12, 223, 20)
        LabelApplication.Name = "LabelApplication"
        LabelApplication.Text = "Application"
        LabelApplication.SetBounds(12, 42, 110, 20)
        TextApplication.Name = "TextApplication"
        TextApplication.ReadOnly = True
        TextApplication.SetBounds(125, 39, 223, 20)
        LabelType.Name = "LabelType"
        LabelType.Text = oResManager.GetString(If(isSubSystem, "SubSystemType", "ComponentType"))
        LabelType.SetBounds(12, 69, 110, 20)
        ComboType.Name = "ComboType"
        ComboType.DropDownStyle = ComboBoxStyle.DropDownList
        ComboType.SetBounds(125, 66, 223, 21)
        ButtonOK.Name = "ButtonOK"
        ButtonOK.Text = "OK"
        ButtonOK.SetBounds(192, 98, 75, 23)
        ButtonCancel.Name = "ButtonCancel"
        ButtonCancel.Text = "Cancel"
        ButtonCancel.DialogResult = DialogResult.Cancel
        ButtonCancel.SetBounds(273, 98, 75, 23)
        Controls.AddRange(New Control() {LabelSymbol, TextSymbol, LabelApplication, TextApplication, LabelType, ComboType, ButtonOK, ButtonCancel})
        AcceptButton = ButtonOK
        CancelButton = ButtonCancel
        oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    ''' <summary>Lists the types of the symbol's application, with "None" (0), and selects the symbol's type.</summary>
    Private Sub EditSymbolProperties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim oLibData As New LibrariesData(mvarDatabasePath, String.Empty)
        Dim dt As DataTable = oLibData.GetSymbolDetailsByDrawingName(mvarDrawingName)
        oLibData.Dispose()
        Dim applicationID As Integer = 0
        Dim componentTypeID As Integer = 0
        ' When no row matches the drawing name, both IDs stay 0. The type list is then not
        ' narrowed to one application, and the None entry ends up selected.
        If dt.Rows.Count > 0 Then
            ' Each value from the row becomes an Integer here. The application ID also feeds the
            ' read-only application name shown below.
            applicationID = dt.Rows(0)("ApplicationID")
            componentTypeID = dt.Rows(0)("ComponentTypeID")
        End If
        Dim oGen As New HyDrawGenData(String.Empty)
        TextApplication.Text = oGen.GetApplicationName(applicationID)
        ComboType.DataSource = WithNone(oGen.GetComponentTypes(applicationID, mvarIsSubSystem, componentTypeID), oResManager.GetString("None"))
        oGen.Dispose()
        ComboType.DisplayMember = "ComponentType"
        ComboType.ValueMember = "ComponentTypeID"
        ' Runs after ValueMember is set, so the value is matched against ComponentTypeID. A type
        ' of 0 selects the None row that WithNone inserted.
        ComboType.SelectedValue = componentTypeID
    End Sub

    ''' <summary>Puts the row (noneText, 0) first in a table of component types.</summary>
    Friend Shared Function WithNone(ByVal types As DataTable, ByVal noneText As String) As DataTable
        ' Fills the columns by position, so the table's first column must be the display text and
        ' its second the ID, matching the DisplayMember and ValueMember that both callers set. The
        ' row goes into the given table itself, which is then returned: for rows (Pump, 5) and
        ' (Valve, 7) the result is (None, 0), (Pump, 5), (Valve, 7).
        Dim none As DataRow = types.NewRow
        none(0) = noneText
        none(1) = 0
        types.Rows.InsertAt(none, 0)
        Return types
    End Function

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Dim oLibData As New LibrariesData(mvarDatabasePath, String.Empty)
        ' Writes to the database whose path was given to the constructor, keyed by drawing name.
        ' Choosing None stores 0.
        oLibData.UpdateComponentTypeID(mvarDrawingName, CInt(ComboType.SelectedValue))
        oLibData.Dispose()
        DialogResult = DialogResult.OK
    End Sub
End Class
