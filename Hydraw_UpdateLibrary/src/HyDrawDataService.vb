' Declares the symbol data web service contract, its two message types, and a client that passes
' each contract operation to the service channel. Callers build HyDrawDataServiceClient with a
' binding and an address, then call operations. Each wrapper clears the thread's
' SynchronizationContext for the length of the call and restores it afterwards through
' WithoutSynchronizationContext. Images come back as ImageData, drawing files as VisioFilesData,
' and page or folder rows as DataTables. The _new operations take the symbols as DataTables where
' the forms without _new take a server date, and none of the _new ones hands a date back by
' reference.
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace HyDrawDataService

    ''' <summary>
    ''' The symbol data web service: the symbols of a server library that are new or changed against
    ''' a local copy, with their images, drawing files, page rows and folders. Name arrays are Object()
    ''' with empty trailing slots; DataTables carry page and menu rows.
    ''' </summary>
    <ServiceContract(Name:="HyDrawDataService"), ServiceKnownType(GetType(Object()))>
    Public Interface IHyDrawDataService
        ''' <summary>Component types (ComponentTypeID, ComponentType) of an application: 1 Hydraulic, 2 Pneumatic, 3 Electrical.</summary>
        <OperationContract()> Function GetComponentTypesWithSymbol(ByVal applicationID As Integer) As DataTable
        ''' <summary>Symbols of the library modified after a date; the latest server modification comes back in the last argument.</summary>
        <OperationContract()> Function TotalUpdatedSymbols(ByVal LibraryName As String, ByVal UpdatedServerDateStored As Date, ByRef LastModifiedDateOnServer As Date) As Integer
        ''' <summary>The library's folders: NodeID, NodeName, ParentID, IsStackable, SortOrder, FolderID.</summary>
        <OperationContract()> Function FetchMenuDataTable(ByVal HyDrawSerialNo As String, ByVal LibraryName As String, ByVal DiskID As String) As DataTable
        ''' <summary>
        ''' Counterpart of FetchImages_new that selects by a server date rather than by the two
        ''' symbol tables; the result is the same ImageData array.
        ''' </summary>
        <OperationContract()> Function FetchImages(ByVal LibraryName As String, ByVal UpdatedServerDate As Date) As ImageData()
        ''' <summary>
        ''' CollArray names the drawings to fetch, and IsVisioFile chooses which drawing format each
        ''' returned VisioFilesData carries.
        ''' </summary>
        <OperationContract()> Function FetchUpdatedVisioFiles(ByVal Libraryname As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal UpdatedServerDate As Date, ByVal IsVisioFile As Boolean) As VisioFilesData()
        ''' <summary>
        ''' CollArray is declared Object, not Object(); the contract's ServiceKnownType of Object()
        ''' lets the serializer carry an Object() array in it. UpdatedServerDate is ByRef, so the
        ''' service's value comes back in the reply and overwrites the caller's variable.
        ''' </summary>
        <OperationContract()> Function FetchDatabaseForModifiedSymbolsAndServerDate(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object, ByVal IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, ByVal DiskID As String) As DataTable
        ''' <summary>
        ''' Same parameters as FetchUpdatedVisioFiles, with the drawing names given in
        ''' CollDrNamesArray.
        ''' </summary>
        <OperationContract()> Function FetchNewVisioFiles(ByVal libraryName As String, ByVal CollDrNamesArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal UpdatedServerDate As Date, ByVal IsVisioFile As Boolean) As VisioFilesData()
        ''' <summary>
        ''' Same shape as FetchDatabaseForModifiedSymbolsAndServerDate, except that CollArray is
        ''' typed Object(); UpdatedServerDate is again written back to the caller.
        ''' </summary>
        <OperationContract()> Function FetchDatabaseForNewSymbolsAndServerDate(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, ByVal DiskID As String) As DataTable
        ''' <summary>One image per symbol of the two tables; IsNewSymbols tells which table it came from.</summary>
        <OperationContract()> Function FetchImages_new(ByVal LibraryName As String, ByVal NewDataTable As DataTable, ByVal ModifyDatatatble As DataTable) As ImageData()
        ''' <summary>The drawing (or Visio) files of the named symbols, or of all symbols of the table when IsWholeLibUpdated.</summary>
        <OperationContract()> Function FetchUpdatedVisioFiles_new(ByVal Libraryname As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal ModifiedSymbolDT As DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData()
        ''' <summary>The page rows of the named symbols, or of all symbols of the table when IsWholeLibUpdated.</summary>
        <OperationContract()> Function FetchDatabaseForModifiedSymbolsAndServerDate_new(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal ModifiedSymbolDT As DataTable) As DataTable
        ''' <summary>
        ''' The table NewsymbolDT takes the place of the server date that FetchNewVisioFiles takes.
        ''' </summary>
        <OperationContract()> Function FetchNewVisioFiles_new(ByVal libraryName As String, ByVal CollDrNamesArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal NewsymbolDT As DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData()
        ''' <summary>
        ''' Unlike FetchDatabaseForNewSymbolsAndServerDate, this returns no date, so the caller's
        ''' date variable is left unchanged.
        ''' </summary>
        <OperationContract()> Function FetchDatabaseForNewSymbolsAndServerDate_new(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal NewsymbolDT As DataTable) As DataTable
        ''' <summary>Every symbol row of the served library, with the columns of the local LibrariesData.GetNumberOfUpdates.</summary>
        <OperationContract()> Function GetNumberOfUpdates_new() As DataTable
        ''' <summary>
        ''' Each of these single-drawing lookups is one request to the service, so a loop over many
        ''' symbols makes one round trip per call.
        ''' </summary>
        <OperationContract()> Function GetDateModifiedOfSelectedItem(ByVal Dname As String) As Date
        <OperationContract()> Function GetVESTModifiedOfSelectedItem(ByVal Dname As String) As Date
        <OperationContract()> Function GetCompTypeFromCompTypeID(ByVal compID As Integer) As String
        ''' <summary>
        ''' Returns the ID as a String, while GetCompTypeFromCompTypeID takes an Integer, so a
        ''' caller passing one to the other must convert it.
        ''' </summary>
        <OperationContract()> Function GetComponentTypeID(ByVal Dname As String) As String
        <OperationContract()> Function GetDateCreatedOfSelectedItem(ByVal Dname As String) As Date
        <OperationContract()> Function GetPath(ByVal drawingName As String) As String
    End Interface

    ''' <summary>A symbol's thumbnail (GIF bytes) and where it belongs; IsUpdated and IsUserModify are the dialog's own marks.</summary>
    <DataContract()>
    Public Class ImageData
        ''' <summary>
        ''' Symbols are matched by this name. Compare lists it, hands it to the update dialog on
        ''' Replace, and adds it to RepDrNameColl once the symbol is replaced.
        ''' </summary>
        <DataMember()> Public Property DrawingName As String
        ''' <summary>
        ''' Can be Nothing, in which case Compare leaves the online picture empty instead of
        ''' decoding it.
        ''' </summary>
        <DataMember()> Public Property Image As Byte()
        <DataMember()> Public Property NodeID As Integer
        ''' <summary>
        ''' Folder name under the library's Symbols folder; Compare uses it both as that folder and,
        ''' with gif appended, as the image subfolder inside it.
        ''' </summary>
        <DataMember()> Public Property Path As String
        <DataMember()> Public Property IsNewSymbols As Boolean
        ''' <summary>
        ''' Serialized like the other members. Compare disables Replace while it is True, and counts
        ''' a replacement only when it reads True after ReplaceDoWork returns.
        ''' </summary>
        <DataMember()> Public Property IsUpdated As Boolean
        <DataMember()> Public Property IsUserModify As Boolean
    End Class

    ''' <summary>A symbol's drawing file: .vss bytes when Visio files were asked for, else .dwg bytes.</summary>
    <DataContract()>
    Public Class VisioFilesData
        ''' <summary>
        ''' DataContract matches member names case-sensitively, so renaming this to DrawingName
        ''' would change its name on the wire and the value would no longer be read.
        ''' </summary>
        <DataMember()> Public Property Drawingname As String
        <DataMember()> Public Property Path As String
        <DataMember()> Public Property VisioFile As Byte()
    End Class

    ''' <summary>
    ''' The client of the service. Each call runs without the caller's SynchronizationContext: under Mono
    ''' a call made on a window's thread otherwise waits on that thread's message queue, which the call
    ''' itself blocks, until it times out.
    ''' </summary>
    Public Class HyDrawDataServiceClient
        Inherits ClientBase(Of IHyDrawDataService)
        Implements IHyDrawDataService

        ''' <summary>
        ''' The binding and the address come from the caller, so no endpoint has to be set in the
        ''' config file; ClientBase opens the channel on the first call.
        ''' </summary>
        Public Sub New(ByVal binding As Channels.Binding, ByVal remoteAddress As EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        Public Function GetComponentTypesWithSymbol(ByVal applicationID As Integer) As DataTable Implements IHyDrawDataService.GetComponentTypesWithSymbol
            ' Return evaluates the service call before the Using block ends, so the call runs with
            ' no context, and Dispose restores it afterwards even when the call throws. Every
            ' wrapper below follows this pattern.
            Using New WithoutSynchronizationContext()
                Return Channel.GetComponentTypesWithSymbol(applicationID)
            End Using
        End Function

        ''' <summary>
        ''' LastModifiedDateOnServer is passed ByRef straight to the channel, so the value the
        ''' service writes back reaches this method's caller.
        ''' </summary>
        Public Function TotalUpdatedSymbols(ByVal LibraryName As String, ByVal UpdatedServerDateStored As Date, ByRef LastModifiedDateOnServer As Date) As Integer Implements IHyDrawDataService.TotalUpdatedSymbols
            Using New WithoutSynchronizationContext()
                Return Channel.TotalUpdatedSymbols(LibraryName, UpdatedServerDateStored, LastModifiedDateOnServer)
            End Using
        End Function

        Public Function FetchMenuDataTable(ByVal HyDrawSerialNo As String, ByVal LibraryName As String, ByVal DiskID As String) As DataTable Implements IHyDrawDataService.FetchMenuDataTable
            Using New WithoutSynchronizationContext()
                Return Channel.FetchMenuDataTable(HyDrawSerialNo, LibraryName, DiskID)
            End Using
        End Function

        Public Function FetchImages(ByVal LibraryName As String, ByVal UpdatedServerDate As Date) As ImageData() Implements IHyDrawDataService.FetchImages
            Using New WithoutSynchronizationContext()
                Return Channel.FetchImages(LibraryName, UpdatedServerDate)
            End Using
        End Function

        Public Function FetchUpdatedVisioFiles(ByVal Libraryname As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal UpdatedServerDate As Date, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchUpdatedVisioFiles
            Using New WithoutSynchronizationContext()
                Return Channel.FetchUpdatedVisioFiles(Libraryname, CollArray, IsWholeLibUpdated, UpdatedServerDate, IsVisioFile)
            End Using
        End Function

        ''' <summary>
        ''' CollArray stays typed Object here to match the contract's declaration of this operation.
        ''' </summary>
        Public Function FetchDatabaseForModifiedSymbolsAndServerDate(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object, ByVal IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, ByVal DiskID As String) As DataTable Implements IHyDrawDataService.FetchDatabaseForModifiedSymbolsAndServerDate
            Using New WithoutSynchronizationContext()
                Return Channel.FetchDatabaseForModifiedSymbolsAndServerDate(HyDrawSerialNo, librarayName, CollArray, IsWholeLibUpdated, UpdatedServerDate, DiskID)
            End Using
        End Function

        Public Function FetchNewVisioFiles(ByVal libraryName As String, ByVal CollDrNamesArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal UpdatedServerDate As Date, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchNewVisioFiles
            Using New WithoutSynchronizationContext()
                Return Channel.FetchNewVisioFiles(libraryName, CollDrNamesArray, IsWholeLibUpdated, UpdatedServerDate, IsVisioFile)
            End Using
        End Function

        Public Function FetchDatabaseForNewSymbolsAndServerDate(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, ByVal DiskID As String) As DataTable Implements IHyDrawDataService.FetchDatabaseForNewSymbolsAndServerDate
            Using New WithoutSynchronizationContext()
                Return Channel.FetchDatabaseForNewSymbolsAndServerDate(HyDrawSerialNo, librarayName, CollArray, IsWholeLibUpdated, UpdatedServerDate, DiskID)
            End Using
        End Function

        Public Function FetchImages_new(ByVal LibraryName As String, ByVal NewDataTable As DataTable, ByVal ModifyDatatatble As DataTable) As ImageData() Implements IHyDrawDataService.FetchImages_new
            Using New WithoutSynchronizationContext()
                Return Channel.FetchImages_new(LibraryName, NewDataTable, ModifyDatatatble)
            End Using
        End Function

        Public Function FetchUpdatedVisioFiles_new(ByVal Libraryname As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal ModifiedSymbolDT As DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchUpdatedVisioFiles_new
            Using New WithoutSynchronizationContext()
                Return Channel.FetchUpdatedVisioFiles_new(Libraryname, CollArray, IsWholeLibUpdated, ModifiedSymbolDT, IsVisioFile)
            End Using
        End Function

        ''' <summary>
        ''' The argument order differs from the form without _new: DiskID comes before the table,
        ''' and there is no date.
        ''' </summary>
        Public Function FetchDatabaseForModifiedSymbolsAndServerDate_new(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal ModifiedSymbolDT As DataTable) As DataTable Implements IHyDrawDataService.FetchDatabaseForModifiedSymbolsAndServerDate_new
            Using New WithoutSynchronizationContext()
                Return Channel.FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo, librarayName, CollArray, IsWholeLibUpdated, DiskID, ModifiedSymbolDT)
            End Using
        End Function

        Public Function FetchNewVisioFiles_new(ByVal libraryName As String, ByVal CollDrNamesArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal NewsymbolDT As DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchNewVisioFiles_new
            Using New WithoutSynchronizationContext()
                Return Channel.FetchNewVisioFiles_new(libraryName, CollDrNamesArray, IsWholeLibUpdated, NewsymbolDT, IsVisioFile)
            End Using
        End Function

        Public Function FetchDatabaseForNewSymbolsAndServerDate_new(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal NewsymbolDT As DataTable) As DataTable Implements IHyDrawDataService.FetchDatabaseForNewSymbolsAndServerDate_new
            Using New WithoutSynchronizationContext()
                Return Channel.FetchDatabaseForNewSymbolsAndServerDate_new(HyDrawSerialNo, librarayName, CollArray, IsWholeLibUpdated, DiskID, NewsymbolDT)
            End Using
        End Function

        Public Function GetNumberOfUpdates_new() As DataTable Implements IHyDrawDataService.GetNumberOfUpdates_new
            Using New WithoutSynchronizationContext()
                Return Channel.GetNumberOfUpdates_new()
            End Using
        End Function

        Public Function GetDateModifiedOfSelectedItem(ByVal Dname As String) As Date Implements IHyDrawDataService.GetDateModifiedOfSelectedItem
            Using New WithoutSynchronizationContext()
                Return Channel.GetDateModifiedOfSelectedItem(Dname)
            End Using
        End Function

        Public Function GetVESTModifiedOfSelectedItem(ByVal Dname As String) As Date Implements IHyDrawDataService.GetVESTModifiedOfSelectedItem
            Using New WithoutSynchronizationContext()
                Return Channel.GetVESTModifiedOfSelectedItem(Dname)
            End Using
        End Function

        Public Function GetCompTypeFromCompTypeID(ByVal compID As Integer) As String Implements IHyDrawDataService.GetCompTypeFromCompTypeID
            Using New WithoutSynchronizationContext()
                Return Channel.GetCompTypeFromCompTypeID(compID)
            End Using
        End Function

        Public Function GetComponentTypeID(ByVal Dname As String) As String Implements IHyDrawDataService.GetComponentTypeID
            Using New WithoutSynchronizationContext()
                Return Channel.GetComponentTypeID(Dname)
            End Using
        End Function

        Public Function GetDateCreatedOfSelectedItem(ByVal Dname As String) As Date Implements IHyDrawDataService.GetDateCreatedOfSelectedItem
            Using New WithoutSynchronizationContext()
                Return Channel.GetDateCreatedOfSelectedItem(Dname)
            End Using
        End Function

        ''' <summary>
        ''' Like every wrapper, this passes any CommunicationException or TimeoutException from the
        ''' channel through unchanged; the caller can hand it to
        ''' HyDrawException.ProcessServiceException.
        ''' </summary>
        Public Function GetPath(ByVal drawingName As String) As String Implements IHyDrawDataService.GetPath
            Using New WithoutSynchronizationContext()
                Return Channel.GetPath(drawingName)
            End Using
        End Function
    End Class

    ''' <summary>Takes the thread's SynchronizationContext away until disposed.</summary>
    Friend Class WithoutSynchronizationContext
        Implements IDisposable
        ''' <summary>
        ''' A field initializer runs before the constructor body, so the thread's current context is
        ''' captured here before New clears it.
        ''' </summary>
        Private ReadOnly saved As Threading.SynchronizationContext = Threading.SynchronizationContext.Current

        Public Sub New()
            ' With the context cleared, code that posts work to SynchronizationContext.Current
            ' during the call finds none and does not queue that work on the window's message
            ' loop.
            Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' SetSynchronizationContext acts on the calling thread, so Dispose must run on the
            ' thread that created the object, as the Using blocks above ensure. Restoring the
            ' saved value, not a fixed one, lets nested uses unwind in reverse order.
            Threading.SynchronizationContext.SetSynchronizationContext(saved)
        End Sub
    End Class
End Namespace
