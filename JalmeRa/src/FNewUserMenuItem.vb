Imports VestLocalization
Imports HyDrawDataManger.LibrariesData
Imports HyDrawDataManger.SharedData

''' <summary>
''' Collects a folder name, then adds it under the caller's chosen parent if it is not empty and not
''' already there, and exposes the new folder's ID. The caller must call SetResourceManager before
''' creating the form, because the constructor localizes its controls through the shared resource
''' manager. The caller must also set LibraryName and ParentNodeID before the user presses OK, since
''' the click handler uses both to find the database and place the folder.
''' </summary>
Public Class FNewUserMenuItem
    #Region "Variables"
    Public IsButtonOKClicked As Boolean
    Private mvarParentNodeID As Integer
    Private mvarNodeID As Integer
    Private mvarLibraryName As String
    #End Region

    #Region "Shared variables"
    ''' <summary>
    ''' Shared by every instance and Nothing until SetResourceManager runs, so constructing the form
    ''' earlier throws in the constructor.
    ''' </summary>
    Private Shared oResManager As ResManager
    #End Region

    #Region "Constructors"
    Sub New()
        InitializeComponent()
        oResManager.UpdateFromResourceFile(Controls, Text)
    End Sub
    #End Region

    

    #Region "Shared Function"
    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub

    Public WriteOnly Property LibraryName() As String
        Set(ByVal Value As String)
            Me.mvarLibraryName = Value
        End Set
    End Property

    Public ReadOnly Property NodeID() As Integer
        Get
            Return Me.mvarNodeID
        End Get
    End Property

    Public Property ParentNodeID() As Integer
        Get
            Return Me.mvarParentNodeID
        End Get
        Set(ByVal Value As Integer)
            Me.mvarParentNodeID = Value
        End Set
    End Property
    #End Region

    #Region "Event Proc"
    Private Sub ButtonOK_Click(ByVal sender As System.Object, _
       ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim strMsg As String
        Dim strDataLibrary As String
        Dim strDatabasePath As String
        ' Trimming makes a name made only of spaces count as empty and keeps surrounding spaces
        ' out of the stored name.
        Dim strNodeName As String = Me.TextBoxNodeName.Text.Trim
        Dim aErrWarnInfoClass As ErrWarnInfoClass

         If strNodeName = "" Then
            MsgBox(oResManager.GetString("EnterFolderName"), , Me.Text)
            TextBoxNodeName.Focus()
            Exit Sub
        End If
        strDataLibrary = String.Empty
        strDatabasePath = String.Empty
        ' Resolves the library name to the prefix that LibrariesData is built with; both strings
        ' start empty before the call.
        Call MExplorer.GetDatabaseNamebyLibraryName(mvarLibraryName, _
                                                   strDataLibrary, _
                                                   strDatabasePath)
        Dim oLibData As New HyDrawDataManger.LibrariesData(strDatabasePath, String.Empty)
         strMsg = String.Empty
        ' Checked before adding, so a clash shows a message and leaves the dialog open for another
        ' name.
        If oLibData.IsMenuItemExist(mvarParentNodeID, strNodeName) Then
            MsgBox(oResManager.GetString("FolderNameAlreadyExistsEnterADifferentName"), , Me.Text)
            TextBoxNodeName.Focus()
            oLibData.Dispose()
            oLibData = Nothing
            Exit Sub
        End If
        If oLibData.AddMenuItem(mvarParentNodeID, strNodeName) = False Then
            MsgBox(strMsg, , Me.Text)
            oLibData.Dispose()
            oLibData = Nothing
            Exit Sub
        End If
        ' AddMenuItem gives back no ID, so the folder is looked up again by parent and name, which
        ' the duplicate check above keeps unambiguous.
        mvarNodeID = oLibData.GetMenuItemID(mvarParentNodeID, strNodeName)
        oLibData.Dispose()
        oLibData = Nothing

        ' The caller reads NodeID only after an OK result; closing with Cancel leaves it at 0.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, _
       ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub TextBoxNodeName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxNodeName.KeyPress
        ' Marking the key handled stops the rejected character from reaching the text box.
        If MExplorer.IsValidCharaterForFolderName(e.KeyChar) = False Then
            e.Handled = True
        End If
    End Sub

    #End Region


End Class
