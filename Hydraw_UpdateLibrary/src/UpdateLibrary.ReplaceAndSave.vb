Imports VestLocalization
Imports System.IO
Imports System.IO.File
Imports System.ServiceModel
Imports System.ComponentModel

Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the single symbol under the list view's focused item, running the work on the
    ''' calling thread rather than through backgrndWorker. It needs a focused item, because
    ''' FocusedItem is dereferenced before any check. If no ImageDataCollection entry has that name,
    ''' nothing happens and the controls are left as they were.
    ''' </summary>
    Public Sub ReplaceItemsAndUpdateThroughRightClick()

        Dim ReplaceDrg As String
        Dim msgText As String
        Dim Style As Object
        Dim Response As Object

        ReplaceDrg = LstViewImages.Items(LstViewImages.FocusedItem.Index).Name

        For Count = 0 To ImageDataCollection.Count - 1
            If ReplaceDrg = ImageDataCollection(Count).DrawingName Then
                ' A symbol the user changed needs confirmation first. In this branch the controls
                ' and the progress bar are reset whether the answer is Yes or No.
                If ImageDataCollection(Count).IsUserModify Then
                    msgText = resManager.GetString("IfYouReplaceSymbolsThatYouModifiedThenYouWillPermanentlyLoseYourModificationsAreYouSureYouWantToReplaceTheSymbols")
                    Style = vbYesNo + vbDefaultButton3
                    Response = MsgBox(msgText, Style, DialogCaption)
                    Dim CollDrgNames As New List(Of String)
                    If Response = vbYes Then
                        EnableRep = EnableRep + 1

                        ' A non-zero RepCount makes ReplaceDoWork remove the replaced item from
                        ' LstViewImages after saving.
                        RepCount = 1

                        ' The modify tag is cleared before the files are overwritten, so the later
                        ' CheckForUserModifiedSymbol call no longer counts this symbol.
                        RemoveTagIsUserModifyFoc()
                        CollForRemoveFromListViewImages.Add(ReplaceDrg)
                        CollDrgNames.Add(ReplaceDrg)

                        ReplaceDoWork(CollDrgNames)
                        GetReplaceDrName(CollForRemoveFromListViewImages)
                    End If
                    CollDrgNames = Nothing
                    ComLibrary.Enabled = True
                    butCheckUpdates.Enabled = True

                    StopProgressBar()
                    CheckForUserModifiedSymbol()
                    If LstViewImages.Items.Count > 0 Then
                        butSelectAll.Enabled = True
                    End If
                    ' Only the first entry with a matching name is processed; any later duplicates
                    ' are ignored.
                    Exit For

                Else

                    Dim CollDrgNames As New List(Of String)
                    EnableRep = EnableRep + 1

                    RepCount = 1

                    CollForRemoveFromListViewImages.Add(ReplaceDrg)
                    CollDrgNames.Add(ReplaceDrg)
                    ReplaceDoWork(CollDrgNames)
                    GetReplaceDrName(CollForRemoveFromListViewImages)
                    CollDrgNames = Nothing
                    ComLibrary.Enabled = True
                    butCheckUpdates.Enabled = True
                    StopProgressBar()
                    If LstViewImages.Items.Count > 0 Then
                        butSelectAll.Enabled = True
                    End If
                    Exit For

                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Downloads and saves one symbol. Only DrgNamesColl(0) is sent to the service, although the
    ''' whole list is passed on to SaveFilesAndUpdateDatabaseModule. When OpenClient fails, the
    ''' method does nothing but close the client.
    ''' </summary>
    Friend Sub ReplaceDoWork(ByVal DrgNamesColl As List(Of String))

        Dim myPublicFunctions As PublicFunctions
        myPublicFunctions = New PublicFunctions

        If myPublicFunctions.OpenClient(ExceptionOccurred, ServiceEx) Then
            Dim Resource As ResManager = New ResManager
            Application.DoEvents()


            ' The service calls take an Object array of names; here it always holds exactly one
            ' element.
            Dim NewDrgNames(0) As Object

            NewDrgNames(0) = DrgNamesColl(0)

            Dim VFilesTypeList = New BindingList(Of HyDrawDataService.VisioFilesData)

            Try
                VFilesTypeList = New BindingList(Of HyDrawDataService.VisioFilesData)(myPublicFunctions.FetchUpdatedVisioFilesServices_new(ExceptionOccurred, ServiceEx, ComLibrary.Text, NewDrgNames, False, ModifiedSymbolDT, False))

            Catch ex As Exception
            End Try
            ' A failed fetch is reported and ends the replace, as does a failed page fetch below.
            If ExceptionOccurred Then
                GetException(ServiceEx)
                myPublicFunctions.CloseClient()
                Exit Sub
            End If

            ' The first returned file record is appended to the shared VisioDataCollection.
            ' SaveVisioFiles and SaveDwgFiles later write every record that has built up there,
            ' not just this one.
            VisioDataCollection.Add(VFilesTypeList(0))

            Try

                myPublicFunctions.FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibrary.Text, NewDrgNames, False, DiskID, ModifiedSymbolDT)

            Catch ex1 As Exception
            End Try

            ' The page rows returned here drive component-type mapping and the page table update
            ' when the files are saved.
            PageDataTableWithUpdates = myPublicFunctions.FetchDatabaseForModifiedSymbolsAndServerDate_new( _
                                                            HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibrary.Text, NewDrgNames, False, DiskID, ModifiedSymbolDT)
            If ExceptionOccurred Then
                GetException(ServiceEx)
                myPublicFunctions.CloseClient()
                Exit Sub
            End If
            SaveFilesAndUpdateDatabaseModule(DrgNamesColl)
            If RepCount <> 0 Then

                Dim str As String
                Dim i As Integer

                ' The focused item's name is read again, so the item removed is the one that was
                ' focused when the method runs.
                str = LstViewImages.Items(LstViewImages.FocusedItem.Index).Name

                ' The scan runs from the end of the list and stops at the first hit, so if several
                ' items share the name only the last one is removed.
                For i = LstViewImages.Items.Count - 1 To 0 Step -1
                    If LstViewImages.Items(i).Name = str Then
                        LstViewImages.Items(i).Remove()

                        Exit For
                    End If
                Next
            End If
        End If

        ' Runs whether or not OpenClient succeeded.
        myPublicFunctions.CloseClient()
        myPublicFunctions = Nothing

    End Sub

    ''' <summary>
    ''' Starts the bulk replace or add of the selected symbols on backgrndWorker. If any selected
    ''' name matches a user-modified entry, the warning about losing changes is shown instead of the
    ''' plain confirmation. On No the method leaves at once and skips the final
    ''' CheckForUserModifiedSymbol call.
    ''' </summary>
    Private Sub BtnUpSelectedSymbols_Click(sender As Object, e As EventArgs) Handles BtnUpSelectedSymbols.Click

        Dim IsUserMod As Boolean = False

        For j = 1 To CollDrgNames.Count
            For i = 0 To ImageDataCollection.Count - 1
                If CollDrgNames(j) = ImageDataCollection(i).DrawingName Then
                    If ImageDataCollection(i).IsUserModify Then
                        IsUserMod = True
                        ' This leaves only the inner loop. The outer loop keeps checking the
                        ' remaining names even after a modified symbol has been found.
                        Exit For
                    End If
                End If
            Next
        Next

        If IsUserMod Then
            Dim msgText As String
            Dim Style As Object
            Dim Response As Object
            Dim CollDrgNames As List(Of String)

            msgText = resManager.GetString("IfYouReplaceSymbolsThatYouModifiedThenYouWillPermanentlyLoseYourModificationsAreYouSureYouWantToReplaceTheSymbols")
            Style = vbYesNo + vbDefaultButton3
            Response = MsgBox(msgText, Style, DialogCaption)
            CollDrgNames = New List(Of String)
            If Response = vbYes Then
                Try

                    CompareButton.Enabled = False
                    StartProgressBar()

                    ' Tab index 1 holds existing symbols to replace (IsNewSymbol False); any other
                    ' tab holds new symbols to add. Both cases start the same worker mode, 2.
                    If TabControl1.SelectedIndex = 1 Then
                        IsNewSymbol = False
                        ComLibrary.Enabled = False
                        ModeForbackgrndWorker = 2
                        backgrndWorker.RunWorkerAsync()
                    Else
                        IsNewSymbol = True
                        ComLibrary.Enabled = False
                        ModeForbackgrndWorker = 2
                        backgrndWorker.RunWorkerAsync()

                    End If
                    ' Both buttons stay disabled while the worker runs, so a second click cannot
                    ' start the worker again.
                    butSelectAll.Enabled = False
                    BtnUpSelectedSymbols.Enabled = False

                Catch ex As Exception

                End Try

            Else
                Exit Sub
            End If
        Else
            Dim msgText As String
            ' The confirmation text follows the tab: replace for index 1, add for any other tab.
            If TabControl1.SelectedIndex = 1 Then
                msgText = resManager.GetString("AreYouSureYouWantToReplaceAllTheSelectedSymbols")
            Else
                msgText = resManager.GetString("AreYouSureYouWantToAddAllTheSelectedSymbols")
            End If

            Dim Style As Object = vbYesNo + vbDefaultButton3
            Dim Response As Object = MsgBox(msgText, Style, DialogCaption)
            Dim CollDrgNames As List(Of String)
            CollDrgNames = New List(Of String)
            If Response = vbYes Then
                Try

                    CompareButton.Enabled = False
                    StartProgressBar()

                    If TabControl1.SelectedIndex = 1 Then
                        IsNewSymbol = False
                        ComLibrary.Enabled = False
                        ModeForbackgrndWorker = 2
                        backgrndWorker.RunWorkerAsync()
                    Else
                        IsNewSymbol = True
                        ComLibrary.Enabled = False
                        ModeForbackgrndWorker = 2
                        backgrndWorker.RunWorkerAsync()

                    End If
                    butSelectAll.Enabled = False
                    BtnUpSelectedSymbols.Enabled = False

                    ' On this path CheckForUserModifiedSymbol runs twice, here and again after the
                    ' If block.
                    CheckForUserModifiedSymbol()

                Catch ex As Exception

                End Try

            Else
                Exit Sub
            End If
        End If
        CheckForUserModifiedSymbol()

    End Sub


    ''' <summary>
    ''' Saves the downloaded symbols in a fixed order: images, then drawing files, then the
    ''' last-update date, then the menu and page tables. Nothing is saved if component-type mapping
    ''' is cancelled. An exception stops the steps that remain and is not reported.
    ''' </summary>
    Public Sub SaveFilesAndUpdateDatabase()
        If CheckAndUpdateComponentTypes() = True Then
            Try
                SaveImageFiles()
                ' The last-update date is recorded with a separate call for each format, using
                ' local time.
                If IsVisioFile Then
                    SaveVisioFiles()
                    oLibraryData.UpdateDateInLastUpdateInfo(DateTime.Now)
                Else
                    SaveDwgFiles()
                    oLibraryData.UpdateDateInLastUpdateInfoForDWG(DateTime.Now)
                End If
                UpdateMenuDataTable()
                UpdatePageDataTable(LocalPAGEDATA)
            Catch ex As Exception

            End Try
        End If


    End Sub

    ''' <summary>
    ''' Remaps each downloaded page row's ComponentTypeID from the server's ID to the local one.
    ''' ApplicationID 1, 2 and 3 use the Hyd, Pneum and Elect tables and mappings. It returns False
    ''' only when the user cancels an assignment dialog, which stops SaveFilesAndUpdateDatabase from
    ''' saving anything.
    ''' </summary>
    Private Function CheckAndUpdateComponentTypes() As Boolean
        Dim ComponentData As New HyDrawDataManger.ComponentData("")

        Dim ColHydList As New Collection
        Dim ColPneumList As New Collection
        Dim ColElecList As New Collection
        Dim ColIndList As New Collection

        ' Example: a row with ApplicationID 1 and ComponentTypeID 7 whose server type is "Valve"
        ' and whose local ID is 12. The IDs differ, so if AssignedComponentTypesHyd already maps
        ' "Valve" to 12, the row becomes 12 at once. Otherwise "Valve" is queued for the dialog
        ' and the row index goes into ColIndList.
        For PageIter = 0 To PageDataTableWithUpdates.Rows.Count - 1
            Dim CompTypeID As Integer
            Dim ApplID As Integer
            CompTypeID = PageDataTableWithUpdates.Rows(PageIter)("ComponentTypeID")
            ApplID = PageDataTableWithUpdates.Rows(PageIter)("ApplicationID")
            Dim result As String
            Try
                If ApplID = 1 Then
                    ' If no server type has this ID, Select returns an empty array and GetValue(0)
                    ' throws. The Catch then leaves the row unchanged.
                    result = CType(HydComponentTypes.Select("ComponentTypeID=" & CompTypeID).GetValue(0), DataRow)("ComponentType")
                    ' When the local ID for the same name already equals the server ID, the row
                    ' needs no change.
                    If ComponentData.GetCompTypeIDFromCompType(result, ApplID) <> CompTypeID Then
                        If Not AssignedComponentTypesHyd.Contains(result) Then
                            ' The name is also the Collection key. Checking Contains first keeps
                            ' each name once, since adding a duplicate key would throw.
                            If Not ColHydList.Contains(result) Then
                                ColHydList.Add(result, result)
                            End If
                            ColIndList.Add(PageIter)
                        Else
                            PageDataTableWithUpdates.Rows(PageIter)("ComponentTypeID") = AssignedComponentTypesHyd.Item(result)
                        End If
                    End If
                ElseIf ApplID = 2 Then
                    result = CType(PneumComponentTypes.Select("ComponentTypeID=" & CompTypeID).GetValue(0), DataRow)("ComponentType")
                    If ComponentData.GetCompTypeIDFromCompType(result, ApplID) <> CompTypeID Then
                        If Not AssignedComponentTypesPneum.Contains(result) Then
                            If Not ColPneumList.Contains(result) Then
                                ColPneumList.Add(result, result)
                            End If
                            ColIndList.Add(PageIter)
                        Else
                            PageDataTableWithUpdates.Rows(PageIter)("ComponentTypeID") = AssignedComponentTypesPneum.Item(result)
                        End If
                    End If
                ElseIf ApplID = 3 Then
                    result = CType(ElectComponentTypes.Select("ComponentTypeID=" & CompTypeID).GetValue(0), DataRow)("ComponentType")
                    If ComponentData.GetCompTypeIDFromCompType(result, ApplID) <> CompTypeID Then
                        If Not AssignedComponentTypesElect.Contains(result) Then
                            If Not ColElecList.Contains(result) Then
                                ColElecList.Add(result, result)
                            End If
                            ColIndList.Add(PageIter)
                        Else
                            PageDataTableWithUpdates.Rows(PageIter)("ComponentTypeID") = AssignedComponentTypesElect.Item(result)
                        End If
                    End If
                End If

            Catch ex As Exception

            End Try

        Next
        ComponentData.Dispose()
        ComponentData = Nothing

        ' The dialog is shown only when some type name has no mapping yet. When the user accepts,
        ' the queued rows are looked up by name again and given the newly assigned IDs.
        If ColHydList.Count > 0 Then
            AssignComponentType.SetResourceManager(resManager)
            Dim AssignComponentTypeFrm As New AssignComponentType
            If AssignComponentTypeFrm.AssignComponentTypes(AssignedComponentTypesHyd, 1, ColHydList) = False Then
                Return False
            Else
                ' ColIndList is a 1-based Collection of row indices gathered during the loop
                ' above, for all three applications; each loop takes the rows of its own.
                For iter = 1 To ColIndList.Count
                    Dim index As Integer
                    index = ColIndList(iter)
                    If PageDataTableWithUpdates.Rows(index)("ApplicationID") <> 1 Then Continue For
                    Dim CompID As Integer
                    CompID = PageDataTableWithUpdates.Rows(index)("ComponentTypeID")
                    Dim CompType As String
                    CompType = CType(HydComponentTypes.Select("ComponentTypeID=" & CompID).GetValue(0), DataRow)("ComponentType")
                    PageDataTableWithUpdates.Rows(index)("ComponentTypeID") = AssignedComponentTypesHyd.Item(CompType)
                Next
            End If
        End If

        If ColPneumList.Count > 0 Then
            Dim AssignComponentTypeFrm As New AssignComponentType
            If AssignComponentTypeFrm.AssignComponentTypes(AssignedComponentTypesPneum, 2, ColPneumList) = False Then
                Return False
            Else
                For iter = 1 To ColIndList.Count
                    Dim index As Integer
                    index = ColIndList(iter)
                    If PageDataTableWithUpdates.Rows(index)("ApplicationID") <> 2 Then Continue For
                    Dim CompID As Integer
                    CompID = PageDataTableWithUpdates.Rows(index)("ComponentTypeID")
                    Dim CompType As String

                    CompType = CType(PneumComponentTypes.Select("ComponentTypeID=" & CompID).GetValue(0), DataRow)("ComponentType")
                    PageDataTableWithUpdates.Rows(index)("ComponentTypeID") = AssignedComponentTypesPneum.Item(CompType)

                Next
            End If
        End If

        If ColElecList.Count > 0 Then
            Dim AssignComponentTypeFrm As New AssignComponentType
            If AssignComponentTypeFrm.AssignComponentTypes(AssignedComponentTypesElect, 3, ColElecList) = False Then
                Return False
            Else
                For iter = 1 To ColIndList.Count
                    Dim index As Integer
                    index = ColIndList(iter)
                    If PageDataTableWithUpdates.Rows(index)("ApplicationID") <> 3 Then Continue For
                    Dim CompID As Integer
                    CompID = PageDataTableWithUpdates.Rows(index)("ComponentTypeID")
                    Dim CompType As String
                    CompType = CType(ElectComponentTypes.Select("ComponentTypeID=" & CompID).GetValue(0), DataRow)("ComponentType")
                    PageDataTableWithUpdates.Rows(index)("ComponentTypeID") = AssignedComponentTypesElect.Item(CompType)
                Next
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes the given bytes to filePath, creating or overwriting the file. Paths that resolve
    ''' outside strSymbolLibraryPath are skipped without any message, and an I/O error leaves the
    ''' file unwritten without notice.
    ''' </summary>
    Private Sub SaveFiles(ByVal filePath As String, ByVal imgOrVisio() As Byte)

        If Not IsInsideLibrary(filePath) Then
            Exit Sub
        End If

        'The try block catches errors that occur while copying, renaming or deleting a file.
        Try
            ' Create memory stream
            Dim compressedStream As New MemoryStream()

            ' Wrap the compression stream.
            Dim zStream As New System.IO.Compression.DeflateStream(compressedStream, System.IO.Compression.CompressionMode.Compress, True)

            ' Write uncompressed bytes to zStream. This
            ' will compress the bytes and write
            ' them to the underlying compressedStream.
            zStream.Write(imgOrVisio, 0, imgOrVisio.Length)

            ' Call Close() to write the zip footer bytes.
            zStream.Close()

            ' FileMode.Create truncates an existing file, so an older, longer symbol file leaves
            ' no trailing bytes behind.
            Using fs As New FileStream(filePath, FileMode.Create)
                fs.Write(imgOrVisio, 0, imgOrVisio.GetLength(0))
            End Using
            ' Lets the form process pending messages between file writes, so the status label and
            ' progress bar keep updating.
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Creates a single folder level if it is missing. FileSystemObject.CreateFolder cannot create
    ''' missing parents, which is why callers create the category folder before its gif, vss or dwg
    ''' subfolder.
    ''' </summary>
    Private Sub CreateFolderpath(ByVal path)
        If Not IsInsideLibrary(CStr(path)) Then
            Exit Sub
        End If
        'Check to see if a subfolder called background already exists.
        Dim FSO = CreateObject("Scripting.FileSystemObject")
        If FSO.FolderExists(path) = False Then
            FSO.CreateFolder(path)
        End If

    End Sub

    ''' <summary>
    ''' Resolves both paths with GetFullPath so that ".." segments are collapsed before the prefix
    ''' test. For example, with library C:\Lib, "C:\Lib\..\Other\a.gif" becomes C:\Other\a.gif and
    ''' is rejected. The trailing backslash on the base stops a sibling such as C:\Lib2 from
    ''' passing, and the library folder itself also fails. Paths that cannot be resolved return
    ''' False.
    ''' </summary>
    Private Function IsInsideLibrary(ByVal candidate As String) As Boolean
        Try
            Dim basePath As String = System.IO.Path.GetFullPath(strSymbolLibraryPath & "\")
            Dim fullPath As String = System.IO.Path.GetFullPath(candidate)
            Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' For each selected name, only the first ImageDataCollection entry with that name is marked
    ''' IsUpdated and written. Example: Path "Valves" and name "V01" give
    ''' &lt;library&gt;\Valves\Valvesgif\V01.gif. Names with no matching entry write nothing.
    ''' </summary>
    Private Sub SaveImageFiles()
        Dim FilePath As String


        Dim FSO = CreateObject("Scripting.FileSystemObject")
        statuslbl.Text = resManager.GetString("SavingImages")
        Application.DoEvents()

        For j = 1 To CollDrgNames.Count
            For i = 0 To ImageDataCollection.Count - 1
                Dim row As HyDrawDataService.ImageData
                row = ImageDataCollection(i)

                If CollDrgNames(j).ToString = row.DrawingName Then

                    ImageDataCollection(i).IsUpdated = True
                    FilePath = strSymbolLibraryPath & "\" & row.Path & "\" & row.Path & "gif\" & row.DrawingName & ".gif"
                    If File.Exists(FilePath) Then
                        SaveFiles(FilePath, row.Image)
                    Else
                        ' The image is written either when the gif folder exists or after the
                        ' folders are created. The file-exists test only changes which branch does
                        ' the write.
                        If FSO.FolderExists(strSymbolLibraryPath & "\" & row.Path & "\" & row.Path & "gif") = True Then
                            SaveFiles(FilePath, row.Image)
                        Else
                            ' When the gif folder is missing, the category folder is created
                            ' first, then the gif folder and the vss or dwg folder for the current
                            ' format. This lays out the whole category folder at once.
                            CreateFolderpath(strSymbolLibraryPath & "\" & row.Path)
                            CreateFolderpath(strSymbolLibraryPath & "\" & row.Path & "\" & row.Path & "gif")
                            If IsVisioFile Then
                                CreateFolderpath(strSymbolLibraryPath & "\" & row.Path & "\" & row.Path & "vss")
                            Else
                                CreateFolderpath(strSymbolLibraryPath & "\" & row.Path & "\" & row.Path & "dwg")
                            End If
                            SaveFiles(FilePath, row.Image)
                        End If

                    End If
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes every record in VisioDataCollection as
    ''' &lt;library&gt;\&lt;Path&gt;\&lt;Path&gt;vss\&lt;Drawingname&gt;.vss, creating the category
    ''' and vss folders when the vss folder is missing.
    ''' </summary>
    Private Sub SaveVisioFiles()
        Dim FilePath As String
        Dim FSO = CreateObject("Scripting.FileSystemObject")
        statuslbl.Text = resManager.GetString("SavingVisioFiles")
        Application.DoEvents()

        For j = 0 To VisioDataCollection.Count - 1
            Dim rowVisio As HyDrawDataService.VisioFilesData
            rowVisio = VisioDataCollection(j)

            ' Save VisioFile
            FilePath = strSymbolLibraryPath & "\" & rowVisio.Path & "\" & rowVisio.Path & "vss\" & rowVisio.Drawingname & ".vss"
            If File.Exists(FilePath) Then
                SaveFiles(FilePath, rowVisio.VisioFile)
            Else
                If FSO.FolderExists(strSymbolLibraryPath & "\" & rowVisio.Path & "\" & rowVisio.Path & "vss") = True Then
                    SaveFiles(FilePath, rowVisio.VisioFile)
                Else
                    CreateFolderpath(strSymbolLibraryPath & "\" & rowVisio.Path)
                    CreateFolderpath(strSymbolLibraryPath & "\" & rowVisio.Path & "\" & rowVisio.Path & "vss")
                    SaveFiles(FilePath, rowVisio.VisioFile)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Like SaveVisioFiles, but writes to a dwg folder with a .dwg extension. The bytes come from
    ''' the same VisioFile member of each record.
    ''' </summary>
    Private Sub SaveDwgFiles()
        Dim FilePath As String
        Dim FSO = CreateObject("Scripting.FileSystemObject")
        statuslbl.Text = resManager.GetString("SavingDwgFiles")
        Application.DoEvents()

        For j = 0 To VisioDataCollection.Count - 1
            Dim rowVisio As HyDrawDataService.VisioFilesData
            rowVisio = VisioDataCollection(j)

            FilePath = strSymbolLibraryPath & "\" & rowVisio.Path & "\" & rowVisio.Path & "dwg\" & rowVisio.Drawingname & ".dwg"
            If File.Exists(FilePath) Then
                SaveFiles(FilePath, rowVisio.VisioFile)
            Else
                If FSO.FolderExists(strSymbolLibraryPath & "\" & rowVisio.Path & "\" & rowVisio.Path & "dwg") = True Then
                    SaveFiles(FilePath, rowVisio.VisioFile)
                Else
                    CreateFolderpath(strSymbolLibraryPath & "\" & rowVisio.Path)
                    CreateFolderpath(strSymbolLibraryPath & "\" & rowVisio.Path & "\" & rowVisio.Path & "dwg")
                    SaveFiles(FilePath, rowVisio.VisioFile)
                End If
            End If
        Next
    End Sub

End Class
