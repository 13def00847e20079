Option Strict Off
Option Explicit On

Imports System
Imports System.Math
Imports System.Security.Cryptography
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Xml.Serialization
Imports System.Text
Imports Microsoft.Win32
Imports Hydraw_UpdateLibrary.HyDrawDataService
Imports System.ComponentModel
Imports System.Management
Imports VestLocalization
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports Hydraw_UpdateLibrary.HydException
Imports Hydraw_UpdateLibrary.StorageData

Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form
    'this is will be used to check which back ground worker task to carry out
    'value of 1 = fetch update values, 2 = download only selected symbols based on user selection, 3 = download all updated symbols

    ''' <summary>
    ''' Runs the step chosen by ModeForbackgrndWorker: 1 queries for updates and images, 2 downloads
    ''' the selected names, 3 downloads every pending name. Results go into shared fields such as
    ''' NewsymbolDT, ModifiedSymbolDT, ImageDataCollection, VisioDataCollection and
    ''' PageDataTableWithUpdates, which RunWorkerCompleted reads afterwards. Every early Exit Sub
    ''' leaves ExceptionOccurred as it stands, and that value decides whether the completion handler
    ''' applies results or reports ServiceEx. It runs on a pool thread, so its status texts go
    ''' through ReportProgress and its other control changes through BeginInvoke.
    ''' </summary>
    Private Sub backgrndWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgrndWorker.DoWork
        'Add your code here that needs to be executed asynchronously
        ServiceEx = Nothing
        ' Local resource manager for status texts during the work; it is released at the end only
        ' when no early exit was taken.
        Dim ResMgr As New VestLocalization.ResManager
        Dim bckgrndThreadFunction As Integer
        ' The mode is copied once, so the branch is fixed for this run; the completion handler
        ' reads the field again and resets it to 0 at the end.
        bckgrndThreadFunction = ModeForbackgrndWorker
        Select Case bckgrndThreadFunction
            Case 1
                BeginInvoke(New MethodInvoker(Sub() CompareButton.Enabled = False))
                backgrndWorker.ReportProgress(0, ResMgr.GetString("Connecting"))
                Dim clsPublicFunction As New PublicFunctions

                ' A False result ends the work here without a CloseClient call. The completion
                ' handler then decides from ExceptionOccurred and ServiceEx what to report.
                If clsPublicFunction.OpenClient(ExceptionOccurred, ServiceEx) = False Then Exit Sub

                HydComponentTypes = clsPublicFunction.GetComponentTypes()
                PneumComponentTypes = clsPublicFunction.GetComponentTypes(2)
                ElectComponentTypes = clsPublicFunction.GetComponentTypes(3)


                backgrndWorker.ReportProgress(0, ResMgr.GetString("CheckingForUpdates"))
                ' Cleared after a successful connect, so the checks further down reflect only the
                ' update queries and downloads.
                ExceptionOccurred = False
                ServerDataTable = clsPublicFunction.GetNumberOfUpdates_new()
                LocalPAGEDATA = oLibraryData.GetNumberOfUpdates()
                ' Copies are required because FetchNewAndModifiedSymbolsFromServer adds its input
                ' tables to its own DataSet. A DataTable can belong to only one DataSet, so
                ' passing the same tables again to FetchNewSymbolsFromServer would throw an
                ' ArgumentException.
                Dim serverDTcopyForNewFunction As DataTable = ServerDataTable.Copy
                Dim localDTCopyForNewFunction As DataTable = LocalPAGEDATA.Copy
                ' Matches on every column, so the result holds server rows with no fully identical
                ' local row: symbols that are new or differ locally. The server and local tables
                ' must have the same column count and matching column types, or the DataRelation
                ' constructor throws.
                Dim ServerDTForModifiedSymbolFunction As DataTable = FetchNewAndModifiedSymbolsFromServer(ServerDataTable, LocalPAGEDATA)

                ' Matches on the first column only, so the result holds server rows whose key is
                ' absent from the local data, which are the new symbols.
                NewsymbolDT = FetchNewSymbolsFromServer(serverDTcopyForNewFunction, localDTCopyForNewFunction)

                ' Subtracts the new symbols from the new-or-changed set by first-column key,
                ' leaving rows that exist locally but differ. Example: the server has A (changed),
                ' B and C, and the local library has A and B; the changed-or-new set is A and C,
                ' new is C, so modified is A.
                ModifiedSymbolDT = FetchModifiedSymbolsFromServer(ServerDTForModifiedSymbolFunction, NewsymbolDT)

                ' Drops modified rows whose local copy was taken from the server (VESTModified) at
                ' or after the server's DateModified, before the count is taken.
                ModifiedSymbolDT = RemoveUpdatedRow(ModifiedSymbolDT)
                NumberOfNewAndModifiedSymbols = NewsymbolDT.Rows.Count + ModifiedSymbolDT.Rows.Count
                BeginInvoke(New MethodInvoker(AddressOf CheckForUserModifiedSymbol))
                If ExceptionOccurred Then
                    clsPublicFunction.CloseClient()
                    clsPublicFunction = Nothing
                    Exit Sub
                End If
                ' With nothing to update, the client is closed and the work ends with
                ' ExceptionOccurred False. The completion handler then shows the "no update"
                ' message.
                If NumberOfNewAndModifiedSymbols = 0 Then
                    clsPublicFunction.CloseClient()
                    clsPublicFunction = Nothing
                    Exit Sub
                End If

                backgrndWorker.ReportProgress(0, NumberOfNewAndModifiedSymbols & " " & ResMgr.GetString("NewModifiedSymbolsDownloadingUpdates"))
                ' One call fetches the image and menu data for both the new and the modified
                ' tables. The server's new-or-changed table is passed alongside them.
                ImageDataCollection = clsPublicFunction.FetchImageAndMenudataServices_new(ExceptionOccurred, ServiceEx, ComLibraryName, tempMenuDataTable, NewsymbolDT, ModifiedSymbolDT, ServerDTForModifiedSymbolFunction)

                ' A Nothing collection without an exception also ends here. In that case the
                ' completion handler sees a nonzero count but skips filling the trees, because
                ' ImageDataCollection is Nothing.
                If ImageDataCollection Is Nothing Or ExceptionOccurred Then
                    clsPublicFunction.CloseClient()
                    clsPublicFunction = Nothing
                    Exit Sub
                End If
                clsPublicFunction.CloseClient()
                clsPublicFunction = Nothing
                If ExceptionOccurred Then Exit Sub

            ' Mode 2 works on the user's selection. The 1-based Collection is copied into a
            ' 0-based array for the later database fetch; an empty selection gives a zero-length
            ' array and no batches.
            Case 2
                Dim SymbolsToUpdate(CollDrgNames.Count - 1) As Object
                For i As Integer = 1 To CollDrgNames.Count
                    SymbolsToUpdate(i - 1) = CollDrgNames.Item(i)
                Next
                'Fetch the collection of serial no's to be fetched from the server
                If IsNewSymbol = False Then
                    backgrndWorker.ReportProgress(0, ResMgr.GetString("Connecting"))
                    Dim clsPublicFunction As New PublicFunctions
                    If clsPublicFunction.OpenClient(ExceptionOccurred, ServiceEx) = False Then Exit Sub
                    backgrndWorker.ReportProgress(0, ResMgr.GetString("DownloadingSymbols"))
                    ExceptionOccurred = False

                    Dim itemsToDwnLoad As Integer
                    itemsToDwnLoad = 0

                    ' Names are sent in batches of up to 50. The array is always 50 long, so a
                    ' partial last batch carries trailing Nothing slots and the counter still
                    ' grows by 50. Example: 120 names go out as 1–50, 51–100 and 101–120; the
                    ' counter runs 0, 50, 100, 150, and the loop stops because 150 >= 120. The
                    ' status shows 120, 70 and then 20 remaining.
                    Do Until itemsToDwnLoad >= CollDrgNames.Count
                        Dim FetchItemsFromCol() = New Object(49) {}
                        For counter As Integer = 0 To 49
                            If itemsToDwnLoad + counter + 1 > CollDrgNames.Count Then Exit For
                            ' Collection indexes start at 1, hence the +1 when reading from the
                            ' Collection into the 0-based batch slot.
                            FetchItemsFromCol(counter) = CollDrgNames.Item(itemsToDwnLoad + counter + 1)
                        Next
                        backgrndWorker.ReportProgress(0, ResMgr.GetString("DownloadingSymbols") & "  " & ResMgr.GetString("ItemsRemaining") & " " & CollDrgNames.Count - itemsToDwnLoad)
                        itemsToDwnLoad = itemsToDwnLoad + FetchItemsFromCol.Length

                        Dim VisioFilesDataCollection As BindingList(Of VisioFilesData)
                        VisioFilesDataCollection = New BindingList(Of VisioFilesData)

                        ' Modified symbols are fetched with ModifiedSymbolDT, so the service
                        ' receives the modified-row data along with the batch of names.
                        VisioFilesDataCollection = clsPublicFunction.FetchUpdatedVisioFilesServices_new(ExceptionOccurred, ServiceEx, ComLibraryName, FetchItemsFromCol, False, ModifiedSymbolDT, IsVisioFile)

                        ' A failed batch ends the whole download; batches already added stay in
                        ' VisioDataCollection but are not saved, because the completion handler
                        ' skips saving when ExceptionOccurred is set.
                        If ExceptionOccurred = True Then
                            backgrndWorker.ReportProgress(0, String.Empty)
                            clsPublicFunction.CloseClient()
                            clsPublicFunction = Nothing
                            Exit Sub
                        End If

                        ' Each batch's results are appended, so after the loop VisioDataCollection
                        ' holds the files for all batches in order.
                        For i As Integer = 0 To VisioFilesDataCollection.Count - 1
                            VisioDataCollection.Add(VisioFilesDataCollection.Item(i))
                        Next
                    Loop

                    If VisioDataCollection Is Nothing Or ExceptionOccurred Then
                        backgrndWorker.ReportProgress(0, String.Empty)
                        clsPublicFunction.CloseClient()
                        clsPublicFunction = Nothing
                        Exit Sub
                    End If
                    backgrndWorker.ReportProgress(0, ResMgr.GetString("DownloadingLibraryData"))
                    ' The page data request uses the full name array rather than batches. Mode 3
                    ' passes True at the same argument position where this call passes False.
                    PageDataTableWithUpdates = clsPublicFunction.FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibraryName, SymbolsToUpdate, False, DiskID, ModifiedSymbolDT)
                    ' The client is closed before the result is checked, so both the success and
                    ' failure paths release it.
                    clsPublicFunction.CloseClient()
                    clsPublicFunction = Nothing
                    If PageDataTableWithUpdates Is Nothing Or ExceptionOccurred Then
                        backgrndWorker.ReportProgress(0, String.Empty)
                        Exit Sub
                    End If

                Else
                    ' The new-symbol branch mirrors the modified branch but calls the new-symbol
                    ' services, which take no ModifiedSymbolDT.
                    backgrndWorker.ReportProgress(0, ResMgr.GetString("Connecting"))
                    Dim clsPublicFunction As New PublicFunctions
                    If clsPublicFunction.OpenClient(ExceptionOccurred, ServiceEx) = False Then Exit Sub
                    backgrndWorker.ReportProgress(0, ResMgr.GetString("DownloadingSymbols"))
                    ExceptionOccurred = False

                    Dim itemsToDwnLoad As Integer
                    itemsToDwnLoad = 0
                    ' Recreated here, so only files downloaded in this run are collected.
                    VisioDataCollection = New BindingList(Of VisioFilesData)
                    Do Until itemsToDwnLoad >= CollDrgNames.Count
                        Dim FetchItemsFromCol() = New Object(49) {}
                        For counter As Integer = 0 To 49
                            If itemsToDwnLoad + counter + 1 > CollDrgNames.Count Then Exit For
                            FetchItemsFromCol(counter) = CollDrgNames.Item(itemsToDwnLoad + counter + 1)
                        Next
                        backgrndWorker.ReportProgress(0, ResMgr.GetString("DownloadingSymbols") & "  " & ResMgr.GetString("ItemsRemaining") & " " & CollDrgNames.Count - itemsToDwnLoad)
                        itemsToDwnLoad = itemsToDwnLoad + FetchItemsFromCol.Length

                        Dim VisioFilesDataCollection As New BindingList(Of VisioFilesData)

                        VisioFilesDataCollection = clsPublicFunction.FetchNewVisioFilesService_new(ExceptionOccurred, ServiceEx, ComLibraryName, FetchItemsFromCol, False, IsVisioFile)
                        If ExceptionOccurred = True Then
                            backgrndWorker.ReportProgress(0, String.Empty)
                            clsPublicFunction.CloseClient()
                            clsPublicFunction = Nothing
                            Exit Sub
                        End If
                        For i As Integer = 0 To VisioFilesDataCollection.Count - 1
                            VisioDataCollection.Add(VisioFilesDataCollection.Item(i))
                        Next
                    Loop

                    If VisioDataCollection Is Nothing Or ExceptionOccurred Then
                        backgrndWorker.ReportProgress(0, String.Empty)
                        clsPublicFunction.CloseClient()
                        clsPublicFunction = Nothing
                        Exit Sub
                    End If
                    backgrndWorker.ReportProgress(0, ResMgr.GetString("DownloadingLibraryData"))
                    ' Requests the page data for the new names, using the same False flag position
                    ' as the modified-symbol call in this mode.
                    PageDataTableWithUpdates = clsPublicFunction.FetchDatabaseForNewSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibraryName, SymbolsToUpdate, False, DiskID)
                    clsPublicFunction.CloseClient()
                    clsPublicFunction = Nothing
                    If PageDataTableWithUpdates Is Nothing Or ExceptionOccurred Then
                        backgrndWorker.ReportProgress(0, String.Empty)
                        Exit Sub
                    End If

                End If

            ' Mode 3 ignores the selection and replaces DrawingNamesColl with every pending name
            ' from GetTotItemsTobeUpdated.
            Case 3
                If IsNewSymbol = False Then
                    backgrndWorker.ReportProgress(0, ResMgr.GetString("Connecting"))
                    DrawingNamesColl.Clear()
                    DrawingNamesColl = GetTotItemsTobeUpdated()
                    ' The full name list is copied into a 0-based array for the single page data
                    ' request made after the file batches.
                    Dim SymbolsToUpdate(DrawingNamesColl.Count - 1) As Object
                    For i As Integer = 1 To DrawingNamesColl.Count
                        SymbolsToUpdate(i - 1) = DrawingNamesColl.Item(i)
                    Next
                    Dim clsPublicFunction As New PublicFunctions
                    If clsPublicFunction.OpenClient(ExceptionOccurred, ServiceEx) = False Then Exit Sub
                    backgrndWorker.ReportProgress(0, ResMgr.GetString("DownloadingSymbols"))
                    ' A fresh collection per run, so saved files come only from this download.
                    VisioDataCollection = New BindingList(Of VisioFilesData)
                    Dim itemsToDwnLoad As Integer
                    itemsToDwnLoad = 0

                    ' Same 50-name batching as mode 2, driven by DrawingNamesColl instead of
                    ' CollDrgNames.
                    Do Until itemsToDwnLoad >= DrawingNamesColl.Count
                        Dim FetchItemsFromCol() = New Object(49) {}
                        For counter As Integer = 0 To 49
                            If itemsToDwnLoad + counter + 1 > DrawingNamesColl.Count Then Exit For
                            FetchItemsFromCol(counter) = DrawingNamesColl.Item(itemsToDwnLoad + counter + 1)
                        Next
                        backgrndWorker.ReportProgress(0, ResMgr.GetString("DownloadingSymbols") & "  " & ResMgr.GetString("ItemsRemaining") & " " & DrawingNamesColl.Count - itemsToDwnLoad)
                        itemsToDwnLoad = itemsToDwnLoad + FetchItemsFromCol.Length

                        Dim VisioFilesDataCollection As New BindingList(Of VisioFilesData)
                        VisioFilesDataCollection = clsPublicFunction.FetchUpdatedVisioFilesServices_new(ExceptionOccurred, ServiceEx, ComLibraryName, FetchItemsFromCol, False, ModifiedSymbolDT, IsVisioFile)
                        If ExceptionOccurred = True Then
                            backgrndWorker.ReportProgress(0, String.Empty)
                            clsPublicFunction.CloseClient()
                            clsPublicFunction = Nothing
                            Exit Sub
                        End If
                        For i As Integer = 0 To VisioFilesDataCollection.Count - 1
                            VisioDataCollection.Add(VisioFilesDataCollection.Item(i))
                        Next
                    Loop
                    backgrndWorker.ReportProgress(0, ResMgr.GetString("DownloadingLibraryData"))
                    ' True in this argument position, where mode 2 passes False, for the whole-set
                    ' request.
                    PageDataTableWithUpdates = clsPublicFunction.FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibraryName, SymbolsToUpdate, True, DiskID, ModifiedSymbolDT)
                    clsPublicFunction.CloseClient()
                    clsPublicFunction = Nothing
                    If PageDataTableWithUpdates Is Nothing Or ExceptionOccurred Then
                        backgrndWorker.ReportProgress(0, String.Empty)
                        Exit Sub
                    End If

                Else
                    ' The new-symbol variant of mode 3 rebuilds the name list the same way before
                    ' connecting.
                    backgrndWorker.ReportProgress(0, ResMgr.GetString("Connecting"))
                    DrawingNamesColl.Clear()
                    DrawingNamesColl = GetTotItemsTobeUpdated()
                    Dim SymbolsToUpdate(DrawingNamesColl.Count - 1) As Object
                    For i As Integer = 1 To DrawingNamesColl.Count
                        SymbolsToUpdate(i - 1) = DrawingNamesColl.Item(i)
                    Next
                    Dim clsPublicFunction As New PublicFunctions
                    If clsPublicFunction.OpenClient(ExceptionOccurred, ServiceEx) = False Then Exit Sub
                    backgrndWorker.ReportProgress(0, ResMgr.GetString("DownloadingSymbols"))
                    VisioDataCollection = New BindingList(Of VisioFilesData)
                    Dim itemsToDwnLoad As Integer
                    itemsToDwnLoad = 0

                    ' Batches advance by 50 exactly as in the other branches, and the status shows
                    ' the count remaining before each batch.
                    Do Until itemsToDwnLoad >= DrawingNamesColl.Count
                        Dim FetchItemsFromCol() = New Object(49) {}
                        For counter As Integer = 0 To 49
                            If itemsToDwnLoad + counter + 1 > DrawingNamesColl.Count Then Exit For
                            FetchItemsFromCol(counter) = DrawingNamesColl.Item(itemsToDwnLoad + counter + 1)
                        Next
                        backgrndWorker.ReportProgress(0, ResMgr.GetString("DownloadingSymbols") & "  " & ResMgr.GetString("ItemsRemaining") & " " & DrawingNamesColl.Count - itemsToDwnLoad)
                        itemsToDwnLoad = itemsToDwnLoad + FetchItemsFromCol.Length

                        Dim VisioFilesDataCollection As New BindingList(Of VisioFilesData)
                        VisioFilesDataCollection = clsPublicFunction.FetchNewVisioFilesService_new(ExceptionOccurred, ServiceEx, ComLibraryName, FetchItemsFromCol, False, IsVisioFile)
                        If ExceptionOccurred = True Then
                            backgrndWorker.ReportProgress(0, String.Empty)
                            clsPublicFunction.CloseClient()
                            clsPublicFunction = Nothing
                            Exit Sub
                        End If
                        For i As Integer = 0 To VisioFilesDataCollection.Count - 1
                            VisioDataCollection.Add(VisioFilesDataCollection.Item(i))
                        Next
                    Loop
                    backgrndWorker.ReportProgress(0, ResMgr.GetString("DownloadingLibraryData"))
                    ' The page data for all new names is requested with the True flag, as in the
                    ' modified whole-set call.
                    PageDataTableWithUpdates = clsPublicFunction.FetchDatabaseForNewSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibraryName, SymbolsToUpdate, True, DiskID)
                    clsPublicFunction.CloseClient()
                    clsPublicFunction = Nothing
                    If PageDataTableWithUpdates Is Nothing Or ExceptionOccurred Then
                        backgrndWorker.ReportProgress(0, String.Empty)
                        Exit Sub
                    End If

                End If
        End Select
        ' Reached only when no early exit was taken in any branch.
        ResMgr = Nothing

    End Sub
    ''' <summary>
    ''' Walks backwards so RemoveAt does not shift rows not yet visited. For each row, it looks for
    ''' a local row with the same DrawingName; if that local row has a non-null VESTModified not
    ''' earlier than the row's (the server's) DateModified, the row is removed and the inner scan
    ''' stops. Example: server X has DateModified on day 3 and local X VESTModified on day 5, so X is
    ''' removed; a server change on day 6 keeps it. Every row must have a
    ''' non-null DateModified, since CDate on DBNull throws. The table is changed in place and also
    ''' returned.
    ''' </summary>
    Private Function RemoveUpdatedRow(ByVal TempTable As DataTable) As DataTable
        For k As Integer = TempTable.Rows.Count - 1 To 0 Step -1
            Dim datemodified As Date = CDate(TempTable.Rows(k)("DateModified"))
            For i As Integer = 0 To LocalPAGEDATA.Rows.Count - 1
                If TempTable.Rows(k)("DrawingName") = LocalPAGEDATA.Rows(i)("DrawingName") Then
                    Dim str As String = TempTable.Rows(k)(0)
                    If Not IsDBNull(LocalPAGEDATA.Rows(i)("VESTModified")) Then
                        If datemodified <= CDate(LocalPAGEDATA.Rows(i)("VESTModified")) Then
                            TempTable.Rows.RemoveAt(k)
                            Exit For
                        End If
                    End If
                End If
            Next
        Next
        Return TempTable
    End Function
    ''' <summary>
    ''' Sets IsUserModify on the passed item when its DrawingName equals the first column of a local
    ''' row that passes the ModifiedBy test, and stops at the first such match.
    ''' </summary>
    Private Sub AddTagToUserModifiedSymbols(ByRef ImagedataUser As HyDrawDataService.ImageData)
        Dim ModifiedSymbolCounter As Integer = 0
        For i As Integer = 0 To LocalPAGEDATA.Rows.Count - 1

            ' A row passes when ModifiedBy is none of "VEST", "Vest" and "vest". A DBNull value
            ' passes this test and is excluded by the check below.
            If Not (LocalPAGEDATA.Rows(i)("ModifiedBy").Equals("VEST") Or LocalPAGEDATA.Rows(i)("ModifiedBy").Equals("Vest") Or LocalPAGEDATA.Rows(i)("ModifiedBy").Equals("vest")) Then
                If Not IsDBNull(LocalPAGEDATA.Rows(i)("ModifiedBy")) Then
                    ModifiedSymbolCounter = ModifiedSymbolCounter + 1
                    If ImagedataUser.DrawingName = LocalPAGEDATA.Rows(i)(0) Then
                        ImagedataUser.IsUserModify = True
                        Exit For
                    End If
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Removes from the image list every item whose Name equals the DrawingName of an entry flagged
    ''' IsUserModify. All matching items are removed, so duplicates are removed too.
    ''' </summary>
    Private Sub ExcludeModifiedSymbols()
        ' The upper bound is read once, so ImageDataCollection must not shrink while the loop
        ' runs.
        Dim ct As Integer = ImageDataCollection.Count - 1
        For i As Integer = 0 To ct
            If ImageDataCollection(i).IsUserModify = True Then
                Dim NameOfSymbol As String = ImageDataCollection(i).DrawingName
                For Each LstItem As ListViewItem In LstViewImages.Items
                    If LstItem.Name = NameOfSymbol Then
                        LstItem.Remove()
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the server rows that have no local row equal in every column, with the server's
    ''' column names and types. Both inputs are renamed and added to a new DataSet, so neither may
    ''' already belong to another DataSet. createConstraints is False, so no unique key is required
    ''' and duplicate server rows are all copied.
    ''' </summary>
    Function FetchNewAndModifiedSymbolsFromServer(ByVal ServerDT As DataTable, ByVal LocalDT As DataTable) As DataTable
        Dim ds As DataSet = New DataSet
        Dim DTForNewAndModifiedSymbols As DataTable = New DataTable("NewAndModifiedSymbols")
        ServerDT.TableName = "ServerTable"
        LocalDT.TableName = "ClientTable"
        ds.Tables.Add(ServerDT)
        ds.Tables.Add(LocalDT)
        Dim dcParent(ds.Tables(0).Columns.Count - 1) As DataColumn
        For intCounter As Integer = 0 To dcParent.Length - 1
            dcParent(intCounter) = ServerDT.Columns(intCounter)
            DTForNewAndModifiedSymbols.Columns.Add(ds.Tables(0).Columns(intCounter).ColumnName, ds.Tables(0).Columns(intCounter).DataType)
        Next
        Dim dcChild(ds.Tables(1).Columns.Count - 1) As DataColumn
        For intCounter As Integer = 0 To dcChild.Length - 1
            dcChild(intCounter) = LocalDT.Columns(intCounter)
        Next

        ' The relation spans all columns, which requires equal column counts and matching types in
        ' the two tables.
        Dim relNAM As DataRelation = New DataRelation(String.Empty, dcParent, dcChild, False)
        ds.Relations.Add(relNAM)
        ' Insert parent rows.
        DTForNewAndModifiedSymbols.BeginLoadData()
        For Each rowParent As DataRow In ServerDT.Rows
            Dim rowChild As DataRow() = rowParent.GetChildRows(relNAM)
            If (rowChild Is Nothing Or rowChild.Length = 0) Then
                ' LoadDataRow with True accepts the changes, so the returned rows are in the
                ' Unchanged state.
                DTForNewAndModifiedSymbols.LoadDataRow(rowParent.ItemArray, True)
            End If
        Next
        DTForNewAndModifiedSymbols.EndLoadData()
        Return DTForNewAndModifiedSymbols
    End Function
    ''' <summary>
    ''' Same as FetchNewAndModifiedSymbolsFromServer but keyed on the first column only, so a server
    ''' row is returned only when no local row shares its first value, whatever the other columns
    ''' hold. The first columns of both tables must have the same type.
    ''' </summary>
    Function FetchNewSymbolsFromServer(ByVal ServerDT As DataTable, ByVal LocalDT As DataTable) As DataTable
        Dim ds As DataSet = New DataSet
        Dim DTForNewAndModifiedSymbols As DataTable = New DataTable("NewAndModifiedSymbols")
        ServerDT.TableName = "ServerTable"
        LocalDT.TableName = "ClientTable"
        ds.Tables.Add(ServerDT)
        ds.Tables.Add(LocalDT)
        Dim dcParent(ds.Tables(0).Columns.Count - 1) As DataColumn
        For intCounter As Integer = 0 To dcParent.Length - 1
            dcParent(intCounter) = ServerDT.Columns(intCounter)
            DTForNewAndModifiedSymbols.Columns.Add(ds.Tables(0).Columns(intCounter).ColumnName, ds.Tables(0).Columns(intCounter).DataType)
        Next
        Dim dcChild(ds.Tables(1).Columns.Count - 1) As DataColumn
        For intCounter As Integer = 0 To dcChild.Length - 1
            dcChild(intCounter) = LocalDT.Columns(intCounter)
        Next

        Dim relNAM As DataRelation = New DataRelation(String.Empty, dcParent(0), dcChild(0), False)
        ds.Relations.Add(relNAM)
        ' Insert parent rows.
        DTForNewAndModifiedSymbols.BeginLoadData()
        For Each rowParent As DataRow In ServerDT.Rows
            Dim rowChild As DataRow() = rowParent.GetChildRows(relNAM)
            If (rowChild Is Nothing Or rowChild.Length = 0) Then
                DTForNewAndModifiedSymbols.LoadDataRow(rowParent.ItemArray, True)
            End If
        Next
        DTForNewAndModifiedSymbols.EndLoadData()
        Return DTForNewAndModifiedSymbols
    End Function
    ''' <summary>
    ''' Returns the rows of the first table whose first column has no match in the second, with the
    ''' first table's schema. In DoWork this removes new symbols from the new-or-changed set. The
    ''' shared NewsymbolDT is renamed and stays attached to this method's DataSet afterwards.
    ''' </summary>
    Function FetchModifiedSymbolsFromServer(ByVal NewAndModifiedDT As DataTable, ByVal NewSymbolsDT As DataTable) As DataTable
        Dim DTForModifiedSymbols As DataTable = New DataTable("ModifiedSymbols")
        NewAndModifiedDT.TableName = "ServerDTFunction"
        Dim ds As DataSet = New DataSet
        NewSymbolsDT.TableName = "NewSymbolsDT"
        ds.Tables.Add(NewAndModifiedDT)
        ds.Tables.Add(NewSymbolsDT)
        Dim dcParent(ds.Tables(0).Columns.Count - 1) As DataColumn
        For intCounter As Integer = 0 To dcParent.Length - 1
            dcParent(intCounter) = NewAndModifiedDT.Columns(intCounter)
            DTForModifiedSymbols.Columns.Add(ds.Tables(0).Columns(intCounter).ColumnName, ds.Tables(0).Columns(intCounter).DataType)
        Next
        Dim dcChild(ds.Tables(1).Columns.Count - 1) As DataColumn
        For intCounter As Integer = 0 To dcChild.Length - 1
            dcChild(intCounter) = NewSymbolsDT.Columns(intCounter)
        Next

        ' Only the first columns are related, so the other columns of the new-symbol table play no
        ' part in the match.
        Dim rel1 As DataRelation = New DataRelation(String.Empty, dcParent(0), dcChild(0), False)
        ds.Relations.Add(rel1)
        ' Insert parent rows.
        DTForModifiedSymbols.BeginLoadData()
        For Each rowParent As DataRow In NewAndModifiedDT.Rows
            Dim rowChild As DataRow() = rowParent.GetChildRows(rel1)
            If (rowChild Is Nothing Or rowChild.Length = 0) Then
                DTForModifiedSymbols.LoadDataRow(rowParent.ItemArray, True)
            End If
        Next
        DTForModifiedSymbols.EndLoadData()

        Return (DTForModifiedSymbols)
    End Function
    ''' <summary>Shows on the form's thread each status text that DoWork reports.</summary>
    Private Sub backgrndWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles backgrndWorker.ProgressChanged
        statuslbl.Text = CStr(e.UserState)
    End Sub
    ''' <summary>
    ''' Runs after DoWork and applies its results to the controls. When ExceptionOccurred is set,
    ''' nothing is applied and only the service error is reported. The final block always re-enables
    ''' the controls and resets the mode.
    ''' </summary>
    Private Sub backgrndWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backgrndWorker.RunWorkerCompleted
        'code to update and reset the frmlibrary component
        If isFormClosed = True Then Exit Sub
        ' An exception that ended DoWork is reported as a service error, unless one was recorded.
        If Not e.Error Is Nothing AndAlso ServiceEx Is Nothing Then
            ExceptionOccurred = True
            ServiceEx = e.Error
        End If
        If ExceptionOccurred = False Then
            Select Case ModeForbackgrndWorker
                Case 1
                    ' Tab index 1 shows modified symbols, so the empty check uses ModifiedSymbolDT
                    ' there and NewsymbolDT on any other tab.
                    If TabControl1.SelectedIndex = 1 Then
                        If ModifiedSymbolDT.Rows.Count = 0 Then
                            BtnWholeLib.Enabled = False
                            LblNoModifySymbols.Visible = True
                            PanelNoModifySymbol.Visible = True
                        Else
                            BtnWholeLib.Enabled = True
                            LblNoModifySymbols.Visible = False
                            PanelNoModifySymbol.Visible = False
                        End If
                    Else
                        If NewsymbolDT.Rows.Count = 0 Then
                            BtnWholeLib.Enabled = False
                            PanelNoNewSymbol.Visible = True
                            LblNoNewSymbols.Visible = True
                        Else
                            BtnWholeLib.Enabled = True
                            PanelNoNewSymbol.Visible = False
                            LblNoNewSymbols.Visible = False
                        End If
                    End If

                    ' Trees are filled only when there are updates and images arrived. A nonzero
                    ' count with no images shows neither the trees nor the message.
                    If NumberOfNewAndModifiedSymbols > 0 Then
                        If Not (ImageDataCollection Is Nothing OrElse ImageDataCollection.Count = 0) Then
                            PanelUpdates.Enabled = True
                            tmpTableForTreeVw = FetchTableToPopulateTreeView(ComLibraryName, ImageDataCollection, False)
                            PopulateTreeView(TVModify)
                            ' The True build fills TVAdd. The third build afterwards leaves
                            ' tmpTableForTreeVw holding the modified-symbol table once this block
                            ' ends.
                            tmpTableForTreeVw = FetchTableToPopulateTreeView(ComLibraryName, ImageDataCollection, True)
                            PopulateTreeView(TVAdd)
                            tmpTableForTreeVw = FetchTableToPopulateTreeView(ComLibraryName, ImageDataCollection, False)
                        End If
                    Else
                        MsgBox(resManager.GetString("ThereIsNoUpdateAvailable"), MsgBoxStyle.OkOnly, Text)
                    End If
                ' Mode 2 saves what DoWork downloaded, then rebuilds only the tree for the side
                ' that was updated.
                Case 2
                    If IsNewSymbol = False Then
                        statuslbl.Text = resManager.GetString("UpdatingModifiedSymbols")
                    Else
                        statuslbl.Text = resManager.GetString("AddingNewSymbolsToLibrary")
                    End If

                    Application.DoEvents()
                    ' Must run before the trees are rebuilt, so the rebuilt tables reflect the
                    ' saved data.
                    SaveFilesAndUpdateDatabase()
                    Dim strmsg As String = String.Empty
                    LstViewImages.Clear()
                    Dim nodCurrent As TreeNode
                    Dim strFullPath() As String
                    If IsNewSymbol = True Then
                        nodCurrent = TVAdd.SelectedNode
                        If Not nodCurrent Is Nothing Then strFullPath = nodCurrent.FullPath.Split("\")
                        tmpTableForTreeVw = FetchTableToPopulateTreeView(ComLibraryName, ImageDataCollection, True)
                        PopulateTreeView(TVAdd)
                    Else
                        nodCurrent = TVModify.SelectedNode
                        If Not nodCurrent Is Nothing Then strFullPath = nodCurrent.FullPath.Split("\")
                        tmpTableForTreeVw = FetchTableToPopulateTreeView(ComLibraryName, ImageDataCollection, False)
                        PopulateTreeView(TVModify)
                        ' Runs before CollDrgNames.Clear below, because it reads the selected
                        ' names to clear their flags.
                        RemoveTagIsUserModify()
                    End If
                    butSelectAll.Text = resManager.GetString("SelectAll")
                    SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll")
                    CollDrgNames.Clear()
                    CheckForUserModifiedSymbol()
                ' Mode 3 saves everything and then empties the tree table, so the updated side's
                ' tree is redrawn with no rows. The table keeps its columns and loses only its
                ' rows.
                Case 3
                    If IsNewSymbol = False Then
                        statuslbl.Text = resManager.GetString("UpdatingModifiedSymbols")
                    Else
                        statuslbl.Text = resManager.GetString("AddingNewSymbolsToLibrary")
                    End If
                    Application.DoEvents()
                    SaveFilesAndUpdateDatabase()

                    If IsNewSymbol = False Then
                        tmpTableForTreeVw.Clear()
                        PopulateTreeView(TVModify)
                    Else
                        tmpTableForTreeVw.Clear()
                        PopulateTreeView(TVAdd)
                    End If

                    butSelectAll.Text = resManager.GetString("SelectAll")
                    SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll")
                    LstViewImages.Clear()
                    CollDrgNames.Clear()
                    CheckForUserModifiedSymbol()

            End Select
        Else
            ' The service error is reported once, then ServiceEx and the flag are cleared, so the
            ' next run starts clean.
            If Not ServiceEx Is Nothing Then
                GetException(ServiceEx)
                ServiceEx = Nothing
            End If
            ExceptionOccurred = False
        End If

        ComLibrary.Enabled = True


        butCheckUpdates.Enabled = True
        StopProgressBar()
        ' 0 matches no Case in DoWork, so a run started without setting a mode does nothing.
        ModeForbackgrndWorker = 0
        CheckForUserModifiedSymbol()
    End Sub
    ''' <summary>
    ''' For each selected name in CollDrgNames, clears IsUserModify on every ImageDataCollection
    ''' entry with that DrawingName, duplicates included. It compares each selected name against
    ''' every entry, so the cost is the selection size times the collection size. It must run while
    ''' CollDrgNames still holds the selection.
    ''' </summary>
    Sub RemoveTagIsUserModify()

        For k As Integer = 1 To CollDrgNames.Count
            For i As Integer = 0 To ImageDataCollection.Count - 1
                ' With Option Strict Off, the Collection item is compared late-bound against the
                ' string DrawingName.
                If CollDrgNames(k) = ImageDataCollection(i).DrawingName Then
                    ImageDataCollection(i).IsUserModify = False
                End If
            Next
        Next
    End Sub
End Class
