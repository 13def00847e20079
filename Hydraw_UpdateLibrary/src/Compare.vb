Imports VestLocalization

''' <summary>
''' Shows each chosen symbol as the local library has it and as the online library has it, side by
''' side, and replaces the local one on request. Replaced symbols are counted in RepCount and listed in
''' RepDrNameColl for the update dialog to take off its list.
''' </summary>
Public Class Compare
    Inherits System.Windows.Forms.Form

    Private Shared oResManager As ResManager
    Private ReadOnly symbolLibraryPath As String
    Private ReadOnly symbols As List(Of HyDrawDataService.ImageData)
    Friend WithEvents ListSymbols As New ListBox
    Friend WithEvents LabelLocal As New Label
    Friend WithEvents LabelServer As New Label
    Friend WithEvents PictureLocal As New PictureBox
    Friend WithEvents PictureServer As New PictureBox
    Friend WithEvents ButtonReplace As New Button
    Friend WithEvents ButtonClose As New Button

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    ''' <param name="symbolLibraryPath">The library's Symbols folder.</param>
    ''' <param name="selectedSymbols">The symbols to compare.</param>
    ''' <param name="allSymbols">Every symbol of the last check.</param>
    ''' <param name="libraryName">The library, shown in the caption.</param>
    Public Sub New(ByVal symbolLibraryPath As String, ByVal selectedSymbols As List(Of HyDrawDataService.ImageData), ByVal allSymbols As ComponentModel.BindingList(Of HyDrawDataService.ImageData), ByVal libraryName As String)
        Me.symbolLibraryPath = symbolLibraryPath
        symbols = selectedSymbols
        RepCount = 0
        RepDrNameColl = New List(Of String)
        Name = "Compare"
        Text = "Compare Symbols"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(700, 330)
        ListSymbols.Name = "ListSymbols"
        ListSymbols.SetBounds(12, 12, 160, 270)
        LabelLocal.Name = "LabelLocal"
        LabelLocal.Text = "My symbol"
        LabelLocal.SetBounds(184, 12, 250, 18)
        LabelServer.Name = "LabelServer"
        LabelServer.Text = "Online symbol"
        LabelServer.SetBounds(442, 12, 250, 18)
        PictureLocal.SetBounds(184, 34, 250, 248)
        PictureServer.SetBounds(442, 34, 250, 248)
        For Each p As PictureBox In New PictureBox() {PictureLocal, PictureServer}
            p.BorderStyle = BorderStyle.FixedSingle
            p.SizeMode = PictureBoxSizeMode.Zoom
        Next
        ButtonReplace.Name = "ButtonReplace"
        ButtonReplace.Text = "Replace"
        ButtonReplace.SetBounds(532, 294, 75, 25)
        ButtonClose.Name = "ButtonClose"
        ButtonClose.Text = "Close"
        ButtonClose.DialogResult = DialogResult.Cancel
        ButtonClose.SetBounds(613, 294, 75, 25)
        Controls.AddRange(New Control() {ListSymbols, LabelLocal, LabelServer, PictureLocal, PictureServer, ButtonReplace, ButtonClose})
        CancelButton = ButtonClose
        If oResManager IsNot Nothing Then oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)
        Text = Text & " - " & libraryName
        For Each symbol As HyDrawDataService.ImageData In symbols
            ListSymbols.Items.Add(symbol.DrawingName)
        Next
        If ListSymbols.Items.Count > 0 Then ListSymbols.SelectedIndex = 0
    End Sub

    Private ReadOnly Property Current As HyDrawDataService.ImageData
        Get
            If ListSymbols.SelectedIndex < 0 Then Return Nothing
            Return symbols(ListSymbols.SelectedIndex)
        End Get
    End Property

    ''' <summary>The local image is &lt;Symbols&gt;\&lt;Path&gt;\&lt;Path&gt;gif\&lt;DrawingName&gt;.gif, the online one the bytes the check fetched.</summary>
    Private Sub ListSymbols_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListSymbols.SelectedIndexChanged
        Dim symbol As HyDrawDataService.ImageData = Current
        PictureLocal.Image = Nothing
        PictureServer.Image = Nothing
        If symbol Is Nothing Then Return
        Dim localFile As String = symbolLibraryPath & "\" & symbol.Path & "\" & symbol.Path & "gif\" & symbol.DrawingName & ".gif"
        If File.Exists(localFile) Then PictureLocal.Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(localFile)))
        If symbol.Image IsNot Nothing Then PictureServer.Image = Image.FromStream(New MemoryStream(symbol.Image))
        ButtonReplace.Enabled = Not symbol.IsUpdated
    End Sub

    ''' <summary>Replaces the shown symbol through the update dialog, which downloads and saves it.</summary>
    Private Sub ButtonReplace_Click(sender As Object, e As EventArgs) Handles ButtonReplace.Click
        Dim symbol As HyDrawDataService.ImageData = Current
        Dim updateDialog As UpdateLibrary = Application.OpenForms.OfType(Of UpdateLibrary)().FirstOrDefault()
        If symbol Is Nothing OrElse updateDialog Is Nothing Then Return
        Dim replaced As Integer = RepCount
        RepCount = 0
        updateDialog.ReplaceDoWork(New List(Of String) From {symbol.DrawingName})
        RepCount = replaced
        If symbol.IsUpdated Then
            RepCount += 1
            RepDrNameColl.Add(symbol.DrawingName)
            ListSymbols_SelectedIndexChanged(ListSymbols, EventArgs.Empty)
        End If
    End Sub
End Class
