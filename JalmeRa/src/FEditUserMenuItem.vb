Imports VestLocalization
Imports HyDrawDataManger
''' <summary>
''' Rename dialog for a user menu folder. Call SetResourceManager before constructing it, and set
''' LibraryName, NodeID and ParentNodeID before showing it. Judge success by IsButtonOKClicked,
''' since ButtonOK's designer DialogResult of OK can close the form even when the edit fails.
''' </summary>
Public Class FEditUserMenuItem
    ''' <summary>
    ''' Set True only after EditMenuItem succeeds.
    ''' </summary>
    Public IsButtonOKClicked As Boolean
#Region "Member Variables"
    Private mvarParentNodeID As Integer
    Private mvarNodeName As String
    Private mvarNodeID As Integer
    Private mvarLibraryName As String
    ''' <summary>
    ''' Shared by all instances and set only through SetResourceManager. The constructor and
    ''' ButtonOK_Click both call through it.
    ''' </summary>
    Private Shared oResManager As ResManager
#End Region
    '******************************************************************************************

#Region " Functions/Properties"
    '******************************************************************************************

    Public Sub New(ByVal FolderName As String)

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Prefills the box with the folder's current name.
        TextBoxName.Text = FolderName
        TextBoxName.Tag = FolderName
        oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)
        'Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' ButtonOK_Click passes NodeID and ParentNodeID to IsMenuItemExist with the new name, and
    ''' passes NodeID alone to EditMenuItem.
    ''' </summary>
    Public Property NodeID() As Integer
        Get
            Return mvarNodeID
        End Get
        Set(ByVal Value As Integer)
            mvarNodeID = Value
        End Set
    End Property
    Public Property ParentNodeID() As Integer
        Get
            Return mvarParentNodeID
        End Get
        Set(ByVal Value As Integer)
            mvarParentNodeID = Value
        End Set
    End Property
    Public WriteOnly Property LibraryName() As String
        Set(ByVal Value As String)
            mvarLibraryName = Value
        End Set
    End Property
    Public Property NodeName() As String
        Get
            Return mvarNodeName
        End Get
        Set(ByVal Value As String)
            mvarNodeName = Value
        End Set
    End Property
    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub
#End Region

#Region " Methods"
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim FolderName As String
        Dim ErrorStr As String
        Dim mLibraryPath As String
        Dim mLibraryDataBase As String
        ' Trimmed, so a name of only spaces counts as empty.
        FolderName = TextBoxName.Text.Trim()
        Dim LibData As LibrariesData
        If FolderName = "" Then
            MsgBox(oResManager.GetString("EnterFolderName"), MsgBoxStyle.OkOnly, Me.Text)
            TextBoxName.Focus()
            ' Setting Abort overrides the button's OK result. A modal form closes with any result
            ' other than None, so the caller sees Abort.
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            Exit Sub
        End If

        mLibraryPath = String.Empty
        mLibraryDataBase = String.Empty
        ' The mLibraryDataBase left by this call is the database that LibrariesData opens below.
        GetDatabaseNamebyLibraryName(mvarLibraryName, mLibraryPath, mLibraryDataBase)
        LibData = New LibrariesData(mLibraryDataBase, String.Empty)
        'Check whether the folder name already exists
        ErrorStr = String.Empty

        ' A clash ends with Abort, like the empty-name case, so the caller can tell a rejected
        ' name apart.
        If LibData.IsMenuItemExist(mvarParentNodeID, mvarNodeID, FolderName) Then
            MsgBox(oResManager.GetString("FolderNameAlreadyExists"),
                    MsgBoxStyle.OkOnly, Me.Text)
            TextBoxName.Focus()
            LibData.Dispose()
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            LibData = Nothing
            Exit Sub
        End If

        ' On failure DialogResult is not changed, so the button's OK result still closes the form
        ' while IsButtonOKClicked stays False.
        If Not LibData.EditMenuItem(mvarNodeID, FolderName) Then
            MsgBox(ErrorStr, MsgBoxStyle.OkOnly, Me.Text)
            LibData.Dispose()
            LibData = Nothing
            Exit Sub
        End If

        LibData.Dispose()
        LibData = Nothing
        IsButtonOKClicked = True
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Leaves IsButtonOKClicked False.
        Me.Close()
    End Sub

    Private Sub FEditUserMenuItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Puts focus in the name box so typing starts there.
        TextBoxName.Select()
    End Sub

#End Region

    Private Sub TextBoxName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxName.KeyPress
        ' Keys rejected by IsValidCharaterForFolderName are swallowed by Handled. Text pasted into
        ' the box does not raise KeyPress, so it is not filtered here, and the designer's
        ' MaxLength caps it at 50.
        If Not IsValidCharaterForFolderName(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
End Class
