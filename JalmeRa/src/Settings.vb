Imports VestLocalization
Imports HyDrawLibraryManager_Utility
Imports HyDrawDataManger
Imports HyDrawSystem
Imports HyDrawSystem.Utilities

''' <summary>
''' Settings dialog with three tabs (units, library folders, internet connection). Load fills each
''' tab from stored settings. OK runs every validation and any migration dialog first, then saves
''' all three groups; Cancel saves nothing.
''' </summary>
Public Class Settings
    ''' <summary>
    ''' Created in LoadTabUnits and replaced on every PopulateUnits call. SaveUnitSetting writes the
    ''' new unit through it, and FormClosed disposes it, so it must be non-null by the time OK is
    ''' pressed.
    ''' </summary>
    Private mvarHydGenData As HyDrawGenData
    ''' <summary>
    ''' Unit type read from the data store when the dialog loads. SaveUnitSetting compares the
    ''' selected radio button against it, so conversion work runs only when the user actually
    ''' changed the unit.
    ''' </summary>
    Private CurrentUnitType As EnumUnitType
    Private objUtil As New CUtility
    ''' <summary>
    ''' Shared across all Settings instances. The constructor uses it and FormClosed sets it to
    ''' Nothing, so SetResourceManager must be called before each New Settings, or the constructor
    ''' fails on a null reference.
    ''' </summary>
    Private Shared resManager As ResManager
    ''' <summary>
    ''' Set to True when any browse dialog changes a library folder, and reset to False by Cancel.
    ''' The caller reads it after the dialog closes.
    ''' </summary>
    Public IsDatabaseChanged As Boolean = False

    Public Shared Sub SetResourceManager(ByVal oResManager As ResManager)
        resManager = oResManager
    End Sub

    Public Sub New()
        InitializeComponent()

        ' Needs resManager already set through SetResourceManager. It runs after
        ' InitializeComponent so the controls exist when their text and tooltips are replaced.
        resManager.UpdateFromResourceFile(Me.Controls, Me.Text)
        resManager.UpdateToolTipFromResourseFile(Me.Controls, Me.ToolTip1)
    End Sub

    ''' <summary>
    ''' Order matters: both validations run before any migration or database update, and nothing is
    ''' saved unless every earlier step succeeds. A cancelled migration dialog leaves the form open
    ''' with nothing saved.
    ''' </summary>
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        Dim oComponentData As ComponentData

        ' Internet settings are checked first, so a bad proxy entry stops the OK action before any
        ' library folder is inspected or migrated.
        If ValidateInternetConSettingsData() = False Then
            Exit Sub
        End If

        ' Besides checking the folders, this can show its own migration dialog. If that dialog is
        ' cancelled, it closes the form and returns False.
        If ValidateLibraryPaths() = False Then
            Exit Sub
        End If

        oComponentData = New ComponentData(TextCompDataPath.Text.Trim)
        ' This is a second, separate migration check on the same data folder. It runs after
        ' ValidateLibraryPaths has already handled the isDataAlreadyMigrated case.
        Dim IsMigrated As Boolean = oComponentData.isDataAlreadyMigratedIn700
        If IsMigrated = False Then
            MigrateDatabase.SetResourceManager(resManager)
            Dim oMigratedUserData As New MigrateDatabase(TextCompDataPath.Text.Trim)
            Dim dlgResult As DialogResult
            dlgResult = oMigratedUserData.ShowDialog()
            oMigratedUserData.Dispose()
            ' Any result other than OK aborts the save, and the dialog stays open.
            If dlgResult <> Windows.Forms.DialogResult.OK Then
                oComponentData.Dispose()
                Exit Sub
            End If
        End If

        ' The update dialog's result is not checked, so closing it does not stop the save. It
        ' updates the folder checked here, which is saved only below.
        If oComponentData.IsDataAlreadyMigratedInCAD2018 = False Then
            Dim oFUpdate As New FUpdateData(TextCompDataPath.Text.Trim)
            oFUpdate.ShowDialog()
            oFUpdate = Nothing
        End If
        oComponentData.Dispose()
        oComponentData = Nothing

        'Update CADD database to ISO geometry for Connection line 
        Dim oHydrawgen As HyDrawGenData
        ' Exceptions from the ISO connection-line update are swallowed, so a data folder this
        ' update cannot handle still lets the paths and settings be saved.
        Try
            oHydrawgen = New HyDrawGenData("")
            oHydrawgen.UpdateConnectionLineAsperISO(TextCompDataPath.Text.Trim)
            oHydrawgen.Dispose()
            oHydrawgen = Nothing
        Catch ex As Exception
            'CADD database is from older version
            If oHydrawgen IsNot Nothing Then oHydrawgen.Dispose()
        End Try


        ' The three saves run in this order. SaveUnitSetting comes last and is the only one that
        ' changes database contents.
        SaveInternetConSettings()
        SaveLibraryPaths()
        SaveUnitSetting()
        Me.Close()
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        ' Clears the flag so the caller ignores folder changes made in the browse dialogs, since
        ' SaveLibraryPaths never ran.
        IsDatabaseChanged = False
        Me.Close()
    End Sub

    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' LoadTabUnits sets a radio button, which fires CheckedChanged and fills the unit-category
        ' grid through PopulateUnits.
        Call LoadTabUnits()
        Call LoadTabLibraryPaths()
        Call LoadTabInternetConSetting()

    End Sub

    Private Sub Settings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not IsNothing(mvarHydGenData) Then
            mvarHydGenData.Dispose()
            mvarHydGenData = Nothing
        End If
        objUtil = Nothing
        ' Setting an enum to Nothing gives it the enum's default value.
        CurrentUnitType = Nothing
        ' Clears the shared manager for every instance, so the next Settings needs
        ' SetResourceManager called again first.
        resManager = Nothing
    End Sub

#Region "Unit Tab"
    Private Sub LoadTabUnits()

        mvarHydGenData = New HyDrawGenData("")
        CurrentUnitType = mvarHydGenData.GetCurrentDataUnitType
        ' Any value other than Metric is shown as Imperial. Setting Checked here fires that
        ' button's CheckedChanged handler, which fills the grid.
        If CurrentUnitType = EnumUnitType.Metric Then
            rbMetric.Checked = True
        Else
            rbImperial.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when the selection still matches CurrentUnitType. Otherwise it converts in this
    ''' order: connection lines first, then the general data unit, then the subsystem data unit. A
    ''' switch from Imperial to Metric therefore calls UpdateConnectionLines(Metric) before either
    ''' SetCurrentUnit call.
    ''' </summary>
    Private Sub SaveUnitSetting()
        If rbMetric.Checked = True Then
            If CurrentUnitType <> Utilities.EnumUnitType.Metric Then
                UpdateConnectionLines(EnumUnitType.Metric)
                ' mvarHydGenData here is the instance most recently created by PopulateUnits, not
                ' the one read at load.
                mvarHydGenData.SetCurrentUnit(EnumUnitType.Metric)

                Dim objSubsystemData As New HyDrawDataManger.SubSystemsData("", "")
                objSubsystemData.SetCurrentUnit(EnumUnitType.Metric)
                objSubsystemData.Dispose()
                objSubsystemData = Nothing
            End If
        Else
            If CurrentUnitType <> Utilities.EnumUnitType.English Then
                UpdateConnectionLines(EnumUnitType.English)
                mvarHydGenData.SetCurrentUnit(EnumUnitType.English)

                Dim objSubsystemData As New HyDrawDataManger.SubSystemsData("", "")
                objSubsystemData.SetCurrentUnit(EnumUnitType.English)
                objSubsystemData.Dispose()
                objSubsystemData = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rewrites every connection type returned for the target unit. Each row's InternalName,
    ''' ConnectionType, Color, LinePattern, LineWeight and ApplicationID are passed back through
    ''' UpdateConnectionLine with the fixed last argument 1. An empty table updates nothing.
    ''' </summary>
    Private Sub UpdateConnectionLines(ByVal Tounit As EnumUnitType)
        Dim c As HyDrawDataManger.ConnectionLineData

        ''update unit type
        c = New HyDrawDataManger.ConnectionLineData("")

        Dim dtCatalog As DataTable = c.GetConnectionTypes(Tounit)
        For i As Integer = 0 To dtCatalog.Rows.Count - 1
            ' LineWeight goes through ToString and then CDbl, so a value that cannot be parsed in
            ' the current culture throws here.
            c.UpdateConnectionLine(dtCatalog.Rows(i).Item("InternalName").ToString(), dtCatalog.Rows(i).Item("ConnectionType").ToString, dtCatalog.Rows(i).Item("Color").ToString, dtCatalog.Rows(i).Item("LinePattern").ToString, CDbl(dtCatalog.Rows(i).Item("LineWeight").ToString), dtCatalog.Rows(i).Item("ApplicationID").ToString, 1)
        Next

        c.Dispose()
        c = Nothing
    End Sub

    ''' <summary>
    ''' Refills the grid with the unit categories for whichever radio button is checked. It runs on
    ''' both buttons' CheckedChanged, so one switch triggers it twice, once for the button that
    ''' turns off and once for the one that turns on.
    ''' </summary>
    Private Sub PopulateUnits()
        Dim selUnitType As Utilities.EnumUnitType

        If rbMetric.Checked = True Then
            'metric
            selUnitType = Utilities.EnumUnitType.Metric
        Else
            'Imperial
            selUnitType = Utilities.EnumUnitType.English
        End If

        ' The previous data object is disposed before a new one is created, so only one instance
        ' is held at a time.
        If Not IsNothing(mvarHydGenData) Then
            mvarHydGenData.Dispose()
            mvarHydGenData = Nothing
        End If

        mvarHydGenData = New HyDrawGenData("")

        Dim dtUnitCategories As Data.DataTable = mvarHydGenData.GetUnitCategories(selUnitType)
        ' The grid is cleared even when the returned table is Nothing, so a failed lookup leaves
        ' the grid empty.
        DGVUnitCategories.Rows.Clear()

        If Not (dtUnitCategories Is Nothing) Then
            If dtUnitCategories.Rows.Count > 0 Then
                For i As Integer = 0 To dtUnitCategories.Rows.Count - 1
                    Dim intRow As Integer = DGVUnitCategories.Rows.Add

                    For j As Integer = 0 To dtUnitCategories.Columns.Count - 1
                        ' Cells are addressed by the DataTable column name, so every column of the
                        ' returned table must match a grid column Name (UnitCategory or Unit).
                        DGVUnitCategories.Rows.Item(intRow).Cells.Item(dtUnitCategories.Columns.Item(j).ColumnName).Value = dtUnitCategories.Rows(i).Item(j).ToString
                    Next
                Next

                ' Keeps any sort the user chose. With no sort yet, the first column (category) is
                ' sorted ascending, so "Flow" comes before "Pressure".
                Dim curColumn As DataGridViewColumn = DGVUnitCategories.SortedColumn

                If curColumn Is Nothing Then
                    DGVUnitCategories.Sort(DGVUnitCategories.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
                Else
                    DGVUnitCategories.Sort(curColumn, If(DGVUnitCategories.SortOrder = Windows.Forms.SortOrder.Descending, System.ComponentModel.ListSortDirection.Descending, System.ComponentModel.ListSortDirection.Ascending))
                End If
                ' Removes the default selection of the first row, so Edit Units sends an empty
                ' category unless the user picks a row.
                DGVUnitCategories.Rows.Item(0).Selected = False

            End If
            dtUnitCategories = Nothing
        End If
    End Sub

    Private Sub rbImperial_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbImperial.CheckedChanged
        PopulateUnits()

    End Sub

    Private Sub rbMetric_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMetric.CheckedChanged
        PopulateUnits()
    End Sub

    Private Sub butEditUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEditUnits.Click
        Dim selUnitCategory As String = String.Empty

        If DGVUnitCategories.SelectedRows.Count > 0 Then
            ' Takes the category text from the first cell of the selected row. With no row
            ' selected, the category stays an empty string.
            selUnitCategory = DGVUnitCategories.SelectedRows.Item(0).Cells.Item(0).Value.ToString
        End If

        FDefineUnit.SetResourceManager(resManager)

        Dim oFDefineUnit As New FDefineUnit(selUnitCategory)
        oFDefineUnit.ShowDialog()
        ' The grid is rebuilt after the edit dialog closes so that changed units show, whatever
        ' the dialog returned.
        PopulateUnits()

    End Sub

#End Region

#Region "Library path Tab"

    ''' <summary>
    ''' Reads all three stored folders into the text boxes. Any exception is swallowed, leaving the
    ''' boxes as they were.
    ''' </summary>
    Private Sub LoadTabLibraryPaths()

        Try
            Dim objUtil As New CUtility
            TextCompDataPath.Text = objUtil.DataPath
            TextLibraryDataPath.Text = objUtil.SymbolLibraryPath
            TextStackDataPath.Text = objUtil.SubSystemDataPath
            objUtil = Nothing

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Checks in a fixed order: all three boxes non-blank, then all three folders exist, then each
    ''' folder holds its marker file or subfolder, then the data version. Only the first failure is
    ''' reported, and its box gets focus. Exit Function returns the Boolean default, False.
    ''' </summary>
    Private Function ValidateLibraryPaths() As Boolean

        If TextCompDataPath.Text.Trim = String.Empty Then
            MsgBox(resManager.GetString("DataLibraryPathIsEmpty"), MsgBoxStyle.OkOnly, Me.Text)
            TextCompDataPath.Focus()
            Exit Function
        End If

        If TextLibraryDataPath.Text.Trim = String.Empty Then
            MsgBox(resManager.GetString("SymbolLibraryPathIsEmpty"), MsgBoxStyle.OkOnly, Me.Text)
            TextLibraryDataPath.Focus()
            Exit Function
        End If

        If TextStackDataPath.Text.Trim = String.Empty Then
            MsgBox(resManager.GetString("SubSystemsPathIsEmpty"), MsgBoxStyle.OkOnly, Me.Text)
            TextStackDataPath.Focus()
            Exit Function
        End If

        If IO.Directory.Exists(TextCompDataPath.Text.Trim) = False Then
            MsgBox(resManager.GetString("DataLibraryFolderDoesNotExist"), MsgBoxStyle.OkOnly, Me.Text)
            TextCompDataPath.Focus()
            Exit Function
        End If

        If IO.Directory.Exists(TextLibraryDataPath.Text.Trim) = False Then
            MsgBox(resManager.GetString("SymbolLibraryFolderDoesNotExist"), MsgBoxStyle.OkOnly, Me.Text)
            TextLibraryDataPath.Focus()
            Exit Function
        End If

        If IO.Directory.Exists(TextStackDataPath.Text.Trim) = False Then
            MsgBox(resManager.GetString("SubSystemsFolderDoesNotExist"), MsgBoxStyle.OkOnly, Me.Text)
            TextStackDataPath.Focus()
            Exit Function
        End If

        ' The data folder must contain HyDrawData.mdb directly. The path is joined with a
        ' backslash, so a folder typed with a trailing backslash gives a double separator.
        If IO.File.Exists(TextCompDataPath.Text.Trim & "\HyDrawData.mdb") = False Then
            MsgBox(resManager.GetString("InvalidDataLibraryFolderDataFileDoesNotExist"), MsgBoxStyle.OkOnly, Me.Text)
            TextCompDataPath.Focus()
            Exit Function
        End If

        ' A symbol folder counts as valid only if it has a Miscellaneous Symbols subfolder.
        If IO.Directory.Exists(TextLibraryDataPath.Text.Trim & "\Miscellaneous Symbols") = False Then
            MsgBox(resManager.GetString("InvalidSymbolLibraryFolderHydrawSymbolsFolderDoesNotExist"), MsgBoxStyle.OkOnly, Me.Text)
            TextLibraryDataPath.Focus()
            Exit Function
        End If

        ' The subsystem folder must contain MenuData\SubsystemData.mdb.
        If IO.File.Exists(TextStackDataPath.Text.Trim & "\MenuData\SubsystemData.mdb") = False Then
            MsgBox(resManager.GetString("InvalidSubSystemsFolderSubSystemDataDoesNotExist"), MsgBoxStyle.OkOnly, Me.Text)
            TextStackDataPath.Focus()
            Exit Function
        End If

        ''Verify Library Version
        Dim blnDataMigrated As Boolean
        ' Uses isDataAlreadyMigrated. butOK_Click later checks isDataAlreadyMigratedIn700
        ' separately.
        Dim oComponentData = New ComponentData(TextCompDataPath.Text.Trim)
        blnDataMigrated = oComponentData.isDataAlreadyMigrated
        oComponentData.Dispose()
        oComponentData = Nothing
        If blnDataMigrated = False Then
            MigrateDatabase.SetResourceManager(resManager)
            Dim oMigratedUserData As New MigrateDatabase(TextCompDataPath.Text.Trim)
            Dim dlgResult As DialogResult
            dlgResult = oMigratedUserData.ShowDialog()
            If dlgResult <> Windows.Forms.DialogResult.OK Then
                ' Cancelling migration closes the whole dialog, not just the check. The False
                ' result then stops butOK_Click before anything is saved.
                Me.Close()
                Return False
            End If
        End If


        Return True
    End Function
    ''' <summary>
    ''' Values are trimmed before saving, matching the trimmed paths used during validation.
    ''' </summary>
    Private Sub SaveLibraryPaths()
        Dim objUtil As New CUtility
        objUtil.DataPath = Trim(Me.TextCompDataPath.Text)
        objUtil.SymbolLibraryPath = Trim(Me.TextLibraryDataPath.Text)
        objUtil.SubSystemDataPath = Trim(Me.TextStackDataPath.Text)
        objUtil = Nothing
    End Sub

    ''' <summary>
    ''' Picking a data folder also fills the symbol and subsystem boxes from sibling folders in its
    ''' parent. A sibling that does not exist blanks its box, so validation then asks for it.
    ''' </summary>
    Private Sub CommandCompDataPathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandCompDataPathBrowse.Click
        Dim currPath As String
        currPath = TextCompDataPath.Text
        FolderBrowserDialog1.Description = resManager.GetString("SelectDataLibraryPath")

        If TextCompDataPath.Text <> String.Empty Then
            FolderBrowserDialog1.SelectedPath = TextCompDataPath.Text
        End If

        ' Only Cancel is treated as no choice. Any other result takes SelectedPath.
        If FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        TextCompDataPath.Text = FolderBrowserDialog1.SelectedPath
        Dim sDBPath As String = FolderBrowserDialog1.SelectedPath
        ' Keeps everything up to and including the last path separator. For example, C:\HyDraw
        ' Library\Data becomes C:\HyDraw Library\, so the code looks for C:\HyDraw Library\Symbol
        ' Library and C:\HyDraw Library\SubSystems.
        sDBPath = sDBPath.Substring(0, sDBPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
        If IO.Directory.Exists(sDBPath & "Symbol Library") Then
            TextLibraryDataPath.Text = sDBPath & "Symbol Library"
        Else
            TextLibraryDataPath.Text = String.Empty
        End If

        If IO.Directory.Exists(sDBPath & "SubSystems") Then
            TextStackDataPath.Text = sDBPath & "SubSystems"
        Else
            TextStackDataPath.Text = String.Empty
        End If

        ' Only the data path is compared here. The sibling boxes can change without being
        ' compared.
        If currPath.Trim <> TextCompDataPath.Text.Trim Then
            IsDatabaseChanged = True
        End If
    End Sub

    Private Sub CommandLibraryDataPathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandLibraryDataPathBrowse.Click
        Dim currPath As String
        currPath = TextLibraryDataPath.Text.Trim
        FolderBrowserDialog1.Description = resManager.GetString("SelectSymbolLibraryPath")

        ' Starts the browser at the current symbol folder, or at the data folder when the symbol
        ' box is empty.
        If TextLibraryDataPath.Text <> String.Empty Then
            FolderBrowserDialog1.SelectedPath = TextLibraryDataPath.Text
        ElseIf TextCompDataPath.Text <> String.Empty Then
            FolderBrowserDialog1.SelectedPath = TextCompDataPath.Text
        End If

        If FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        TextLibraryDataPath.Text = FolderBrowserDialog1.SelectedPath

        If currPath.Trim <> TextLibraryDataPath.Text.Trim Then
            IsDatabaseChanged = True
        End If
    End Sub
    Private Sub CommandStackDataPathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandStackDataPathBrowse.Click
        Dim currPath As String
        currPath = TextStackDataPath.Text
        FolderBrowserDialog1.Description = resManager.GetString("SelectSubSystemsPath")

        ' Starts the browser at the current subsystem folder, or at the data folder when the
        ' subsystem box is empty.
        If TextStackDataPath.Text <> String.Empty Then
            FolderBrowserDialog1.SelectedPath = TextStackDataPath.Text
        ElseIf TextCompDataPath.Text <> String.Empty Then
            FolderBrowserDialog1.SelectedPath = TextCompDataPath.Text
        End If

        If FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        TextStackDataPath.Text = FolderBrowserDialog1.SelectedPath

        If currPath.Trim <> TextStackDataPath.Text.Trim Then
            IsDatabaseChanged = True
        End If
    End Sub


#End Region

#Region "Internet Settings Tab"

    Private Sub LoadTabInternetConSetting()
        Dim Host As String = String.Empty
        Dim Port As String = String.Empty
        Dim user As String = String.Empty
        Dim pwd As String = String.Empty
        Dim bEnableProxy As Boolean
        Dim bEnableAuthentication As Boolean


        Dim objUtil As New CUtility
        ' Fills the tab only when the read succeeds. Otherwise the designer defaults stay: direct
        ' connection, with authentication off and its boxes disabled.
        If objUtil.ReadProxySettings(Host, Port, user, pwd, bEnableProxy, bEnableAuthentication) Then
            Me.TxtHost.Text = Host.Trim
            Me.TxtPort.Text = Port.Trim
            Me.TxtUserName.Text = user.Trim
            Me.TxtPwd.Text = pwd.Trim

            If bEnableProxy = True Then
                ' Setting these fires the radio CheckedChanged handlers, which enable or disable
                ' the host and port boxes through ProxyRadSettings.
                Me.RadDirectConn.Checked = False
                Me.RadProxy.Checked = True

            Else
                Me.RadDirectConn.Checked = True
                Me.RadProxy.Checked = False

            End If

            If bEnableAuthentication = True Then
                Me.ChkAuth.Checked = True
                ' Enabled is set directly as well, because CheckedChanged does not fire when the
                ' stored value equals the checkbox's current state.
                Me.TxtUserName.Enabled = True
                Me.TxtPwd.Enabled = True
            Else
                Me.ChkAuth.Checked = False
                Me.TxtUserName.Enabled = False
                Me.TxtPwd.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns False at the first problem after showing a message and focusing the box. With a
    ''' proxy chosen, host and port are required. Whatever the choice, a host needs a numeric port
    ''' and a port needs a host, so host "proxy" with port "80a" fails the IsNumeric test. With
    ''' authentication on, both user name and password are required.
    ''' </summary>
    Private Function ValidateInternetConSettingsData() As Boolean
        If Me.RadProxy.Checked = True Then
            'host and port validation
            If Me.TxtHost.Text.Trim = "" Then
                MsgBox(resManager.GetString("EnterHost"), MsgBoxStyle.OkOnly, Me.Text)
                Me.TxtHost.Focus()
                Return False
            End If
            If Me.TxtPort.Text.Trim = "" Then
                MsgBox(resManager.GetString("EnterPort"), MsgBoxStyle.OkOnly, Me.Text)
                Me.TxtPort.Focus()
                Return False
            End If


        End If


        ' Runs even for a direct connection, so a half-filled host and port pair blocks OK in
        ' either mode.
        If Me.TxtHost.Text.Trim <> "" Then
            If Me.TxtPort.Text.Trim = "" Then
                MsgBox(resManager.GetString("EnterPort"), MsgBoxStyle.OkOnly, Me.Text)
                Me.TxtPort.Focus()
                Return False

            ElseIf IsNumeric(Me.TxtPort.Text.Trim) = False Then
                MsgBox(resManager.GetString("PortShouldBeNumericValue"), MsgBoxStyle.OkOnly, Me.Text)
                Me.TxtPort.Focus()
                Return False
            End If
        End If

        If Me.TxtPort.Text.Trim <> "" Then
            If Me.TxtHost.Text.Trim = "" Then
                MsgBox(resManager.GetString("EnterHost"), MsgBoxStyle.OkOnly, Me.Text)
                Me.TxtHost.Focus()
                Return False

            ElseIf IsNumeric(Me.TxtPort.Text.Trim) = False Then
                MsgBox(resManager.GetString("PortShouldBeNumericValue"), MsgBoxStyle.OkOnly, Me.Text)
                Me.TxtPort.Focus()
                Return False
            End If
        End If


        ' Blank passwords are rejected by the Trim test, so a password of spaces alone counts as
        ' empty.
        If Me.ChkAuth.Checked = True Then
            'user name and pwd validation
            If Me.TxtUserName.Text.Trim <> "" Then
                If Me.TxtPwd.Text.Trim = "" Then
                    MsgBox(resManager.GetString("EnterPassword"), MsgBoxStyle.OkOnly, Me.Text)
                    Me.TxtPwd.Focus()
                    Return False
                End If
            Else
                MsgBox(resManager.GetString("EnterUsername"), MsgBoxStyle.OkOnly, Me.Text)
                Me.TxtUserName.Focus()
                Return False

            End If
            If Me.TxtPwd.Text.Trim <> "" Then
                If Me.TxtUserName.Text.Trim = "" Then
                    MsgBox(resManager.GetString("EnterUsername"), MsgBoxStyle.OkOnly, Me.Text)
                    Me.TxtUserName.Focus()
                    Return False
                End If
            Else
                MsgBox(resManager.GetString("EnterPassword"), MsgBoxStyle.OkOnly, Me.Text)
                Me.TxtPwd.Focus()
                Return False

            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Host, port, user and password are saved as typed whatever the radio and checkbox states. The
    ''' two flags record whether the proxy and authentication apply.
    ''' </summary>
    Private Sub SaveInternetConSettings()
        Dim Host As String = String.Empty
        Dim Port As String = String.Empty
        Dim user As String = String.Empty
        Dim pwd As String = String.Empty
        Dim bEnableProxy As Boolean
        Dim bEnableAuthentication As Boolean
        If Me.ChkAuth.Checked = True Then
            bEnableAuthentication = True
        Else
            bEnableAuthentication = False
        End If

        If Me.RadProxy.Checked = True Then
            bEnableProxy = True
        Else
            bEnableProxy = False
        End If


        Host = Me.TxtHost.Text.Trim
        Port = Me.TxtPort.Text.Trim
        user = Me.TxtUserName.Text.Trim
        ' The password is trimmed before saving, so leading or trailing spaces are not kept.
        pwd = Me.TxtPwd.Text.Trim

        Dim objUtil As New CUtility
        objUtil.SaveConnectionSettings(bEnableAuthentication, bEnableProxy, Host, Port, user, pwd)
        objUtil = Nothing


    End Sub




    ''' <summary>
    ''' Host and port are disabled only when the direct connection is chosen. Their text is kept,
    ''' and it is still validated and saved.
    ''' </summary>
    Public Sub ProxyRadSettings()
        If Me.RadDirectConn.Checked = True Then
            Me.TxtHost.Enabled = False
            Me.TxtPort.Enabled = False

        Else
            Me.TxtHost.Enabled = True
            Me.TxtPort.Enabled = True

        End If


    End Sub

    ''' <summary>
    ''' Only toggles whether the boxes can be edited. Their contents stay, and are checked only
    ''' while the box is ticked.
    ''' </summary>
    Private Sub ChkAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAuth.CheckedChanged
        If Me.ChkAuth.Checked = True Then
            Me.TxtUserName.Enabled = True
            Me.TxtPwd.Enabled = True

        Else
            Me.TxtUserName.Enabled = False
            Me.TxtPwd.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Both radio handlers call the same routine because a switch changes both buttons. Whichever
    ''' fires, it reads the final RadDirectConn state.
    ''' </summary>
    Private Sub RadProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadProxy.CheckedChanged
        Call ProxyRadSettings()
    End Sub

    Private Sub RadDirectConn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadDirectConn.CheckedChanged
        Call ProxyRadSettings()

    End Sub
#End Region

End Class
