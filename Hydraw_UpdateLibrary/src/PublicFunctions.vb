Imports System.ServiceModel
Imports System.ComponentModel
Imports System.Net
Imports VestLocalization
Imports HyDrawLibraryManager_Utility

''' <summary>
''' Wraps one WCF data-service client so the update screens can fetch symbol-library data without
''' handling service faults themselves. OpenClient builds a configured client, runs ProxyChecking to
''' set process-wide proxy settings, applies the fixed credentials and opens the channel. Every
''' fetch method then reuses that shared client field, and CloseClient closes and clears it, so
''' fetches must fall between OpenClient and CloseClient. The fetch methods do not throw service
''' errors: each clears ExceptionOccurred, and on failure sets it together with ServiceEx and
''' returns Nothing, 0 or "0" instead of data. The _new methods select symbols by DataTables of new
''' or modified symbols, where the older ones pass a stored server date.
''' </summary>
Public Class PublicFunctions

    ''' <summary>
    ''' Caption text, looked up once in the constructor by resource key.
    ''' </summary>
    Dim msgboxCaption As String
    ''' <summary>
    ''' Service account name, from the settings as passWord is; together they are written into the
    ''' credentials of both the main client and the probe client in ProxyChecking before Open.
    ''' </summary>
    Dim userName As String = My.Settings.ServiceUserName
    Dim passWord As String = My.Settings.ServicePassword
    ''' <summary>
    ''' Shared channel used by every fetch method; set by OpenClient or Testing and reset to Nothing
    ''' by CloseClient, so fetches made while it is Nothing fail.
    ''' </summary>
    Private client As HyDrawDataService.HyDrawDataServiceClient
    Private oResManager As New ResManager

    'SHIFT FUNCTIONS OF LIBRARY UPDATE TO PUBLIC FUNCTIONS
    'Open Client
    Public Function OpenClient(ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception) As Boolean
        ' A fresh client is built on every open and replaces any earlier one without closing it;
        ' this call sits outside the Try, so its exceptions reach the caller.
        client = Hydraw_UpdateLibrary.HyDrawDataServiceClientConfigurator.GetConfiguredClient
        Try
            ' Proxy settings are applied before Open so the channel connects through them;
            ' ProxyChecking may also end the application if no probe client can be built.
            ProxyChecking()
            client.ClientCredentials.UserName.UserName = userName
            client.ClientCredentials.UserName.Password = passWord
            ' Any failure here, including bad credentials, a malformed proxy address or an
            ' unreachable endpoint, is reported through the ByRef arguments and a False result
            ' rather than thrown; on success those arguments are left as the caller passed them.
            client.Open()
            Return True
        Catch Sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = Sysex
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs a full connect-and-fetch round trip (component types, then the update table) on a new
    ''' client and always closes it in Finally; failures land in the class-level ExceptionOccurred
    ''' and ServiceEx, and only a round trip without failure returns True.
    ''' </summary>
    Function Testing() As Boolean
        client = Hydraw_UpdateLibrary.HyDrawDataServiceClientConfigurator.GetConfiguredClient
        Try
            ProxyChecking()
            client.ClientCredentials.UserName.UserName = userName
            client.ClientCredentials.UserName.Password = passWord
            client.Open()
            Dim componentTypes = client.GetComponentTypesWithSymbol(1)
            Dim updates = GetNumberOfUpdates_new()
            Return Not ExceptionOccurred
        Catch Sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = Sysex
        Finally
            CloseClient()
        End Try
    End Function

    'close Client
    Sub CloseClient()
        ' Only Created or Opened channels are closed; any other, such as a Faulted one on which
        ' Close throws, is aborted. Any error from Close itself is ignored so the field is always
        ' cleared.
        If client.State = CommunicationState.Created Or client.State = CommunicationState.Opened Then
            Try
                client.Close()
            Catch ex As Exception
                'Just do it
            End Try
        Else
            client.Abort()
        End If
        client = Nothing
    End Sub

    'Get ComponentTyes
    Function GetComponentTypes(Optional ByVal applicationID As Integer = 1) As DataTable
        ' Reset first so the flag reflects only this call; on failure the client state is logged
        ' and Nothing is returned.
        ExceptionOccurred = False
        Dim dt As DataTable = Nothing
        Try
            dt = client.GetComponentTypesWithSymbol(applicationID)
        Catch sysex As System.Exception
            log("exc : " + client.State.ToString)
            ExceptionOccurred = True
            ServiceEx = sysex
        End Try
        Return dt
    End Function

    'Get Count of updates
    Function GetNumberOfUpdates(LibraryName As String, UpdatedServerDateStored As Date, ByRef LastModifiedDateOnServer As Date) As Integer
        ' Returns the service's count of symbols in LibraryName changed since
        ' UpdatedServerDateStored, and the service writes the latest server modification date into
        ' LastModifiedDateOnServer. On failure 0 is returned, so only ExceptionOccurred tells an
        ' error from no updates.
        Try
            ExceptionOccurred = False
            log("GetNumberOfupdates : " + client.State.ToString)
            Return client.TotalUpdatedSymbols(LibraryName, UpdatedServerDateStored, LastModifiedDateOnServer)
        Catch sysex As System.Exception
            log("exc : " + client.State.ToString)
            ExceptionOccurred = True
            ServiceEx = sysex
            Return 0
        End Try
    End Function

    'Image And Menu Data
    Function FetchImageAndMenudataServices(HyDrawSerialNo As String, ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, LibraryName As String, ByRef tempMenuDataTable As DataTable, UpdatedServerDate As Date, DiskID As String) As BindingList(Of HyDrawDataService.ImageData)
        ExceptionOccurred = False
        Dim returnlist As BindingList(Of HyDrawDataService.ImageData) = New BindingList(Of HyDrawDataService.ImageData)
        ' Two service calls run in order: the menu table is assigned to tempMenuDataTable first,
        ' then images changed since UpdatedServerDate are copied into a BindingList. If the image
        ' call fails, tempMenuDataTable already holds the new menu table while the result is
        ' Nothing.
        Try
            tempMenuDataTable = client.FetchMenuDataTable(HyDrawSerialNo, LibraryName, DiskID)
            returnlist = New BindingList(Of HyDrawDataService.ImageData)(client.FetchImages(LibraryName, UpdatedServerDate))
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            returnlist = Nothing
        End Try
        Return returnlist
    End Function

    'Fetch symbols service
    Function FetchUpdatedVisioFilesServices(ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, Libraryname As String, CollArray As Object(), IsWholeLibUpdated As Boolean, UpdatedServerDate As Date, IsVisioFile As Boolean) As BindingList(Of HyDrawDataService.VisioFilesData)
        ExceptionOccurred = False
        Dim returnList As New BindingList(Of HyDrawDataService.VisioFilesData)
        Try
            ' The service's modified files are wrapped in a BindingList for data binding; on
            ' failure the list is replaced by Nothing, so callers must check for Nothing as well
            ' as the flag.
            returnList = New BindingList(Of HyDrawDataService.VisioFilesData)(client.FetchUpdatedVisioFiles(Libraryname, CollArray, IsWholeLibUpdated, UpdatedServerDate, IsVisioFile))
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            returnList = Nothing
        End Try
        Return returnList
    End Function

    'fetch menudata table/server updated date from server
    Function FetchDatabaseForModifiedSymbolsAndServerDate(HyDrawSerialNo As String, ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, libraryName As String, CollArray As Object, IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, DiskID As String) As DataTable
        Dim returnList As New DataTable
        ExceptionOccurred = False
        Try
            ' UpdatedServerDate is ByRef so a server date the service writes back reaches the
            ' caller; CollArray is typed Object here, not Object() as in the sibling methods.
            returnList = client.FetchDatabaseForModifiedSymbolsAndServerDate(HyDrawSerialNo, libraryName, CollArray, IsWholeLibUpdated, UpdatedServerDate, DiskID)
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            returnList = Nothing
        End Try
        Return returnList
    End Function


    'Fetch new symbols service
    Function FetchNewVisioFilesService(ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, libraryName As String, CollDrNamesArray As Object(), IsWholeLibUpdated As Boolean, UpdatedServerDate As Date, IsVisioFile As Boolean) As BindingList(Of HyDrawDataService.VisioFilesData)

        Dim returnlist As BindingList(Of HyDrawDataService.VisioFilesData) = New BindingList(Of HyDrawDataService.VisioFilesData)
        ExceptionOccurred = False
        Try
            ' Same pattern as the modified-files fetch but asks for new files matching
            ' CollDrNamesArray; Nothing on failure.
            returnlist = New BindingList(Of HyDrawDataService.VisioFilesData)(client.FetchNewVisioFiles(libraryName, CollDrNamesArray, IsWholeLibUpdated, UpdatedServerDate, IsVisioFile))
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            returnlist = Nothing
        End Try
        Return returnlist

    End Function

    'fetch menudata table/server updated date from server
    Function FetchDatabaseForNewSymbolsAndServerDate(HyDrawSerialNo As String, ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, libraryName As String, CollArray As Object(), IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, DiskID As String) As DataTable
        Dim returnList As New DataTable
        ExceptionOccurred = False
        Try
            ' Counterpart for new symbols; UpdatedServerDate is ByRef so the date from the service
            ' reaches the caller, and the table is Nothing on failure.
            returnList = client.FetchDatabaseForNewSymbolsAndServerDate(HyDrawSerialNo, libraryName, CollArray, IsWholeLibUpdated, UpdatedServerDate, DiskID)
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            returnList = Nothing
        End Try
        Return returnList
    End Function

    'Proxy checking
    Sub ProxyChecking()
        ' Each local starts with a default that stands if ReadProxySettings leaves it unchanged:
        ' proxy in use, system default proxy, empty strings.
        Dim proxyUser As String = ""
        Dim proxyPassword As String = ""
        Dim proxyIPAddress As String = ""
        Dim ProxyPortNumber As String = ""
        Dim Proxynone As Boolean = False
        Dim proxyDefault As Boolean = True
        Dim proxyFullAddress As String = ""
        Dim proxyIsActive = False
        Dim utility = New CUtility
        utility.ReadProxySettings(proxyIPAddress, ProxyPortNumber, proxyUser, proxyPassword, Proxynone, proxyDefault)

        ' Three cases: Proxynone True skips all proxy setup; proxyDefault True keeps the system
        ' default proxy and only gives it the stored credentials; otherwise a probe connection
        ' decides whether a custom proxy is needed.
        If Proxynone = False Then
            If proxyDefault = True Then
                Dim proxyCreden As New NetworkCredential(proxyUser, proxyPassword)
                System.Net.WebRequest.DefaultWebProxy.Credentials = proxyCreden
                ' This early Return also skips the Expect100Continue change at the end of the
                ' method.
                Return
            Else
                ' The probe uses a separate client so the main client field is untouched; if none
                ' can be built the whole application exits.
                Dim probeClient As HyDrawDataService.HyDrawDataServiceClient = HyDrawDataServiceClientConfigurator.GetConfiguredClient
                Try
                    If probeClient Is Nothing Then
                        Application.Exit()
                        Return
                    End If
                Catch ex As NullReferenceException
                    Application.Exit()
                    Return
                End Try
                Try
                    probeClient.ClientCredentials.UserName.UserName = userName
                    probeClient.ClientCredentials.UserName.Password = passWord
                    probeClient.Open()
                Catch ex As Exception
                    ' Only these two exception types, matched by type name, are taken as a sign
                    ' that traffic needs the custom proxy; any other failure, or a successful
                    ' open, leaves the default proxy unchanged.
                    If ex.GetType.Name = "ProtocolException" Or ex.GetType.Name = "EndpointNotFoundException" Then
                        proxyIsActive = True
                    End If
                Finally
                    ' The probe is closed whether or not it opened; a faulted probe is aborted.
                    If probeClient.State = CommunicationState.Created Or probeClient.State = CommunicationState.Opened Then
                        probeClient.Close()
                    Else
                        probeClient.Abort()
                    End If
                End Try
                If proxyIsActive Then
                    If Proxynone = False Then
                        ' Inside this branch Proxynone and proxyDefault are both already False, so
                        ' these tests always pass and the proxy is built with empty user name and
                        ' password.
                        If proxyDefault = False Then
                            proxyUser = ""
                            proxyPassword = ""
                        End If
                        'Checks if IP address already contains http:// and removes it if present 
                        If proxyIPAddress.Contains("http://") Then
                            proxyFullAddress = proxyIPAddress & ":" & ProxyPortNumber & "/"
                        Else
                            'Takes address details and puts them in correct format as a URI 
                            proxyFullAddress = "http://" & proxyIPAddress & ":" & ProxyPortNumber & "/"
                        End If
                        ' New Uri throws UriFormatException on a malformed address or port; it is
                        ' not caught here, so it reaches the Try in OpenClient or Testing.
                        Dim _Uri As New Uri(proxyFullAddress)
                        ' True makes the proxy bypass local addresses; assigning DefaultWebProxy
                        ' changes the proxy for all later web requests in the process, not just
                        ' this client.
                        Dim _WebProxy As New WebProxy(_Uri, True)
                        Dim _proxyCreden As New NetworkCredential(proxyUser, proxyPassword)
                        _WebProxy.Credentials = _proxyCreden
                        System.Net.WebRequest.DefaultWebProxy = _WebProxy
                    End If
                End If
            End If
        End If
        ' With Expect100Continue off, HTTP POSTs send their body at once instead of first waiting
        ' for a 100-Continue reply; the setting is process-wide.
        If (Net.ServicePointManager.Expect100Continue = True) Then
            Net.ServicePointManager.Expect100Continue = False
        End If
    End Sub

    Public Sub New()
        msgboxCaption = oResManager.GetString("HydrawUpdateSymbolLibrary")
    End Sub

    ''''''''''''''''''''''GETTING SYMBOL AND COMPONENT DATA FUNCTIONS - SEPARATE METHODS FROM CLIENT''''''''''''''''''''''''''

    'Image And Menu Data
    Function FetchImageAndMenudataServices_new(ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, LibraryName As String, ByRef tempMenuDataTable As DataTable, NewDataTable As DataTable, ModifyDataTable As DataTable, NewAndModifiedSymbolsDT As DataTable) As BindingList(Of HyDrawDataService.ImageData)
        ExceptionOccurred = False
        Dim returnlist As BindingList(Of HyDrawDataService.ImageData) = New BindingList(Of HyDrawDataService.ImageData)
        Try
            ' HyDrawSerialNo and DiskID are not parameters of this method, so the values of those
            ' names visible in this class are sent with the menu request.
            tempMenuDataTable = client.FetchMenuDataTable(HyDrawSerialNo, LibraryName, DiskID)
            ' Images are chosen by the new and modified symbol tables instead of a date; the menu
            ' table is still assigned before this call can fail.
            returnlist = New BindingList(Of HyDrawDataService.ImageData)(client.FetchImages_new(LibraryName, NewDataTable, ModifyDataTable))
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            returnlist = Nothing
        End Try
        Return returnlist
    End Function

    'Fetch symbols service
    Function FetchUpdatedVisioFilesServices_new(ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, Libraryname As String, CollArray As Object(), IsWholeLibUpdated As Boolean, ModifiedSymbolDT As DataTable, IsVisioFile As Boolean) As BindingList(Of HyDrawDataService.VisioFilesData)
        ExceptionOccurred = False
        Dim returnList As New BindingList(Of HyDrawDataService.VisioFilesData)
        Try
            ' Modified files are selected by ModifiedSymbolDT rather than a stored server date;
            ' the result is Nothing on failure.
            returnList = New BindingList(Of HyDrawDataService.VisioFilesData)(client.FetchUpdatedVisioFiles_new(Libraryname, CollArray, IsWholeLibUpdated, ModifiedSymbolDT, IsVisioFile))
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            returnList = Nothing
        End Try
        Return returnList
    End Function

    'fetch menudata table/server updated date from server
    Function FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo As String, ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, libraryName As String, CollArray As Object(), IsWholeLibUpdated As Boolean, DiskID As String, ModifiedSymbolDT As DataTable) As DataTable
        Dim returnList As New DataTable
        ExceptionOccurred = False
        Try
            ' Unlike the older overload there is no ByRef server date; DiskID and ModifiedSymbolDT
            ' go to the service in that order.
            returnList = client.FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo, libraryName, CollArray, IsWholeLibUpdated, DiskID, ModifiedSymbolDT)
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            returnList = Nothing
        End Try
        Return returnList
    End Function

    'Fetch new symbols service
    Function FetchNewVisioFilesService_new(ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, libraryName As String, CollDrNamesArray As Object(), IsWholeLibUpdated As Boolean, IsVisioFile As Boolean) As BindingList(Of HyDrawDataService.VisioFilesData)
        Dim returnlist As BindingList(Of HyDrawDataService.VisioFilesData) = New BindingList(Of HyDrawDataService.VisioFilesData)
        ExceptionOccurred = False
        Try
            ' NewsymbolDT is not a parameter of this method; the table of that name visible in
            ' this class selects which new files are returned.
            returnlist = New BindingList(Of HyDrawDataService.VisioFilesData)(client.FetchNewVisioFiles_new(libraryName, CollDrNamesArray, IsWholeLibUpdated, NewsymbolDT, IsVisioFile))
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            returnlist = Nothing
        End Try
        Return returnlist
    End Function

    'fetch menudata table/server updated date from server
    Function FetchDatabaseForNewSymbolsAndServerDate_new(HyDrawSerialNo As String, ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, libraryName As String, CollArray As Object(), IsWholeLibUpdated As Boolean, DiskID As String) As DataTable
        Dim returnList As New DataTable
        ExceptionOccurred = False
        Try
            ' Sends the same NewsymbolDT table as FetchNewVisioFilesService_new, so both calls
            ' select by the same table contents.
            returnList = client.FetchDatabaseForNewSymbolsAndServerDate_new(HyDrawSerialNo, libraryName, CollArray, IsWholeLibUpdated, DiskID, NewsymbolDT)
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            returnList = Nothing
        End Try
        Return returnList
    End Function

    Function GetNumberOfUpdates_new() As DataTable
        Try
            ExceptionOccurred = False
            Dim DT As New DataTable
            DT = client.GetNumberOfUpdates_new()
            ' Each row's three date columns are rewritten as UTC; ToUniversalTime treats Local and
            ' Unspecified values as local time, so in a UTC+2 zone 10:00 becomes 08:00. A DBNull
            ' in any of these columns makes CDate throw, and the whole table is discarded as
            ' Nothing.
            For iRow As Integer = 0 To DT.Rows.Count - 1
                Dim tempDate As Date = CDate(DT.Rows(iRow)("DateCreated"))
                DT.Rows(iRow)("DateCreated") = tempDate.ToUniversalTime
                tempDate = CDate(DT.Rows(iRow)("DateModified"))
                DT.Rows(iRow)("DateModified") = tempDate.ToUniversalTime
                tempDate = CDate(DT.Rows(iRow)("VESTModified"))
                DT.Rows(iRow)("VESTModified") = tempDate.ToUniversalTime
            Next
            Return DT
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            Return Nothing
        End Try
    End Function

    Function GetDateModifiedOfSelectedItem(Dname As String) As Date
        Try
            ExceptionOccurred = False
            ' On failure Nothing becomes the default Date value (Date.MinValue), which callers
            ' must not take for a real date; ExceptionOccurred tells the cases apart.
            Return client.GetDateModifiedOfSelectedItem(Dname)
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            Return Nothing
        End Try
    End Function

    Function GetVESTModifiedOfSelectedItem(Dname As String) As Date
        Try
            ExceptionOccurred = False
            ' Same failure result as GetDateModifiedOfSelectedItem: Date.MinValue with the flags
            ' set.
            Return client.GetVESTModifiedOfSelectedItem(Dname)
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            Return Nothing
        End Try
    End Function

    Function GetCompTypeFromCompTypeID(compID As Integer) As String
        Try
            ExceptionOccurred = False
            ' The failure result is the string "0"; ExceptionOccurred distinguishes it from a
            ' value the service returned.
            Return client.GetCompTypeFromCompTypeID(compID)
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            Return "0"
        End Try
    End Function

    Function GetComponentTypeID(Dname As String) As String
        ' These two log lines run before the Try, so an exception raised by them, such as reading
        ' State with no client, is not caught here.
        log("StartComponentTypeId")
        log("Get ComponentTypeID : " + client.State.ToString)
        Try
            ExceptionOccurred = False
            Dim compId As String = client.GetComponentTypeID(Dname)
            log("successful ComponentTypeID")
            Return compId
        Catch sysex As System.Exception
            log("exc : " + client.State.ToString)
            ExceptionOccurred = True
            ServiceEx = sysex
            ' Same "0" failure result as GetCompTypeFromCompTypeID, with the client state logged
            ' first.
            Return "0"
        End Try
    End Function

    Function GetDateCreatedOfSelectedItem(Dname As String) As Date
        Try
            ExceptionOccurred = False
            ' Same failure result as the other date lookups: Date.MinValue with the flags set.
            Return client.GetDateCreatedOfSelectedItem(Dname)
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            Return Nothing
        End Try
    End Function

    Function GetPath(drawingName As String) As String
        Try
            ExceptionOccurred = False
            ' Returns the service's path for drawingName, or Nothing with the flags set on
            ' failure.
            Return client.GetPath(drawingName)
        Catch sysex As System.Exception
            ExceptionOccurred = True
            ServiceEx = sysex
            Return Nothing
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
End Class
