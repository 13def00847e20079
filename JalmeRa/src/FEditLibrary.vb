Imports System.IO
Imports VestLocalization
Imports HyDrawDataManger

''' <summary>
''' Rename dialog for a library. The caller should read IsOKClicked after ShowDialog returns,
''' because ButtonOK has no DialogResult and Close leaves a modal form's result as Cancel even when
''' the rename succeeds.
''' </summary>
Public Class FEditLibrary
    ''' <summary>
    ''' ButtonOK_Click sets this True only after the database edit and the folder move. Every early
    ''' exit leaves it False.
    ''' </summary>
    Dim mIsOKClicked As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent so that the control collection and form caption handed to
        ' SaveToResourceFile already hold their designer texts.
        Dim oReswriter As New VestLocalization.ResWriter()

        oReswriter.SaveToResourceFile(Me.Controls, Me.Text)
        oReswriter = Nothing
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public WriteOnly Property SelectedLibrary() As String
        Set(ByVal Value As String)
            mSelectedLibrary = Value
        End Set
    End Property

    Public Property IsOKClicked() As Boolean
        Get
            Return mIsOKClicked
        End Get
        Set(ByVal Value As Boolean)
            mIsOKClicked = Value
        End Set
    End Property

    Public mSelectedLibrary As String

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim mSymbolLibraryPath As String
        ' The library folders sit under this root, one subfolder per library name. NewPath and
        ' Directory.Move both build "root\name" from it.
        mSymbolLibraryPath = oUtility.UnqualifyPath(oUtility.SymbolLibraryPath)
        Dim NewPath As String
        Dim InValidPath As Boolean
        Dim ErrorStr As String
        Dim PrevLibraryID As String
        Dim newLibraryName As String
        ' Both names are trimmed, so a selection of " Parts " and a typed "Parts" compare as the
        ' same name.
        Dim selectedLibraryName As String =
                Trim(ComboBoxLibraryName.Text)
        newLibraryName = Trim(TextBoxLibraryName.Text)

        If selectedLibraryName = "" Then
            MsgBox("Select library name", MsgBoxStyle.OkOnly, Me.Text)
            ComboBoxLibraryName.Focus()
            Exit Sub
        End If
        If newLibraryName = "" Then
            MsgBox("Enter library name", MsgBoxStyle.OkOnly, Me.Text)
            TextBoxLibraryName.Focus()
            Exit Sub
        End If

        If MExplorer.IsLibraryNameValid(newLibraryName) = False Then
            MsgBox("Enter correct library name. " & vbCr &
                                "Library name can contain A-Z, a-z, 0-9, " &
                                "spaces etc. characters", MsgBoxStyle.OkOnly, Me.Text)
            TextBoxLibraryName.Focus()
            Exit Sub
        End If
        ' User has not changed the library name
        If UCase(selectedLibraryName) = UCase(newLibraryName) Then
            Me.Close()
            Exit Sub
        Else
            NewPath = mSymbolLibraryPath & "\" & newLibraryName
            ' Any existing folder with the new name blocks the rename, whether or not it belongs
            ' to a registered library.
            If Directory.Exists(NewPath) = True Then
                MsgBox("Library name already exists. " & _
                        "Enter different library name.", _
                        MsgBoxStyle.OkOnly, Me.Text)
                TextBoxLibraryName.Focus()
                Exit Sub
            End If
        End If

        ErrorStr = String.Empty
        ' The ID is looked up by the old name while that name is still current. EditLibrary then
        ' receives this ID together with the new name.
        PrevLibraryID = MExplorer.GetLibraryIDByLibraryName(selectedLibraryName)

        ' This object is disposed on every path below, before each Exit Sub and before the folder
        ' move.
        Dim oLibMgr As HyDrawGenData = New HyDrawGenData("")

        ' A library record with the new name (any case) refuses the rename.
        If oLibMgr.isLibraryExist(newLibraryName) Then
            MsgBox("Library name already exists. Enter different library name.", MsgBoxStyle.OkOnly, Me.Text)
            oLibMgr.Dispose()
            oLibMgr = Nothing
            Exit Sub
        End If

        If InValidPath = True Then
            MsgBox("Library name already exists. Enter different library name.",
                    MsgBoxStyle.OkOnly, Me.Text)
            oLibMgr.Dispose()
            oLibMgr = Nothing
            TextBoxLibraryName.Focus()
            Exit Sub
        End If

        ' The database is renamed before the folder on disk. If Directory.Move throws afterwards,
        ' the database already holds the new name.
        If Not oLibMgr.EditLibrary(PrevLibraryID, newLibraryName) Then
            MsgBox(ErrorStr, MsgBoxStyle.OkOnly, Me.Text)
            oLibMgr.Dispose()
            oLibMgr = Nothing
            Exit Sub
        End If

        oLibMgr.Dispose()
        oLibMgr = Nothing
        ' Renames the folder in place, so root\Parts becomes root\Valves for a rename from Parts
        ' to Valves.
        Directory.Move(mSymbolLibraryPath & "\" & selectedLibraryName, _
                       mSymbolLibraryPath & "\" & newLibraryName)

        Me.Close()
        ' Setting the flag after Close still works for a modal dialog, because the form only
        ' closes once this handler returns.
        mIsOKClicked = True
    End Sub

    Private Sub FEditLibrary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBoxLibraryName.Items.Clear()
        Dim LibraryName As String
        ' Lists the libraries in index order. Setting Text on a DropDownList then selects the
        ' first item, which fires SelectedValueChanged and copies that name into the text box.
        For Index As Integer = 0 To myLibrary.GetCount - 1
            LibraryName = myLibrary.GetLibraryName(Index)
            ComboBoxLibraryName.Items.Add(LibraryName)
        Next
        If ComboBoxLibraryName.Items.Count > 0 Then
            ComboBoxLibraryName.Text = ComboBoxLibraryName.Items(0)
        End If
    End Sub

    Private Sub ComboBoxLibraryName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxLibraryName.SelectedIndexChanged

    End Sub

    Private Sub ComboBoxLibraryName_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxLibraryName.SelectedValueChanged
        ' Seeds the text box with the chosen name so the user edits from it. A blank selection
        ' clears the box.
        If Trim(ComboBoxLibraryName.Text) = "" Then
            TextBoxLibraryName.Text = ""
        Else
            TextBoxLibraryName.Text = ComboBoxLibraryName.Text
        End If
    End Sub
End Class
