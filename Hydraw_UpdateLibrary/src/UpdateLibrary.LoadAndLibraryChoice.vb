Imports System.Text
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Microsoft.Win32
Imports System.IO
Imports System.Data
Imports System.Threading.Thread
Imports System.Reflection.Assembly
Imports System.Data.OleDb
Imports System.Windows.Forms.ComboBox
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.ServiceModel.Channels
Imports System.IdentityModel
Imports System.IdentityModel.Policy
Imports System.IdentityModel.Tokens
Imports System.Security.Principal
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports Microsoft.VisualBasic
Imports VestLocalization

Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by all instances and must be assigned through SetResourceManager before the form
    ''' loads, because the Load and FormClosing handlers call GetString on it directly.
    ''' </summary>
    Private Shared resManager As VestLocalization.ResManager

    Public Shared Sub SetResourceManager(ByVal oResourceManager As VestLocalization.ResManager)
        resManager = oResourceManager
    End Sub
    ''' <summary>
    ''' Stops the background work, then asks for confirmation only when some, but not all,
    ''' downloaded updates are still unapplied; answering No sets e.Cancel so the form stays open.
    ''' </summary>
    Private Sub UpdateLibrary_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        isFormClosed = True
        If backgrndWorker.IsBusy Then
            ' CancelAsync throws InvalidOperationException unless WorkerSupportsCancellation is
            ' True, so the flag is set immediately before the call.
            backgrndWorker.WorkerSupportsCancellation = True
            backgrndWorker.CancelAsync()
            backgrndWorker.Dispose()
        End If
        ' Counts the entries in ImageDataCollection whose IsUpdated flag is still False.
        Dim count As Integer = 0
        If Not ImageDataCollection Is Nothing Then
            For c As Integer = 0 To ImageDataCollection.Count - 1
                If ImageDataCollection(c).IsUpdated = False Then
                    count = count + 1
                End If
            Next
            ' With 10 entries and 3 unapplied, count is 3 and the prompt reads "There are 3 ...";
            ' with 10 of 10 unapplied, or 0, no prompt is shown.
            If count > 0 And count <> ImageDataCollection.Count Then
                If MsgBox(resManager.GetString("ThereAre") + " " + CStr(count) + " " + resManager.GetString("UpdatesRemainingYouMayLoseTheseUpdatesIfYouCloseTheProgram") & Environment.NewLine & resManager.GetString("AreYouSureYouWantToCloseTheProgram"), MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.No Then e.Cancel = True
            End If
        End If
        ' A form kept open stays usable: its work is still completed and its instance kept.
        If e.Cancel Then
            isFormClosed = False
            Exit Sub
        End If
        If Not myInstance Is Nothing Then
            myInstance.Dispose()
            myInstance = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Prepares the per-discipline collections and disk id, fills the library combo, selects the
    ''' default library, loads its database and starts with drawing files selected.
    ''' </summary>
    Private Sub UpdateLibrary_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AssignedComponentTypesHyd = New Collection
        AssignedComponentTypesPneum = New Collection
        AssignedComponentTypesElect = New Collection
        ' Turns off the cross-thread check of controls; the background worker hands its control
        ' changes to this thread (ReportProgress, BeginInvoke).
        Control.CheckForIllegalCrossThreadCalls = False
        statuslbl.Text = String.Empty 'used to display the updating process in Tries to download
        HyDrawSerialNo = "CAD500-99999" 'Global Variable
        ' Fills the shared DiskID by reference from the first physical disk reported by WMI.
        Call GetDiskId(DiskID)
        DialogCaption = resManager.GetString("HydrawUpdateSymbolLibrary") 'Message Box Captions
        DesigntmpTableTreeVw()

        'Creates a new instance of the CLibraryList class
        oLibList = New CLibraryList

        'Clears the combo box items
        ComLibrary.Items.Clear()

        ' Library indexes are 0-based; user-data libraries are skipped, so the combo lists only
        ' the other libraries.
        For i As Int16 = 0 To oLibList.getCount() - 1
            If Not (oLibList.IsUserData(i)) Then
                ComLibrary.Items.Add(oLibList.GetLibraryName(i))
                If oLibList.IsDefaultData(i) Then
                    Dim str As String = oLibList.GetLibraryName(i)
                End If
            End If
        Next i
        ' Any exception from setting the combo text to the localized default name is swallowed,
        ' leaving the previous text in place.
        Try
            ComLibrary.Text = resManager.GetString("HydraulicSymbols")
        Catch ex As Exception
            'Solves the issue associated with ComLibrary.Text initialization
        End Try
        ' Loads the database for whatever text the combo now holds, because setting Text may not
        ' raise SelectedIndexChanged.
        LibraryPath(ComLibrary.Text) 'get current library path
        RadDwg.Checked = True
        ' Runs the tab click handler once at startup, with no sender or event arguments.
        TabControl1_Click(Nothing, Nothing)
        ChkExclude.Visible = False
        ChkExclude.Enabled = False
        LocationNoSymbolLabels()
    End Sub
    ''' <summary>
    ''' Queries Win32_PhysicalMedia and reads SerialNumber from the first result only; DiskId is
    ''' left unchanged when the serial is Nothing, and the function always returns True.
    ''' </summary>
    Public Function GetDiskId(ByRef DiskId As String) As Boolean
        Dim mc As New Management.ManagementObjectSearcher("SELECT * FROM Win32_PhysicalMedia")
        Dim mocList As Management.ManagementObjectCollection = mc.Get()
        Dim moc As Management.ManagementObject = CType(mocList.Cast(Of Object)().ElementAtOrDefault(0), Management.ManagementObject)
        mocList.Dispose()
        mc.Dispose()

        If Not moc Is Nothing AndAlso Not moc("SerialNumber") Is Nothing Then
            DiskId = moc("SerialNumber").ToString()
        End If
        Return True
    End Function

    ''' <summary>
    ''' GetDatabaseNamebyLibraryName must run first, since it sets symbolLibPath as a side effect;
    ''' both paths come whole from the library list, and a new LibrariesData replaces the previous
    ''' one.
    ''' </summary>
    Private Sub LibraryPath(ByVal libraryName As String)
        Dim strDataBaseName As System.String = String.Empty
        Dim strDataBasePath As System.String = String.Empty
        Call GetDatabaseNamebyLibraryName(libraryName, strDataBaseName, strDataBasePath)
        oLibraryPath = strDataBasePath
        oLibraryData = New HyDrawDataManger.LibrariesData(oLibraryPath, String.Empty)
        strSymbolLibraryPath = symbolLibPath
    End Sub
    ''' <summary>
    ''' Matches names case-insensitively and stops at the first hit, so "hydraulic symbols" finds
    ''' "Hydraulic Symbols". Without a match the outputs are empty and symbolLibPath keeps the value
    ''' from the previous lookup. The return value is the database name, while DataLibrary receives
    ''' the library name as listed.
    ''' </summary>
    Private Function GetDatabaseNamebyLibraryName(ByVal LibraryName As String, ByRef DataLibrary As String, ByRef DatabasePath As String) As String
        Dim strDataBaseName As String = String.Empty
        Dim i As Int16
        Dim strDataBase As String = String.Empty
        Dim strLibrary As String = String.Empty
        Dim strPath As String = String.Empty

        For i = 0 To oLibList.getCount() - 1
            If UCase(LibraryName) = UCase(oLibList.GetLibraryName(i)) Then
                strDataBase = oLibList.GetDataBaseName(i)
                strLibrary = oLibList.GetLibraryName(i)
                strPath = oLibList.GetDataBasePath(i)
                symbolLibPath = oLibList.GetSymbolLibraryPath(i)
                Exit For
            End If
        Next i
        strDataBaseName = strDataBase
        DataLibrary = strLibrary
        DatabasePath = strPath
        Return strDataBaseName
    End Function
    ''' <summary>
    ''' Disabling SplitContainer1 blocks user input while work runs; the DoEvents calls let the
    ''' cursor and progress bar repaint before the caller starts a long operation.
    ''' </summary>
    Private Sub StartProgressBar()
        'to prevent error,"COMException was unhandled
        SplitContainer1.Enabled = False
        ProgressBar1.Value = 0
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        ProgressBar1.Visible = True
        ' Marquee style is used because the amount of remaining work is not tracked.
        ProgressBar1.Style = ProgressBarStyle.Marquee
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Counterpart of StartProgressBar; it re-enables the panels and also clears any status text
    ''' left from the operation.
    ''' </summary>
    Private Sub StopProgressBar()
        SplitContainer1.Enabled = True
        ProgressBar1.Visible = False
        Application.DoEvents()
        Me.Cursor = Cursors.Default
        statuslbl.Text = String.Empty
    End Sub
    ''' <summary>
    ''' Remembers the chosen name, reloads that library's database and refreshes the last-update
    ''' label, in that order, because ShowlastUpdateStatus reads the new oLibraryData.
    ''' </summary>
    Private Sub ComLibrary_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComLibrary.SelectedIndexChanged
        ComLibraryName = ComLibrary.Text
        LibraryPath(ComLibrary.Text)
        Call ShowlastUpdateStatus()
    End Sub
    ''' <summary>
    ''' IsVisioFile selects whether the Visio or the drawing-file update date is read.
    ''' </summary>
    Private Sub ShowlastUpdateStatus()
        Dim lastUpdateDate As DateTime = oLibraryData.GetLastUpdateDate(IsVisioFile)
        ' Year 1 is DateTime.MinValue, which is returned when no update has been recorded, so it
        ' is shown as a first-time update rather than as a date.
        If lastUpdateDate.Year = 1 Then
            lblLasteUpdated.Text = resManager.GetString("UpdatingForTheFirstTime")
        Else
            ' For any other date the localized prefix is followed by the date in the current
            ' culture's default format.
            lblLasteUpdated.Text = resManager.GetString("MyLastUpdate") & " " & CStr(lastUpdateDate)
        End If
        lblLasteUpdated.Visible = True
    End Sub
End Class
