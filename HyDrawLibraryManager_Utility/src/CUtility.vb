'======================================================================================================================
'CUtility :     This class define all generic structure , generic methods and genral properties
'               1. To read\save global and local configuration files
'               2. To update\modify global and local configuration files
'               3  Define global and local configuration properties for HyDraw Library Manager Application
'               4  Define constant value
'               5. Define utility methods
'               6. Get global and local setting path

Imports Microsoft.Win32
Imports System.Xml.Serialization
Imports System.IO
Imports Microsoft.Win32.Registry
Imports System.Data.OleDb

Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Visio
Imports Visio = Microsoft.Office.Interop.Visio

Imports VestLocalization

<ProgIdAttribute("CUtility_NET.CUtility")> _
Partial Public Class CUtility

    ''' <summary>
    ''' Keeps the application's paths, licensing values and user settings, and stores them as XML
    ''' through XmlSerializer. PathConfig is the serialized form of Config.xml: the CUtility
    ''' constructor reads it once into PathConfiguration, and every CUtility setter backed by
    ''' PathConfiguration at once rewrites the whole file through SaveConfigFile. LocalSettingsPath
    ''' decides which folder holds Config.xml, Settings.xml and the other files. It falls back from
    ''' the machine-wide folder to a seeded roaming-profile folder when the machine-wide one cannot
    ''' be written. The shared Settings methods keep one copy in Settings.xml and one as quoted XML
    ''' in a user cell of the first Visio page. The other members are helpers for path strings,
    ''' locale conversion, a bit-string proxy file, item ID incrementing and shape classification.
    ''' </summary>
    Public Class PathConfig
        Dim mvarDataLibraryPath As String = Nothing
        Dim mvarLockComputerName As String = Nothing
        Dim mvrIsStandAlone As Integer = 1
        Dim mvrLockServerPort As Integer
        Dim mvrProductSerialNumber As String = "000000"
        Dim mvrSolenoidNamingStyle As String = Nothing
        Dim mvrSymbolLibraryPath As String = Nothing
        Dim mvrsubSystemDataPath As String = Nothing
        Dim mvrLockAppId As String = Nothing
        Dim mvrMDToolsLibraryPath As String = Nothing
        Dim bolUseMDToolsData As Boolean = False
        Dim strQMPassword As String
        Dim strQMUserName As String

        Public Property QMUserName() As String
            Get
                Return (strQMUserName)
            End Get
            Set(ByVal Value As String)
                strQMUserName = Value
            End Set
        End Property

        Public Property QMPassword() As String
            Get
                Return (strQMPassword)
            End Get
            Set(ByVal Value As String)
                strQMPassword = Value
            End Set
        End Property

        Public Property UseMDToolsData() As Boolean
            Get
                Return (bolUseMDToolsData)
            End Get
            Set(ByVal Value As Boolean)
                bolUseMDToolsData = Value
            End Set
        End Property

        Public Property MDToolsLibraryPath() As String
            Get
                MDToolsLibraryPath = mvrMDToolsLibraryPath
            End Get
            Set(ByVal Value As String)
                mvrMDToolsLibraryPath = Value
            End Set
        End Property

        Public Property DataLibraryPath() As String
            Get
                DataLibraryPath = mvarDataLibraryPath
            End Get
            Set(ByVal Value As String)
                mvarDataLibraryPath = Value
            End Set
        End Property

        Public Property LockComputerName() As String
            Get
                LockComputerName = mvarLockComputerName
            End Get
            Set(ByVal Value As String)
                mvarLockComputerName = Value
            End Set
        End Property

        Public Property LockIsStandAlone() As Integer
            Get
                LockIsStandAlone = mvrIsStandAlone
            End Get
            Set(ByVal Value As Integer)
                mvrIsStandAlone = Value
            End Set
        End Property

        Public Property LockServerPort() As Integer
            Get
                LockServerPort = mvrLockServerPort
            End Get
            Set(ByVal Value As Integer)
                mvrLockServerPort = Value
            End Set
        End Property

        Public Property ProductSerialNumber() As String
            Get
                ProductSerialNumber = mvrProductSerialNumber
            End Get
            Set(ByVal Value As String)
                mvrProductSerialNumber = Value
            End Set
        End Property

        Public Property SolenoidNamingStyle() As String
            Get
                SolenoidNamingStyle = mvrSolenoidNamingStyle
            End Get
            Set(ByVal Value As String)
                mvrSolenoidNamingStyle = Value
            End Set
        End Property

        Public Property SubSystemDataPath() As String
            Get
                SubSystemDataPath = mvrsubSystemDataPath
            End Get
            Set(ByVal Value As String)
                mvrsubSystemDataPath = Value
            End Set
        End Property

        Public Property SymbolLibraryPath() As String
            Get
                SymbolLibraryPath = mvrSymbolLibraryPath
            End Get
            Set(ByVal Value As String)
                mvrSymbolLibraryPath = Value
            End Set
        End Property

        Public Property LockAppId() As String
            Get
                LockAppId = mvrLockAppId
            End Get
            Set(ByVal Value As String)
                mvrLockAppId = Value
            End Set
        End Property
    End Class


#Region "Code added to avoid load\unload Localization dll as Localization is handle"
    'Local forms of properties
    Dim mvarApplicationType As String
    Dim mvarLockLicenseFileName As String
    Dim mvarLockIsStandAlone As String
    Dim mvarLockLicenseFilePath As String
    Dim mvarLockComputerName As String
    Dim mvarLockHyDrawFeatureName As String
    Dim mvarLockHyDrawVersion As String

    Dim mvarEmailAddressProductActivate As String
    Dim mvarHyDrawPaymentPage As String
#End Region

    'Limited Number of Components and Symbol in Demo
    Private Const TotalSymbolsAllowedIndemo As Integer = 10
    Private Const TotalComponentsAllowedIndemo As Integer = 5

    ''' <summary>
    ''' Counts the drawing's symbols across all pages and shows a message box when the demo limits
    ''' are passed. It returns False at once whenever IsRelease is True. Ports count only toward the
    ''' overall limit of TotalSymbolsAllowedIndemo. Non-port, non-envelope symbols must also stay at
    ''' five or fewer. Example: the sixth counted symbol returns True, and so do 4 symbols plus 7
    ''' ports, since 11 &gt; 10.
    ''' </summary>
    Public Function HyDrawEvalVersionSymbolsLimitExceeded(ByVal VisDoc As Microsoft.Office.Interop.Visio.Document) As Boolean

        'If it is the official Version return false
        If IsRelease Then Return False

        Dim SymbolCount As Integer = 0
        Dim TotalCount As Integer
        Dim PortCount As Integer = 0

        TotalCount = 0


        'Count all HyDraw Symbols in Each page
        For Each VisPage As Microsoft.Office.Interop.Visio.Page In VisDoc.Pages
            For Each VisShape As Microsoft.Office.Interop.Visio.Shape In VisPage.Shapes

                ' Connectors are skipped here even when IsValidSymbol accepts them, so they never
                ' count toward either limit.
                If IsValidSymbol(VisShape) And Not IsDynamicConnector(VisShape) Then

                    If IsPortSymbol(VisShape) Then
                        PortCount += 1
                    Else
                        If Not IsEnvelope(VisShape) Then
                            SymbolCount += 1

                            If SymbolCount > 5 Then
                                MsgBox(oResmanager.GetString("HydrawEvaluationVersionIsLimitedToTenSymbols") + Environment.NewLine + oResmanager.GetString("WithAMaximumOfFiveComponents"), MsgBoxStyle.Critical, "HyDraw HLM2018 SP1 - CAD")
                                Return True
                            End If
                        End If

                    End If

                End If

                ' This total is checked after every shape, including shapes that were not counted,
                ' so the method returns as soon as the sum first passes the limit.
                If (SymbolCount + PortCount) > TotalSymbolsAllowedIndemo Then
                    MsgBox(oResmanager.GetString("HydrawEvaluationVersionIsLimitedToTenSymbols") + Environment.NewLine + oResmanager.GetString("WithAMaximumOfFiveComponents"), MsgBoxStyle.Critical, "HyDraw HLM2018 SP1 - CAD")
                    Return True
                End If
            Next
        Next

        Return False
    End Function

    Public ReadOnly Property DefaultResourcePath() As String
        Get
            ' Follows LocalSettingsPath, so it moves to the roaming folder whenever the
            ' machine-wide folder cannot be written.
            DefaultResourcePath = LocalSettingsPath & "\Resources\English"
        End Get
    End Property

    Public ReadOnly Property HyDrawResourcePath() As String
        Get

            HyDrawResourcePath = LocalSettingsPath & "\Resources"

        End Get
    End Property

    Public ReadOnly Property HyDrawPaymentPage() As String
        Get
            Dim strPayWeb As String = "http://www.exampleco.example/HyDrawV600Buy.asp"

            HyDrawPaymentPage = strPayWeb

        End Get

    End Property

    Public ReadOnly Property EmailAddressProductActivate() As String
        Get
            Dim strEmail As String = "Support@exampleco.example"
            EmailAddressProductActivate = strEmail
        End Get

    End Property
    'HLM(Name of Feature)

    Public ReadOnly Property LockHyDrawVersion() As String
        Get
            Dim strFeature As String = "HLM2013"
            LockHyDrawVersion = strFeature
        End Get
    End Property

    Public ReadOnly Property LockHyDrawFeatureName() As String
        Get
            Dim strFeature As String = "HLM"
            LockHyDrawFeatureName = strFeature
        End Get
    End Property

    Public Property LockComputerName() As String
        Get
            LockComputerName = PathConfiguration.LockComputerName
        End Get

        Set(ByVal Value As String)
            PathConfiguration.LockComputerName = Value
            ' Each assignment rewrites Config.xml at once, so a failed write throws back to the
            ' caller that set the property.
            SaveConfigFile()
        End Set
    End Property

    Public ReadOnly Property LockLicenseFilePath() As String
        Get
            ' Unlike the settings files, this path always uses the machine-wide folder and never
            ' falls back to the user's folder.
            LockLicenseFilePath = GlobalSettingsPath & "\LicCode"
        End Get
    End Property

    Public ReadOnly Property GlobalSettingsPath() As String
        Get
            ' The machine-wide root, a fixed subfolder of the common application data folder that
            ' all users share.
            GlobalSettingsPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\ExampleCo\HyDraw Library Manager 2018"
        End Get
    End Property

    Public ReadOnly Property LocalSettingsPath() As String
        Get

            ' Inside a property Get, the property name is the return variable, so
            ' LocalSettingsPath here means the value assigned so far and does not call the getter
            ' again. That is why the Catch block can pass it as the machine-wide source folder.
            LocalSettingsPath = GlobalSettingsPath
            Try
                ' Create configuration path in Common Application Directory
                Dim GlobalDirectoryTempWriter As System.IO.StreamWriter
                ' Write probe: creating DocSettings.xml shows whether the machine-wide folder can
                ' be written. The probe runs on every access, so any text in that file is replaced
                ' by an empty file each time.
                GlobalDirectoryTempWriter = New System.IO.StreamWriter(LocalSettingsPath & "\DocSettings.xml")
                GlobalDirectoryTempWriter.Close()
                GlobalDirectoryTempWriter.Dispose()
                GlobalDirectoryTempWriter = Nothing

                LocalSettingsPath = GlobalSettingsPath

            Catch ex As Exception

                Dim SettingPath As String

                ' Fallback folder under the roaming application data folder, created on first use
                ' so that the copies below have a target.
                SettingPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\ExampleCo\HyDraw Library Manager 2018"
                If Not (System.IO.Directory.Exists(SettingPath)) Then
                    System.IO.Directory.CreateDirectory(SettingPath)
                End If

                'copy (HyDrawLibrariesManager_Config.xml, HyDrawLibrariesManager_Settings.xml, HyDrawLibrariesManager_ConnectionLineProperty.xml) from
                'global resource to local resource in roaming profile if exist &  if local resource path is not exist
                If CopyFileToLocal("Config.xml", SettingPath, LocalSettingsPath) = False Then
                    System.IO.File.WriteAllText(SettingPath & "\Config.xml", My.Resources.Config)
                End If

                If CopyFileToLocal("Settings.xml", SettingPath, LocalSettingsPath) = False Then
                        System.IO.File.WriteAllText(SettingPath & "\Settings.xml", My.Resources.Settings)
                    End If

                    If CopyFileToLocal("ConnectionLineProperty.xml", SettingPath, LocalSettingsPath) = False Then
                        System.IO.File.WriteAllText(SettingPath & "\ConnectionLineProperty.xml", My.Resources.ConnectionLineProperty)
                End If

                ' Returned only when the probe failed, and only after the three files are in
                ' place, so readers such as ReadConfig find a Config.xml.
                LocalSettingsPath = SettingPath
            End Try

        End Get
    End Property
    ''' <summary>
    ''' Returns True when the file already exists in LocalPath, or when it was copied there from
    ''' CommonPath. Returns False when CommonPath lacks the file or any IO error occurs, and the
    ''' caller then writes the built-in default instead. LocalPath is the target and CommonPath is
    ''' the source.
    ''' </summary>
    Private Function CopyFileToLocal(ByVal FileName As String, ByVal LocalPath As String, ByVal CommonPath As String) As Boolean
        Try
            'if file exist perform copy
            If File.Exists(LocalPath & "\" & FileName) = False Then
                If System.IO.File.Exists(CommonPath & "\" & FileName) Then
                    'copy from global resource to local resource path
                    System.IO.File.Copy(CommonPath & "\" & FileName, LocalPath & "\" & FileName)
                    Return True
                End If
            Else
                ' copy successfully
                Return True
            End If
        Catch ex As Exception
            'got exception
            Return False
        End Try
        'file not exist
        Return False
    End Function

    Public ReadOnly Property PartsLsitSettingsFile() As String
        Get
            ' These file names resolve under LocalSettingsPath, so each access repeats the write
            ' probe and may set up the roaming folder.
            PartsLsitSettingsFile = LocalSettingsPath & "\PartsListSettings.xml"
        End Get
    End Property


    Public ReadOnly Property PortsLsitSettingsFile() As String
        Get
            PortsLsitSettingsFile = LocalSettingsPath & "\PortListSettings.xml"
        End Get
    End Property

    Public ReadOnly Property ConfigFile() As String
        Get
            ConfigFile = LocalSettingsPath & "\Config.xml"
        End Get
    End Property

    Public ReadOnly Property SettingsFile() As String
        Get
            SettingsFile = LocalSettingsPath & "\Settings.xml"
        End Get
    End Property
    ''' <summary>
    ''' Filled by ReadConfig in the constructor and never replaced afterwards. Every path and lock
    ''' property reads from and writes to this one object.
    ''' </summary>
    Dim PathConfiguration As PathConfig


    '########################################################################################################################################
    'LockServerPort Property

    Property LockServerPort() As String
        Get
            ' PathConfig stores the port as an Integer, and VB converts it here to its decimal
            ' text. In the setter, text that is not numeric fails that conversion and throws
            ' before Config.xml is saved.
            Dim strLockServerPort As String = PathConfiguration.LockServerPort
            LockServerPort = strLockServerPort
        End Get
        Set(ByVal Value As String)
            PathConfiguration.LockServerPort = Value
            SaveConfigFile()
        End Set
    End Property


    ''' <summary>
    ''' Stored in Config.xml as an Integer flag. 0 reads as False, and 1 or any other value reads as
    ''' True. For example, a hand-edited value of 2 still means stand-alone.
    ''' </summary>
    Property LockIsStandAlone() As Boolean
        Get
            Dim varLockIsStandAlone As String = PathConfiguration.LockIsStandAlone
            If Trim(varLockIsStandAlone) = "1" Then
                LockIsStandAlone = True
            ElseIf Trim(varLockIsStandAlone) = "0" Then
                LockIsStandAlone = False
            Else
                LockIsStandAlone = True
            End If

        End Get
        Set(ByVal Value As Boolean)
            Dim varLockIsStandAlone As String
            If Value = True Then
                varLockIsStandAlone = "1"
            Else
                varLockIsStandAlone = "0"
            End If

            ' The string "1" or "0" is converted to the Integer field, so only 1 or 0 are ever
            ' written back by this setter.
            PathConfiguration.LockIsStandAlone = varLockIsStandAlone
            SaveConfigFile()
        End Set
    End Property

    Public ReadOnly Property LockLicenseFileName() As String
        Get
            LockLicenseFileName = "HLM Lic Code.txt"
        End Get
    End Property

    Public ReadOnly Property ProductName() As String
        Get
            ProductName = "HyDraw Library Manager"
        End Get
    End Property

    Public ReadOnly Property ProductVersion() As String
        Get
            ProductVersion = "HLM2018 SP1 - CAD"
        End Get
    End Property
    Public ReadOnly Property ProductBuildVersion() As String
        Get
            ProductBuildVersion = "HLM2018.0.1.4"
        End Get
    End Property

    Public ReadOnly Property IsRelease() As Boolean
        Get
            ' Constant True, so the demo-limit check above returns False at its first line.
            Return True
        End Get
    End Property



    Public ReadOnly Property HyDrawV500ReleaseData() As Date
        Get
            HyDrawV500ReleaseData = #4/9/2010 7:00:00 PM#
        End Get
    End Property

    Public ReadOnly Property CompanyName() As String
        Get
            CompanyName = "ExampleCo, Inc."
        End Get
    End Property

    Public ReadOnly Property CopyRightInfo() As String
        Get
            CopyRightInfo = "2018 ExampleCo,Inc."
        End Get
    End Property

    Public ReadOnly Property LibraryName() As String
        Get
            LibraryName = "HyDrawData.mdb"
        End Get
    End Property
    Public ReadOnly Property SubsystemDatabaseName() As String
        Get
            SubsystemDatabaseName = "MyStacksData.mdb"
        End Get
    End Property
    Public ReadOnly Property UserLibraryData() As String
        Get
            UserLibraryData = "ComponentData.mdb"
        End Get
    End Property

    Public ReadOnly Property PI() As String
        Get
            PI = 22 / 7
        End Get
    End Property

    ''' <summary>
    ''' Requires DataPath, SymbolLibraryPath and SubSystemDataPath to be non-blank and to name
    ''' existing folders. A path that was never set is Nothing, so .Trim throws and the Catch
    ''' returns False instead of raising the error.
    ''' </summary>
    Public Function IsValidLibraryPaths() As Boolean
        Try
            If DataPath.Trim = String.Empty Then Return False
            If SymbolLibraryPath.Trim = String.Empty Then Return False
            If SubSystemDataPath.Trim = String.Empty Then Return False

            If Not Directory.Exists(DataPath) Then Return False
            If Not Directory.Exists(SymbolLibraryPath) Then Return False
            If Not Directory.Exists(SubSystemDataPath) Then Return False
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Property UseMDToolsData() As Boolean
        Get
            UseMDToolsData = PathConfiguration.UseMDToolsData
        End Get
        Set(ByVal Value As Boolean)
            PathConfiguration.UseMDToolsData = Value
            SaveConfigFile()
        End Set
    End Property

    Property QMUserName() As String
        Get
            QMUserName = PathConfiguration.QMUserName
        End Get
        Set(ByVal Value As String)
            PathConfiguration.QMUserName = Value
            SaveConfigFile()
        End Set
    End Property

    Property QMPassword() As String
        Get
            QMPassword = PathConfiguration.QMPassword
        End Get
        Set(ByVal Value As String)
            PathConfiguration.QMPassword = Value
            SaveConfigFile()
        End Set
    End Property

    Property MDToolLibraryPath() As String
        Get
            MDToolLibraryPath = PathConfiguration.MDToolsLibraryPath
        End Get
        Set(ByVal Value As String)
            PathConfiguration.MDToolsLibraryPath = Value
            SaveConfigFile()
        End Set
    End Property

    Property DataPath() As String
        Get
            DataPath = PathConfiguration.DataLibraryPath
        End Get
        Set(ByVal Value As String)
            PathConfiguration.DataLibraryPath = Value
            SaveConfigFile()
        End Set
    End Property

    Property SymbolLibraryPath() As String
        Get
            SymbolLibraryPath = PathConfiguration.SymbolLibraryPath
        End Get
        Set(ByVal Value As String)
            PathConfiguration.SymbolLibraryPath = Value
            SaveConfigFile()
        End Set
    End Property

    Property SubSystemDataPath() As String
        Get
            SubSystemDataPath = PathConfiguration.SubSystemDataPath
        End Get
        Set(ByVal Value As String)
            PathConfiguration.SubSystemDataPath = Value
            SaveConfigFile()
        End Set
    End Property
    Property ProductSerialNo() As String
        Get
            Dim strSerialNo As String = PathConfiguration.ProductSerialNumber
            ProductSerialNo = strSerialNo
        End Get
        Set(ByVal Value As String)
            PathConfiguration.ProductSerialNumber = Value
            SaveConfigFile()
        End Set
    End Property
    Public Function IsFileExist(ByVal FilePath As String) As Boolean

        IsFileExist = File.Exists(FilePath)
    End Function

    Public Function IsFolderExist(ByVal folderPath As String) As Boolean

        IsFolderExist = Directory.Exists(folderPath)

    End Function

    ''' <summary>
    ''' Strips every trailing backslash by recursing once per backslash. For example, "C:\Lib\\"
    ''' becomes "C:\Lib" after two calls. A root such as "C:\" becomes "C:".
    ''' </summary>
    Public Function UnqualifyPath(ByVal strPath As String) As String

        If Right(strPath, 1) = "\" Then
            UnqualifyPath = UnqualifyPath(Left(strPath, Len(strPath) - 1))
            Exit Function
        End If

        UnqualifyPath = strPath

    End Function

    Public Function AddQuotes(ByVal strVal As String) As String
        ' Doubles each embedded single quote and wraps the value in single quotes, which is the
        ' SQL string-literal form. For example, O'Neil becomes 'O''Neil'.
        AddQuotes = "'" & Replace(strVal, "'", "''") & "'"
    End Function


    Public Sub New()

        ' ReadConfig must run first, because every configuration property dereferences
        ' PathConfiguration. oResmanager is only needed by the demo-limit message box.
        Call ReadConfig()
        oResmanager = New ResManager()

    End Sub
    Private oResmanager As ResManager

    Public Function GetFileName(ByVal FilePath As String) As String
        ' A blank or whitespace-only path returns "". Otherwise the text after the last backslash
        ' is returned, so "C:\a\b.vss" gives "b.vss" and a path ending in "\" gives "".
        If Trim(FilePath) = "" Then GetFileName = "" : Exit Function

        Dim FileString() As String
        FileString = Split(FilePath, "\")


        GetFileName = FileString(UBound(FileString))

    End Function

    Public Function GetFileNameWithOutExt(ByVal FileName As String) As String
        Dim FileExt As String
        If Trim(FileName) = "" Then GetFileNameWithOutExt = "" : Exit Function

        FileExt = GetFileExt(FileName)
        ' Removes the extension found by GetFileExt from the end of the name. For example,
        ' "pump.tar.gz" gives the extension ".gz" and the result "pump.tar". A name without a dot
        ' is returned unchanged.
        GetFileNameWithOutExt = Left(FileName, Len(FileName) - Len(FileExt))

    End Function
    Public Function GetFolderPath(ByVal FilePath As String) As String
        Dim FolderPath As String
        Dim i As Int16
        ' Rebuilds every segment except the last and keeps the trailing backslash. For example,
        ' "C:\a\b.vss" gives "C:\a\". A path with no backslash gives "".
        If Trim(FilePath) = "" Then GetFolderPath = "" : Exit Function

        Dim FileString() As String
        FileString = Split(FilePath, "\")

        FolderPath = ""

        For i = 0 To UBound(FileString) - 1
            FolderPath = FolderPath & FileString(i) & "\"
        Next

        GetFolderPath = FolderPath
    End Function

    Public Function GetFileExt(ByVal FileName As String) As String
        Dim FileString() As String
        Dim FileExt As String
        If Trim(FileName) = "" Then GetFileExt = "" : Exit Function

        ' Only the text after the last dot counts as the extension, with the dot put back in
        ' front. For example, "x.y.vsd" gives ".vsd" and "readme" gives "".
        FileString = Split(FileName, ".")
        If UBound(FileString) > 0 Then
            FileExt = "." & FileString(UBound(FileString))
        Else
            FileExt = ""
        End If

        GetFileExt = FileExt

    End Function

    Public Function isNullThenBlank(ByVal strVal) As String
        '###################################################################################################################################
        '   This function replace DBNull with Blank String
        '
        ' Parameters
        '####################################################################################################################################
        If IsDBNull(strVal) Then
            isNullThenBlank = ""
        Else
            isNullThenBlank = strVal
        End If
    End Function

    Public Function ConvertToEnUSLocale(ByVal strVal As Double) As String

        'This function add support from .XML file to send Double Data

        Dim sNewCulturInfo As System.Globalization.CultureInfo
        sNewCulturInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        ' Formats with the en-US number format, so the decimal separator is always a dot. For
        ' example, 1234.5 becomes "1234.5" even on a machine set to a comma-decimal culture.
        Return strVal.ToString(sNewCulturInfo.NumberFormat)

    End Function


    Public Function ConvertToCurrentLocale(ByVal strVal As String) As Double

        'This function convert the value from XML file, not using CDbl( because it can fail in diferent conutries

        Dim CurrentCulturInfo As System.Globalization.CultureInfo
        CurrentCulturInfo = System.Globalization.CultureInfo.CurrentCulture

        Dim dblTempVal As Double
        ' Val always reads a dot as the decimal point and stops at the first character it cannot
        ' use. "3.5" gives 3.5, while "3,5" gives 3.
        dblTempVal = Val(strVal)
        dblTempVal = dblTempVal.ToString(CurrentCulturInfo.NumberFormat)

        ConvertToCurrentLocale = dblTempVal
    End Function

    ''' <summary>
    ''' Loads only Settings.xml and does not look at any document. A temporary CUtility is created
    ''' to resolve the file path, which also reads Config.xml. Bad XML yields a new default
    ''' Settings, but a missing file throws from the StreamReader constructor, which sits outside
    ''' the Try.
    ''' </summary>
    Public Shared Function ReadApplicationSetting() As Settings
        Dim oReaderLoc As StreamReader
        Dim obj As Settings = Nothing

        Dim oUtility As New CUtility
        Dim oXMLLoc As XmlSerializer
        Dim SettingsFileLoc As String

        'If user Setting in current Document is empty, get settings from local file
        oXMLLoc = New XmlSerializer(GetType(HyDrawLibraryManager_Utility.Settings))
        SettingsFileLoc = oUtility.SettingsFile

        ' The reader is opened before the Try, so Close below still runs after a deserialization
        ' failure.
        oReaderLoc = New StreamReader(SettingsFileLoc)

        'Store user settings in global setting
        Try

            obj = CType(oXMLLoc.Deserialize(oReaderLoc), Settings)

        Catch ex As Exception
            obj = New Settings()
        End Try
        oReaderLoc.Close()
        oXMLLoc = Nothing
        oReaderLoc = Nothing

        Return obj
    End Function


    ''' <summary>
    ''' Returns one Settings object per call. With no document it returns the Settings.xml values. A
    ''' document that has no stored settings gets the file values saved into it, and those values
    ''' are returned. Otherwise the document's own settings are returned, except that the two
    ''' load-at-startup flags are always taken from the file.
    ''' </summary>
    Public Shared Function ReadData(ByVal Doc As Visio.Document) As Settings

        Dim oReader As StreamReader
        Dim obj As Settings = Nothing
        Dim ObjForCompare As Settings = Nothing

        Dim oUtility As New CUtility
        Dim oXML As XmlSerializer
        Dim SettingsFile As String

        'If user Setting in current Document is empty, get settings from local file
        oXML = New XmlSerializer(GetType(HyDrawLibraryManager_Utility.Settings))
        SettingsFile = oUtility.SettingsFile
        oReader = New StreamReader(SettingsFile)
        'Store user settings in global setting
        Try
            obj = CType(oXML.Deserialize(oReader), Settings)

        Catch ex As Exception
            obj = New Settings()
        End Try
        oReader.Close()
        oXML = Nothing
        oReader = Nothing


        If Doc Is Nothing Then
            'Activation is successfull, return default values 
            Return obj
        Else
            ObjForCompare = GetDocSetting(Doc)
            If ObjForCompare Is Nothing Then
                'if document settings is empty, save organistion default settings to document
                SaveDocSetting(obj, Doc)
                Return obj
            Else
                'Change made on 4th Dec to active propert Manager and explorer when user reactivate organisation setting(no change except this settings by the user)
                ObjForCompare.PropertyManagerLoadAtStartup = obj.PropertyManagerLoadAtStartup
                ObjForCompare.ExplorerLoadAtStartup = obj.ExplorerLoadAtStartup
                'Since the document has settings, return document settings
                Return ObjForCompare
            End If
        End If

    End Function


    ''' <summary>
    ''' Overwrites Settings.xml with obj and then, when Doc is given, embeds the same values in the
    ''' document. Passing Nothing updates only the file.
    ''' </summary>
    Public Shared Sub SaveData(ByVal obj As Settings, ByVal Doc As Visio.Document)
        Dim oWriter As StreamWriter
        Dim oUtility As New CUtility
        Dim oXML As XmlSerializer
        Dim SettingsFile As String
        'Save default data to the file also
        oXML = New XmlSerializer(GetType(HyDrawLibraryManager_Utility.Settings))
        SettingsFile = oUtility.SettingsFile
        oWriter = New StreamWriter(SettingsFile)
        oXML.Serialize(oWriter, obj)
        oWriter.Close()
        oXML = Nothing

        oWriter = Nothing
        oUtility = Nothing

        If Not Doc Is Nothing Then
            SaveDocSetting(obj, Doc)
        End If

    End Sub


    ''' <summary>
    ''' Reads ProxySettings.dat, which SaveConnectionSettings writes as "auth;proxy;bits". The bits
    ''' decode to "host;port;user;password*", and the password is the text before the "*". Returns
    ''' False on any failure, such as a missing file, non-numeric flags or too few fields. The ByRef
    ''' arguments may already have been partly assigned when that happens.
    ''' </summary>
    Public Function ReadProxySettings(ByRef host As String, ByRef port As String, ByRef username As String, ByRef password As String, ByRef IsProxyConnection As Boolean, ByRef IsAuthRequired As Boolean) As Boolean

        Dim FilePath As String

        FilePath = LocalSettingsPath & "\ProxySettings.dat"

        Try

            Dim myReader As New StreamReader(FilePath)
            Dim file_string As String = myReader.ReadToEnd()
            myReader.Close()

            Dim a_string() As String
            a_string = file_string.Split(";")

            If CType(a_string(0), Double) = 0 Then IsAuthRequired = False Else IsAuthRequired = True
            If CType(a_string(1), Double) = 0 Then IsProxyConnection = False Else IsProxyConnection = True
            ' The written line ends with the line breaks from WriteLine and vbCrLf, so its length
            ' is not a multiple of 8. ConvertBinaryToText fails on that final short group and
            ' returns the text decoded so far.
            file_string = ConvertBinaryToText(a_string(2))

            a_string = file_string.Split(";")
            host = a_string(0)
            port = a_string(1)
            username = a_string(2)

            ' The "*" written after the password marks where it ends, so anything after it is
            ' dropped.
            a_string = a_string(3).Split("*")
            password = a_string(0)

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes one line: the two flags as "1;" or "0;", then each character of
    ''' "host;port;user;password*" as eight binary digits. For example, "A" (code 65) becomes
    ''' "01000001". Only the low eight bits of each character code are kept. Returns False when the
    ''' file cannot be written.
    ''' </summary>
    Public Function SaveConnectionSettings(ByVal IsAuTh As Boolean, ByVal IsProxy As Boolean, ByVal Host As String, ByVal Port As String, ByVal UserName As String, ByVal Password As String)

        Dim FilePath = LocalSettingsPath & "\ProxySettings.dat"

        Dim s As String = String.Empty

        If IsAuTh Then s = s & 1 & ";" Else s = s & 0 & ";"
        If IsProxy Then s = s & 1 & ";" Else s = s & 0 & ";"



        Dim MergedString As String
        Dim NewString As String
        Dim ByteStr As String
        Dim i As Integer

        MergedString = Host & ";" & Port & ";" & UserName & ";" & Password & "*"
        NewString = String.Empty
        For i = 0 To MergedString.Length - 1
            ByteStr = LongToBinary(Asc(MergedString.Substring(i, 1)))
            ' LongToBinary returns 64 bits in space-separated bytes, so the last 8 characters are
            ' exactly the lowest byte.
            NewString = NewString & ByteStr.Substring(ByteStr.Length - 8)
        Next i
        s = s + NewString

        Try

            Using sw As New StreamWriter(FilePath, False)

                sw.WriteLine(s & vbCrLf)

                sw.Close()

                Return True

            End Using

        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Decodes consecutive 8-character bit groups back into characters, so "01000001" becomes 65
    ''' and then "A". When a group is short or invalid, the characters decoded so far are returned
    ''' instead of raising an error.
    ''' </summary>
    Private Function ConvertBinaryToText(ByVal Str As String) As String

        Dim AllByte As String = String.Empty
        Dim lValue As Long
        Dim strTemp As String
        Dim i As Integer

        Dim ByteStr As String

        Try
            For i = 0 To Str.Length - 1 Step 8
                ByteStr = Str.Substring(i, 8)
                lValue = BinaryToLong(ByteStr)
                AllByte = AllByte & Chr(lValue)
            Next i
        Catch ex As Exception
            Return AllByte
        End Try

        Return AllByte

    End Function

    ''' <summary>
    ''' Builds the binary text from the 16-digit hex form, four bits per hex digit with the most
    ''' significant bit first. For example, 65 becomes hex 0000000000000041, and its last byte is
    ''' "01000001". With separate_bytes, a space follows every 8 bits, giving eight groups in 71
    ''' characters.
    ''' </summary>
    Private Function LongToBinary(ByVal long_value As Long, _
                Optional ByVal separate_bytes As Boolean = True) _
            As String
        Dim hex_string As String = long_value.ToString("X")
        hex_string = hex_string.PadLeft(16, "0")

        ' Turn the value into a binary string.
        Dim result As String = ""
        For i As Integer = 0 To 15
            Dim digit As Integer = Integer.Parse( _
                hex_string.Substring(i, 1), _
                System.Globalization.NumberStyles.HexNumber)
            Dim bit_value As Integer = 8
            Dim digit_string As String = ""
            For bits As Integer = 0 To 3
                If (digit And bit_value) <> 0 Then
                    digit_string &= "1"
                Else
                    digit_string &= "0"
                End If
                bit_value \= 2
            Next bits
            result &= digit_string
        Next i

        ' Add spaces between bytes if desired.
        If separate_bytes Then
            Dim temp As String = ""
            For i As Integer = 0 To result.Length - 8 Step 8
                temp &= result.Substring(i, 8) & " "
            Next i
            result = temp.Substring(0, temp.Length - 1)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Removes an optional "&amp;B" prefix and any spaces, then left-pads to 64 bits. Each 4-bit
    ''' group is read from its rightmost bit with weights 1, 2, 4 and 8 to form one hex digit, and
    ''' the hex string is parsed as a Long. For example, "01000001" gives hex digits 4 and 1, which
    ''' is 65.
    ''' </summary>
    Private Function BinaryToLong(ByVal binary_value As String) As Long
        ' Strip spaces from the string.
        binary_value = binary_value.Trim.ToUpper()
        If binary_value.StartsWith("&B") Then
            binary_value = binary_value.Substring(2)
        End If
        binary_value = binary_value.Replace(" ", "")

        ' Pad the string so it is a multiple of 4 bits long.
        binary_value = binary_value.PadLeft(64, "0")

        ' Convert the value into a hex string.
        Dim hex_result As String = ""
        For i As Integer = 0 To 15
            ' Get the next 4 bits.
            Dim bit_value As Integer = 1
            Dim hex_digit As Integer = 0
            For bits As Integer = 3 To 0 Step -1
                If binary_value.Substring(i * 4 + bits, 1).Equals("1") Then
                    hex_digit += bit_value
                End If
                bit_value *= 2
            Next bits
            ' Convert the result into a hex digit.
            hex_result &= hex_digit.ToString("X")
        Next i

        ' Turn the hex string into a Long.
        Return Long.Parse(hex_result, System.Globalization.NumberStyles.HexNumber)
    End Function

    ''' <summary>
    ''' Stores obj as XML text in the User.HyDrawSettings cell of the first page's PageSheet, adding
    ''' the row if needed. The XML is first serialized to DocSettings.xml in the local settings
    ''' folder and then read back as one string, so that folder must be writable.
    ''' </summary>
    Private Shared Sub SaveDocSetting(ByVal obj As Settings, ByVal Doc As Visio.Document)
        '******************** Get Utility Class Object ************************

        Dim oUtility As New CUtility
        Dim strXMLFilePath As String
        '******************** Save all data to Document Level *******************************
        Dim PageSheet As Visio.Shape
        PageSheet = Doc.Pages.Item(1).PageSheet

        strXMLFilePath = oUtility.LocalSettingsPath() & "\DocSettings.xml"

        oUtility = Nothing
        ' A result of 0 means the cell exists neither locally nor through inheritance, so the
        ' named row is added to the User section.
        If PageSheet.CellExistsU("User.HyDrawSettings", -1) = 0 Then
            PageSheet.AddNamedRow(Visio.VisSectionIndices.visSectionUser, "HyDrawSettings", 0)
        End If

        Dim oWriter As StreamWriter
        oWriter = New StreamWriter(strXMLFilePath)
        Dim oXML As XmlSerializer
        oXML = New XmlSerializer(GetType(Settings))
        oXML.Serialize(oWriter, obj)
        oWriter.Close()
        oXML = Nothing
        oWriter = Nothing

        Dim ReadReader As StreamReader

        ReadReader = New StreamReader(strXMLFilePath)
        Dim xmlSettingsString As String
        xmlSettingsString = ReadReader.ReadToEnd()
        ReadReader.Close()

        ' A Visio formula string literal needs each embedded double quote doubled. For example,
        ' version="1.0" is stored as version=""1.0"" inside the outer quotes.
        PageSheet.Cells("User.HyDrawSettings").Formula = """" & xmlSettingsString.Replace("""", """""") & """"

        PageSheet = Nothing
    End Sub

    ''' <summary>
    ''' Keeps the last item ID as a quoted string in the User.HyDrawItemNumber cell of the first
    ''' page, adding the row when it is missing.
    ''' </summary>
    Public Shared Sub SaveLastItemIDUsed(ByVal LastItemIDUsed As String, ByVal VisDoc As Microsoft.Office.Interop.Visio.Document)
        Dim VPage As Microsoft.Office.Interop.Visio.Page

        VPage = VisDoc.Pages.Item(1)

        If VPage.PageSheet.CellExistsU("User.HyDrawItemNumber", 0) = 0 Then
            VPage.PageSheet.AddNamedRow(Visio.VisSectionIndices.visSectionUser, "HyDrawItemNumber", 0)
        End If
        VPage.PageSheet.Cells("User.HyDrawItemNumber").FormulaU = """" & LastItemIDUsed & """"
        VPage = Nothing

    End Sub


    ''' <summary>
    ''' Returns the ID after CurrentID. Blank gives "1", and a plain integer gives the next one, so
    ''' "9" gives "10". Otherwise the numeric suffix is incremented, so "A9" gives "A10" and "P-3"
    ''' gives "P-4". When the text ends in a letter, that letter is advanced, so "AB" gives "AC". A
    ''' final Z or z wraps to A or a and carries into the prefix, so "AZ" gives "BA" and "ZZ" gives
    ''' "ZAA".
    ''' </summary>
    Public Shared Function GetNewItemID(ByVal CurrentID As String) As String
        Dim strCurrentitemID As String
        Dim intCurrentitemID As Integer

        strCurrentitemID = CurrentID
        intCurrentitemID = 0

        If strCurrentitemID.Trim = String.Empty Then Return 1

        If Int32.TryParse(strCurrentitemID, intCurrentitemID) Then
            intCurrentitemID = intCurrentitemID + 1
            Return intCurrentitemID.ToString
        Else
            Dim FPart As String
            Dim SPart As String
            Dim inSPart As Integer
            SPart = String.Empty
            FPart = String.Empty
            If strCurrentitemID.Length > 1 Then

                'split the text to First and Second part
                SplitText(strCurrentitemID, FPart, SPart)
            Else
                'Only one character
                SPart = strCurrentitemID
                FPart = String.Empty
            End If
            If Int32.TryParse(SPart, inSPart) Then
                If inSPart < 0 Then
                    ' A negative suffix is moved one step further from zero, so -3 becomes -4 and
                    ' its magnitude grows like a positive one would.
                    inSPart = inSPart - 1
                    Return FPart & inSPart.ToString
                Else
                    inSPart = inSPart + 1
                    Return FPart & inSPart.ToString
                End If

            Else
                inSPart = Convert.ToInt32(Convert.ToChar(SPart))
                If Char.ToUpper(CType(SPart, Char), New Globalization.CultureInfo("en-US")) <> "Z" Then
                    inSPart = inSPart + 1
                    Return FPart & Convert.ToChar(inSPart)
                Else
                    'u=85, z=90
                    inSPart = inSPart - 25
                    ' Subtracting 25 maps Z (90) to A (65) and z (122) to a (97). The carry then
                    ' goes into the prefix. A one-letter ID such as "Z" has an empty prefix and
                    ' becomes "A".
                    Return ChangeFirstPart(FPart) & Convert.ToChar(inSPart)
                End If
            End If


        End If

    End Function

    ''' <summary>
    ''' Advances the last character of the prefix: a letter from A to Y or a to y moves to the next
    ''' letter. Z or z is kept and "A" or "a" is appended, so "AZ" gives "AZA". An empty prefix, or
    ''' one ending in any other character, is returned unchanged.
    ''' </summary>
    Private Shared Function ChangeFirstPart(ByVal FPart As String) As String
        If Not FPart.Trim = String.Empty Then

            Dim strFPart As String
            Dim intFpart As Integer

            strFPart = FPart.Substring(FPart.Length - 1)
            intFpart = Convert.ToInt32(Convert.ToChar(strFPart))

            'Number starts at '65' Ends at '90'
            'Letters starts at '97' Ends at '122'
            If intFpart > 64 And intFpart < 90 Then
                'B to Y or b to y
                Return FPart.Substring(0, FPart.Length - 1) & Convert.ToChar(intFpart + 1)
            ElseIf intFpart = 90 Then
                'Change Z to ZA
                Return FPart & "A"
            ElseIf intFpart > 96 And intFpart < 122 Then
                'B to Y or b to y
                Return FPart.Substring(0, FPart.Length - 1) & Convert.ToChar(intFpart + 1)
            ElseIf intFpart = 122 Then
                'Change z to za
                Return FPart & "a"
            End If

        End If

        Return FPart

    End Function

    ''' <summary>
    ''' Grows a suffix from the right while it still parses as an Int32, then splits just before the
    ''' first character that breaks the parse. For example, "AB12" gives "AB" and "12", and a
    ''' leading minus sign joins the suffix. When the last character is not numeric, the loop exits
    ''' on its first pass with a one-character suffix. When the whole text parses, the loop ends
    ''' with an empty FisrtPart.
    ''' </summary>
    Public Shared Sub SplitText(ByVal TextToSplit As String, ByRef FisrtPart As String, ByRef Secondpart As String)

        Dim Size As Integer
        Dim i As Integer
        Dim intTemp As Integer

        Size = TextToSplit.Length


        For i = 1 To Size
            'get the last charactors of the string to split, SecondPart
            Secondpart = TextToSplit.Substring(Size - i)
            'Get the remaining text to First part of the string
            FisrtPart = TextToSplit.Substring(0, Size - i)
            If Not Int32.TryParse(Secondpart, intTemp) Then
                'Break if the string is a whole(no more characters on the left side)
                'If i <= 1, If it is a decimal make last digit whole
                If i <= 1 Then Exit For
                'Since text has reached to a whole(or not a decimal) Number, take one extra charactor for FirstPart(if i = 2)
                'To keep both FisrtPart, SecondPart digit as beauty
                Secondpart = TextToSplit.Substring(Size - (i - 1))
                FisrtPart = TextToSplit.Substring(0, Size - (i - 1))
                Exit Sub
            End If
        Next

    End Sub

    Public Shared Function IsDynamicConnector(ByVal oShape As Microsoft.Office.Interop.Visio.Shape) As Boolean
        Dim oCulture As System.Globalization.CultureInfo

        oCulture = New System.Globalization.CultureInfo("en-US")
        'Check for typicall visio Dynamic Connector
        If oShape.NameU.ToUpper(oCulture).Contains("Dynamic connector".ToUpper(oCulture)) Then
            Return True
        End If

        Return False

    End Function
    Public Shared Function IsHyDrawConnector(ByVal oShape As Microsoft.Office.Interop.Visio.Shape) As Boolean
        Dim oCulture As System.Globalization.CultureInfo

        oCulture = New System.Globalization.CultureInfo("en-US")
        'Check for typicall visio Dynamic Connector
        If oShape.NameU.ToUpper(oCulture).Contains("Dynamic connector".ToUpper(oCulture)) Then
            'Check for HyDraw Connector
            If oShape.CellExistsU("Prop.HyDraw_ConnectionType", 0) = -1 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' A shape counts only when it has a Prop.HyDraw_ItemID cell and is either a group shape or a
    ''' connector that IsHyDrawConnector accepts. Any COM error while reading the shape returns
    ''' False.
    ''' </summary>
    Public Shared Function IsValidSymbol(ByVal oShape As Microsoft.Office.Interop.Visio.IVShape) As Boolean

        Try

            '********************************* Check Prop.HyDraw_Version********************************************
            ' HyDraw Version Property is a Hidden Property, only shapes with that property can be a HyDraw Symbol
            ' Prop.HyDraw_ItemID contains the Item ID, but if the item id repeats, a Dialog box will popup to user.
            ' HLM Version 2.0.0.3, changed Hyd_Version to Prop.HyDraw_ItemID
            '##########################################################################

            If oShape.CellExistsU("Prop.HyDraw_ItemID", 0) = -1 Then
                If Not IsHyDrawConnector(oShape) Then
                    If oShape.Type = Visio.VisShapeTypes.visTypeGroup Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If

            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Matches the display text against the localized resource strings, so the input must be in the
    ''' current UI language. Cases are tried in order, and unmatched text returns kNone.
    ''' </summary>
    Public Shared Function GetBalloonTypeIndex(ByVal BalloonTypeString As String) As Settings.EnumBalloonType
        Dim oResmanager As New ResManager()

        Select Case BalloonTypeString
            Case oResmanager.GetString("None")
                Return Settings.EnumBalloonType.kNone
            Case oResmanager.GetString("Circle")
                Return Settings.EnumBalloonType.kCircle
            Case oResmanager.GetString("Oval")
                Return Settings.EnumBalloonType.kOval
            Case oResmanager.GetString("Rectangle")
                Return Settings.EnumBalloonType.kRectangle
            Case oResmanager.GetString("Rounded Rectangle")
                Return Settings.EnumBalloonType.kRoundedRectangle
            Case oResmanager.GetString("Hexagon")
                Return Settings.EnumBalloonType.kHexagon
            Case Else
                Return Settings.EnumBalloonType.kNone
        End Select


    End Function

    ''' <summary>
    ''' Loads PathConfiguration from ConfigFile, using the defaults of a new PathConfig when the
    ''' file cannot be opened or parsed. Resolving ConfigFile runs LocalSettingsPath, which may
    ''' first set up the roaming folder.
    ''' </summary>
    Private Sub ReadConfig()


        Try
            Dim oReader As StreamReader


            Dim oXML As XmlSerializer

            oXML = New XmlSerializer(GetType(PathConfig))

            oReader = New StreamReader(ConfigFile)

            'Store default connector setting in DefaultSetting

            Try
                ' The inner Try lets the reader still be closed after bad XML. The outer Catch
                ' handles the case where the file cannot be opened at all.
                PathConfiguration = CType(oXML.Deserialize(oReader), PathConfig)
            Catch ex As Exception
                PathConfiguration = New PathConfig()

            End Try


            oReader.Close()
            oXML = Nothing
            oReader = Nothing
        Catch ex As Exception
            PathConfiguration = New PathConfig()
        End Try

    End Sub


    ''' <summary>
    ''' Writes the whole PathConfiguration over ConfigFile. Each configuration setter calls it, so
    ''' one assignment saves every stored value, and any IO error goes back to the setter's caller.
    ''' </summary>
    Private Sub SaveConfigFile()

        ' Save to Path Config_XML file
        Dim oWriter As StreamWriter

        Dim oXML As XmlSerializer
        oXML = New XmlSerializer(GetType(PathConfig))

        oWriter = New StreamWriter(ConfigFile)

        oXML.Serialize(oWriter, PathConfiguration)
        oWriter.Close()
        oXML = Nothing

        oWriter = Nothing

    End Sub

End Class
