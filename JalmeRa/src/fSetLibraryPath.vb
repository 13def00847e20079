Imports System.IO
Imports VestLocalization
Imports HyDrawDataManger
Imports HyDrawLibraryManager_Utility

''' <summary>
''' Shows three folder paths loaded through CUtility and lets the user edit or browse for each, then
''' validates and saves them back through CUtility. The shared oResManager supplies every message
''' and caption, so SetResourceManager must be called before the first instance is constructed,
''' because New uses it right away. The OK handler runs its checks in a fixed order: empty text,
''' folder existence, expected contents, then the migration check. Only if all of these pass does it
''' write the paths and return OK. The three browse handlers share one FolderBrowserDialog1, and
''' picking the data folder can also fill in the other two paths.
''' </summary>
Public Class fSetLibraryPath

    ''' <summary>
    ''' Shared by all instances, so one call to SetResourceManager serves every dialog created
    ''' afterwards.
    ''' </summary>
    Private Shared oResManager As VestLocalization.ResManager

    Public Shared Sub SetResourceManager(ByVal oResMgr As ResManager)
        oResManager = oResMgr
    End Sub


    ''' <summary>
    ''' Each check stops at the first failure and moves focus to the box at fault, leaving the
    ''' dialog open. Every check works on the trimmed text.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'Data path
        If TextCompDataPath.Text.Trim = String.Empty Then
            MsgBox(oResManager.GetString("DataLibraryPathIsEmpty"), MsgBoxStyle.OkOnly, Me.Text)
            TextCompDataPath.Focus()
            Exit Sub
        End If
        'Symbol Library path
        If TextLibraryDataPath.Text.Trim = String.Empty Then
            MsgBox(oResManager.GetString("SymbolLibraryPathIsEmpty"), MsgBoxStyle.OkOnly, Me.Text)
            TextLibraryDataPath.Focus()
            Exit Sub
        End If
        'Stack path
        If TextStackDataPath.Text.Trim = String.Empty Then
            MsgBox(oResManager.GetString("SubSystemsPathIsEmpty"), MsgBoxStyle.OkOnly, Me.Text)
            TextStackDataPath.Focus()
            Exit Sub
        End If
        'Check folder existence
        If Not Directory.Exists(TextCompDataPath.Text.Trim) Then
            MsgBox(oResManager.GetString("DataLibraryFolderDoesNotExist"), MsgBoxStyle.OkOnly, Me.Text)
            TextCompDataPath.Focus()
            Exit Sub
        End If
        If Not Directory.Exists(TextLibraryDataPath.Text.Trim) Then
            MsgBox(oResManager.GetString("SymbolLibraryFolderDoesNotExist"), MsgBoxStyle.OkOnly, Me.Text)
            TextLibraryDataPath.Focus()
            Exit Sub
        End If
        If Not Directory.Exists(TextStackDataPath.Text.Trim) Then
            MsgBox(oResManager.GetString("SubSystemsFolderDoesNotExist"), MsgBoxStyle.OkOnly, Me.Text)
            TextStackDataPath.Focus()
            Exit Sub
        End If
        'Check if these folders comprises Hydraw Symbol data base file and other hydraw data file.
        If Not File.Exists(TextCompDataPath.Text.Trim + "\HyDrawData.mdb") Then
            MsgBox(oResManager.GetString("InvalidDataLibraryFolderDataFileDoesNotExist"), MsgBoxStyle.OkOnly, Me.Text)
            TextCompDataPath.Focus()
            Exit Sub
        End If
        ' A symbol library folder counts as valid only if it holds this subfolder; its contents
        ' are not inspected.
        If Not Directory.Exists(TextLibraryDataPath.Text.Trim + "\Miscellaneous Symbols") Then
            MsgBox(oResManager.GetString("InvalidSymbolLibraryFolderHydrawSymbolsFolderDoesNotExist"), MsgBoxStyle.OkOnly, Me.Text)
            TextLibraryDataPath.Focus()
            Exit Sub
        End If

        ' The sub-system database is expected one level down, in the MenuData subfolder.
        If Not File.Exists(TextStackDataPath.Text.Trim + "\MenuData\SubsystemData.mdb") Then
            MsgBox(oResManager.GetString("InvalidSubSystemsFolderSubSystemDataDoesNotExist"), MsgBoxStyle.OkOnly, Me.Text)
            TextStackDataPath.Focus()
            Exit Sub
        End If

        'Check if this database is already migrate after installation of Hydraw 7.00
        'Show migration form if not
        Dim oCompData As ComponentData = New ComponentData(TextCompDataPath.Text.Trim)
        ' The flag is read and the ComponentData disposed before the migration dialog opens on the
        ' same data path.
        Dim bIsMigrated As Boolean = oCompData.isDataAlreadyMigratedIn700
        oCompData.Dispose()
        oCompData = Nothing
        If Not bIsMigrated Then
            MigrateDatabase.SetResourceManager(oResManager)
            Dim oMigrate As MigrateDatabase = New MigrateDatabase(TextCompDataPath.Text.Trim)
            ' Any result other than OK closes this form without saving any path and without
            ' setting DialogResult to OK.
            If oMigrate.ShowDialog() <> DialogResult.OK Then
                oMigrate.Dispose()
                Me.Close()
                Exit Sub
            End If
            oMigrate.Dispose()
        End If

        ''Save paths to Registry

        Dim utility As CUtility = New CUtility
        ' The trimmed values are stored, so the saved paths match the ones just validated.
        utility.DataPath = Trim$(TextCompDataPath.Text)
        utility.SymbolLibraryPath = Trim$(TextLibraryDataPath.Text)
        utility.SubSystemDataPath = Trim(TextStackDataPath.Text)
        utility = Nothing
        ' This is the only place that reports OK, reached only after validation, migration and
        ' saving.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picking the data folder also proposes its siblings. For example, choosing "C:\HyDraw
    ''' Library\Data" gives the parent "C:\HyDraw Library\", and the handler then looks for "Symbol
    ''' Library" and "SubSystems" beside it.
    ''' </summary>
    Private Sub CommandCompDataPathBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandCompDataPathBrowse.Click

        Dim strProposedPath, strProposedParentFolder As String
        FolderBrowserDialog1.Description = oResManager.GetString("SelectDataLibraryPath")

        ' When the box is empty, the dialog starts from whatever SelectedPath it kept from its
        ' last use, which may have come from another browse button.
        If TextCompDataPath.Text <> String.Empty Then
            FolderBrowserDialog1.SelectedPath = TextCompDataPath.Text
        End If

        If FolderBrowserDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        TextCompDataPath.Text = FolderBrowserDialog1.SelectedPath
        strProposedPath = FolderBrowserDialog1.SelectedPath
        strProposedParentFolder = strProposedPath.Substring(0, strProposedPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
        If Directory.Exists(strProposedParentFolder + "Symbol Library") Then
            TextLibraryDataPath.Text = strProposedParentFolder + "Symbol Library"
        Else
            ' A missing sibling clears that box, which discards any path the user had entered
            ' there earlier.
            TextLibraryDataPath.Text = String.Empty
        End If
        If Directory.Exists(strProposedParentFolder + "SubSystems") Then
            TextStackDataPath.Text = strProposedParentFolder + "SubSystems"
        Else
            TextStackDataPath.Text = String.Empty
        End If

    End Sub

    Private Sub CommandLibraryDataPathBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandLibraryDataPathBrowse.Click

        FolderBrowserDialog1.Description = oResManager.GetString("SelectSymbolLibraryPath")

        ' Starts from the current symbol path if there is one, otherwise from the data path.
        If TextLibraryDataPath.Text <> String.Empty Then
            FolderBrowserDialog1.SelectedPath = TextLibraryDataPath.Text
        ElseIf TextCompDataPath.Text <> String.Empty Then
            FolderBrowserDialog1.SelectedPath = TextCompDataPath.Text
        End If


        ' Only Cancel is treated as abandoning the choice; any other result takes the selected
        ' path.
        If FolderBrowserDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        TextLibraryDataPath.Text = FolderBrowserDialog1.SelectedPath

    End Sub

    Private Sub CommandStackDataPathBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandStackDataPathBrowse.Click
        FolderBrowserDialog1.Description = oResManager.GetString("SelectSubSystemsPath")

        ' Uses the same fallback as the symbol browse, starting from the data path when this box
        ' is empty.
        If TextStackDataPath.Text <> String.Empty Then
            FolderBrowserDialog1.SelectedPath = TextStackDataPath.Text
        ElseIf TextCompDataPath.Text <> String.Empty Then
            FolderBrowserDialog1.SelectedPath = TextCompDataPath.Text
        End If

        If FolderBrowserDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        TextStackDataPath.Text = FolderBrowserDialog1.SelectedPath

    End Sub

    ''' <summary>
    ''' Any exception from CUtility is swallowed, so boxes filled before the failure keep their
    ''' values and the rest stay empty.
    ''' </summary>
    Private Sub fSetLibraryPath_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim utility As CUtility = New CUtility
            TextCompDataPath.Text = utility.DataPath
            TextLibraryDataPath.Text = utility.SymbolLibraryPath
            TextStackDataPath.Text = utility.SubSystemDataPath
            utility = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs after InitializeComponent because the controls and ToolTip1 must exist before their
        ' texts are replaced from resources.
        oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)
        oResManager.UpdateToolTipFromResourseFile(Me.Controls, Me.ToolTip1)
    End Sub

End Class
