Imports System.Data.OleDb.OleDbConnection
Imports VestLocalization.CLocalization
Imports System.Drawing
Imports System.IO
Imports HyDrawDataManger
Imports JalmeRa.CSearchLibrary
Imports HyDrawLibraryManager_Utility.CUtility
Imports System.Globalization

''' <summary>
''' Keeps the shared library list and a utility object, and turns a library name into its database
''' path, data library and symbol folder by scanning that list without regard to case.
''' PopulateDefaultTreeView uses the database path to load menu rows and build a folder tree,
''' linking each row to its parent through a dictionary keyed by node ID. PopulateLVWithModelCode
''' uses the symbol folder to find each symbol's GIF. It crops the GIF's white margins through
''' RemoveWhiteSpaceFromImage and GetNonWhitePixel, then fills a ListView with thumbnails of one
''' common size. myLibrary must be assigned before the lookups run, since most of them read it
''' without a check, while the name checks and the connection string builder stand alone.
''' </summary>
Module MExplorer

    '---------------------------------------------------------------------------
    'myLibrary lists the all Libraries and their associated database
    '---------------------------------------------------------------------------

    Public myLibrary As CLibraryList

    '---------------------------------------------------------------------------
    'General utility functions
    '---------------------------------------------------------------------------

    Public oUtility As HyDrawLibraryManager_Utility.CUtility

    ''' <summary>
    ''' Rebuilds the tree from the selected library's menu table. Rows with ParentID 0 become roots,
    ''' kept in table order; every other row is hung under the node whose NodeID equals its
    ''' ParentID, with both IDs compared as strings.
    ''' </summary>
    Public Sub PopulateDefaultTreeView(oTreeView As TreeView, SelectedLibraryName As String)

        ' Cleared first, so any early return below leaves an empty tree rather than the previous
        ' library's nodes.
        oTreeView.Nodes.Clear()

        Dim DefaultDataLibrary As String = String.Empty
        Dim sRootNodeID As String
        Dim DataPath As String
        Dim MydataTable As DataTable
        Dim SelectedLibraryID As String
        Dim SelectedDatabasePath As String = String.Empty
        Dim oDictionary As Dictionary(Of String, TreeNode)
        Dim SelectedOleDatabase As LibrariesData
        Dim sSelectQuery As String
        Dim MyRows() As DataRow
        Dim CurrentNode As TreeNode
        Dim ParentNode As TreeNode
        Dim rootNodes As Collection
        Dim NodeID As String
        Dim ParentID As String
        Dim MissingLibraryName As String

        SelectedLibraryID = GetDatabaseNamebyLibraryName(SelectedLibraryName, DefaultDataLibrary, SelectedDatabasePath)

        DataPath = SelectedDatabasePath

        ' An unknown library name yields an empty path, which File.Exists reports as missing, so
        ' this return also covers names not found in myLibrary.
        If Not File.Exists(DataPath) Then
            MissingLibraryName = SelectedLibraryName
            Return
        End If


        CurrentNode = Nothing
        ParentNode = Nothing

        'Create dictionary for faster lookup

        oDictionary = New Dictionary(Of String, TreeNode)

        'Create collection to preserve the order of rootnodes when display nodes

        rootNodes = New Collection

        'Create oleDatabase object and query DB to populate explorer tree

        SelectedOleDatabase = New LibrariesData(DataPath, String.Empty)
        ' Only the returned table is used after this point; the data object is disposed straight
        ' away.
        MydataTable = SelectedOleDatabase.GetMenuData
        SelectedOleDatabase.Dispose()
        SelectedOleDatabase = Nothing

        'Get root nodes and add them to oTreeView + dictionary 

        sSelectQuery = "ParentID=0"
        Try
            If Not MydataTable Is Nothing Then
                ' Select returns an empty array when no row matches, and its GetUpperBound(0) is
                ' -1, so the loop is skipped.
                MyRows = MydataTable.Select(sSelectQuery)
                If MyRows.GetUpperBound(0) >= 0 Then

                    For Idx As Integer = 0 To MyRows.GetUpperBound(0)
                        sRootNodeID = CStr(MyRows(Idx).Item("NodeID"))

                        CurrentNode = New TreeNode(CStr(MyRows(Idx).Item("NodeName")))
                        CurrentNode.Tag = sRootNodeID
                        CurrentNode.NodeFont = oTreeView.Font

                        ' Roots enter the dictionary before any child is read, so a child of a
                        ' root always finds its real parent. A repeated root NodeID makes Add
                        ' throw; the outer Catch then ends the method before any node reaches the
                        ' tree.
                        oDictionary.Add(sRootNodeID, CurrentNode)
                        ' Only the key is kept here; the Collection is 1-based, which is why the
                        ' final loop runs from 1 to Count.
                        rootNodes.Add(sRootNodeID)

                    Next

                End If

                'Get subNodes
                sSelectQuery = "ParentID > 0"
                MyRows = MydataTable.Select(sSelectQuery)

                If MyRows.GetUpperBound(0) >= 0 Then
                    ' An exception inside this loop ends it silently; the roots are still added
                    ' below with whatever children were linked so far.
                    Try
                        For Idx As Integer = 0 To MyRows.GetUpperBound(0)
                            NodeID = CStr(MyRows(Idx).Item("NodeID"))

                            'Check if node already exist and isn't a teemp node previously created
                            If oDictionary.ContainsKey(NodeID) Then
                                ' A hit here is normally a placeholder created when one of this
                                ' node's children came first. It already holds those children, so
                                ' it is reused rather than replaced.
                                CurrentNode = oDictionary.Item(NodeID)
                            Else
                                CurrentNode = Nothing
                            End If


                            If CurrentNode Is Nothing Then
                                'Node isn't in dictionary yet, it's maybe a parentnode listed as the next sister record
                                CurrentNode = New TreeNode(CStr(MyRows(Idx).Item("NodeName")))
                                CurrentNode.Tag = NodeID
                                CurrentNode.NodeFont = oTreeView.Font

                                ' Registering the node now lets later rows that name it as
                                ' ParentID attach to this same object.
                                oDictionary.Add(NodeID, CurrentNode)
                            Else
                                'Node create as tempnode is found, update its node name and tag
                                CurrentNode.Text = CStr(MyRows(Idx).Item("NodeName"))
                                CurrentNode.Tag = NodeID

                            End If

                            ParentID = CStr(MyRows(Idx).Item("ParentID"))
                            'Check if parent node already exist
                            If oDictionary.ContainsKey(ParentID) Then
                                ParentNode = oDictionary.Item(ParentID)
                            Else
                                ParentNode = Nothing
                            End If


                            If ParentNode Is Nothing Then
                                'Create a temporary parent node to add the current node to.
                                'If that parent node appears in the next query cycle,
                                'we just add a few properties to the already created parentnode. 
                                ParentNode = New TreeNode("Temp")
                                ' The Tag already holds the real ID; only the text stays "Temp"
                                ' until this ID's own row arrives. If that row never arrives, the
                                ' placeholder is reachable from no root, so it and its children
                                ' never appear in the tree.
                                ParentNode.Tag = ParentID
                                ParentNode.NodeFont = oTreeView.Font
                                oDictionary.Add(ParentID, ParentNode)

                            End If

                            ' Example: rows (NodeID 7, ParentID 9) then (NodeID 9, ParentID 3).
                            ' Node 7 goes under a placeholder for 9, then the row for 9 renames
                            ' that placeholder and adds it under root 3.
                            ParentNode.Nodes.Add(CurrentNode)

                        Next

                    Catch ex As Exception

                    End Try
                End If

                'Add root nodes to the treeview
                For Idx As Integer = 1 To rootNodes.Count
                    ' Roots are attached last, after all linking, so each whole subtree arrives
                    ' with one Add per root and in the table's root order.
                    CurrentNode = oDictionary.Item(CStr(rootNodes.Item(Idx)))
                    oTreeView.Nodes.Add(CurrentNode)
                Next
            End If

        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Accepts a name only if, after trimming, it is non-empty and every character is an English
    ''' letter, a digit or a space. Example: " Pumps 2 " passes as "PUMPS 2", "Pumps_2" fails on the
    ''' underscore, and "   " fails as blank. LibraryName must not be Nothing, because Trim is
    ''' called on it directly.
    ''' </summary>
    Public Function IsLibraryNameValid(ByVal LibraryName As String) As Boolean
        'All checks are case insensitive
        Dim strChar As String
        Dim AllowedChar As String
        Dim i As Integer

        AllowedChar = "ABCDEFGHIJKLMNOPQRSTUVWXYZ 0123456789"

        strChar = LibraryName.Trim
        strChar = strChar.ToUpper(New System.Globalization.CultureInfo("en-US"))

        'check for blank name
        If strChar = "" Then
            Return False
        End If

        'check for invalid characters

        For i = 0 To strChar.Length - 1
            If AllowedChar.IndexOf(strChar.Chars(i)) < 0 Then
                Return False
            End If
        Next
        'Name is ok

        Return True
    End Function


    ''' <summary>
    ''' Finds the first library whose name matches, ignoring case, and returns its database name,
    ''' passing back the data library and database path through the ByRef arguments. With no match,
    ''' or when myLibrary is Nothing, all three come back as empty strings rather than Nothing.
    ''' </summary>
    Public Function GetDatabaseNamebyLibraryName(LibraryName As String, ByRef DataLibrary As String, ByRef DatabasePath As String) As String
        Dim i As Integer
        Dim DatabaseName As String
        Dim Library As String
        Dim DefaultLibPath As String

        DatabaseName = String.Empty
        Library = String.Empty
        DefaultLibPath = String.Empty

        If Not myLibrary Is Nothing Then
            For i = 0 To myLibrary.GetCount - 1
                If UCase(LibraryName) = UCase(myLibrary.GetLibraryName(i)) Then
                    DatabaseName = myLibrary.GetDatabaseName(i)
                    Library = myLibrary.GetLibrary(i)
                    DefaultLibPath = myLibrary.GetDatabasePath(i)
                    Exit For
                End If
            Next
        End If

        DataLibrary = Library
        DatabasePath = DefaultLibPath
        Return DatabaseName

    End Function


    ''' <summary>
    ''' Uses the same first-match scan that ignores case and returns an empty string when no name
    ''' matches. Unlike GetDatabaseNamebyLibraryName it reads myLibrary without a check, so
    ''' myLibrary must already be assigned; the same holds for the three lookups below.
    ''' </summary>
    Public Function GetDataBasePathByLibraryName(strLibraryName As String) As String
        For Idx As Integer = 0 To myLibrary.GetCount - 1
            If UCase(strLibraryName) = UCase(myLibrary.GetLibraryName(Idx)) Then
                Return myLibrary.GetDatabasePath(Idx)
            End If
        Next

        Return String.Empty
    End Function

    Public Function GetSymbolLibraryPathByLibraryName(strLibraryName As String) As String
        For Idx As Integer = 0 To myLibrary.GetCount - 1
            If UCase(strLibraryName) = UCase(myLibrary.GetLibraryName(Idx)) Then
                Return myLibrary.GetSymbolLibraryPath(Idx)
            End If
        Next

        Return String.Empty
    End Function

    Public Function GetDataLibraryByLibraryName(strLibraryName As String) As String
        For Idx As Integer = 0 To myLibrary.GetCount - 1
            If UCase(strLibraryName) = UCase(myLibrary.GetLibraryName(Idx)) Then
                Return myLibrary.GetLibrary(Idx)
            End If
        Next

        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns Nothing, not an empty string, when no name matches, so callers must test for
    ''' Nothing.
    ''' </summary>
    Public Function GetLibraryIDByLibraryName(strLibraryName As String) As String
        For Idx As Integer = 0 To myLibrary.GetCount - 1
            If UCase(strLibraryName) = UCase(myLibrary.GetLibraryName(Idx)) Then
                Return myLibrary(Idx)
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Builds an OLE DB connection string for the given file path; the provider part never changes,
    ''' only the Data Source.
    ''' </summary>
    Public Function GetAccessConnectionStringOleDb(LibraryPath As String) As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & LibraryPath & ";"
    End Function

    ''' <summary>
    ''' Finds one edge of the non-white area: type 1 is top, 2 left, 3 bottom and 4 right. Top and
    ''' left return the index one before the first non-white row or column, or 0 when that line is
    ''' already at the edge, which keeps one white line of margin. Bottom and right return the index
    ''' just past the last non-white line, so they act as exclusive ends. An all-white bitmap, or
    ''' any other type value, returns 0.
    ''' </summary>
    Public Function GetNonWhitePixel(objBmp As Bitmap, iPixelType As Integer) As Integer
        Dim objcolor As Color
        Dim iX As Integer
        Dim iY As Integer

        Select Case iPixelType
            Case 1
                For iY = 0 To objBmp.Height - 1
                    For iX = 0 To objBmp.Width - 1
                        objcolor = objBmp.GetPixel(iX, iY)
                        ' Hex does not pad, so each channel gives at most two digits, and the
                        ' six-character match occurs only when R, G and B are all 255. Alpha is
                        ' ignored, so a fully transparent black pixel counts as content.
                        If Hex(objcolor.R) & Hex(objcolor.G) & Hex(objcolor.B) <> "FFFFFF" Then
                            If iY = 0 Then
                                Return iY
                            Else
                                Return iY - 1
                            End If
                        End If
                    Next
                Next
            Case 2
                For iX = 0 To objBmp.Width - 1
                    For iY = 0 To objBmp.Height - 1
                        objcolor = objBmp.GetPixel(iX, iY)
                        If Hex(objcolor.R) & Hex(objcolor.G) & Hex(objcolor.B) <> "FFFFFF" Then
                            If iX = 0 Then
                                Return iX
                            Else
                                Return iX - 1
                            End If
                        End If
                    Next
                Next
            Case 3
                For iY = objBmp.Height - 1 To 0 Step -1
                    For iX = 0 To objBmp.Width - 1

                        objcolor = objBmp.GetPixel(iX, iY)

                        If Hex(objcolor.R) & Hex(objcolor.G) & Hex(objcolor.B) <> "FFFFFF" Then
                            ' Example: on a 32-pixel-high image whose content ends on row 20, the
                            ' upward scan meets row 20 first and returns 21; content on row 31
                            ' returns 32, the height.
                            If iY = objBmp.Height - 1 Then
                                Return objBmp.Height
                            Else
                                Return iY + 1
                            End If
                        End If
                    Next
                Next
            Case 4
                For iX = objBmp.Width - 1 To 0 Step -1
                    For iY = 0 To objBmp.Height - 1

                        objcolor = objBmp.GetPixel(iX, iY)
                        If Hex(objcolor.R) & Hex(objcolor.G) & Hex(objcolor.B) <> "FFFFFF" Then
                            If iX = objBmp.Width - 1 Then
                                Return objBmp.Width
                            Else
                                Return iX + 1
                            End If
                        End If
                    Next
                Next
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Runs the same four scans as GetNonWhitePixel but returns the exact index of the first
    ''' non-white line found, with no margin and no exclusive end. Bottom and right therefore give
    ''' the last content index itself.
    ''' </summary>
    Public Function GetNonWhitePixelold(objBmp As Bitmap, iPixelType As Integer) As Integer
        Dim objcolor As Color
        Dim iX As Integer
        Dim iY As Integer

        Select Case iPixelType
            Case 1
                For iY = 0 To objBmp.Height - 1
                    For iX = 0 To objBmp.Width - 1
                        objcolor = objBmp.GetPixel(iX, iY)
                        If Hex(objcolor.R) & Hex(objcolor.G) & Hex(objcolor.B) <> "FFFFFF" Then
                            Return iY
                        End If
                    Next
                Next
            Case 2
                For iX = 0 To objBmp.Width - 1
                    For iY = 0 To objBmp.Height - 1
                        objcolor = objBmp.GetPixel(iX, iY)
                        If Hex(objcolor.R) & Hex(objcolor.G) & Hex(objcolor.B) <> "FFFFFF" Then
                            Return iX
                        End If
                    Next
                Next
            Case 3
                For iY = objBmp.Height - 1 To 0 Step -1
                    For iX = 0 To objBmp.Width - 1
                        objcolor = objBmp.GetPixel(iX, iY)
                        If Hex(objcolor.R) & Hex(objcolor.G) & Hex(objcolor.B) <> "FFFFFF" Then
                            Return iY
                        End If
                    Next
                Next
            Case 4
                For iX = objBmp.Width - 1 To 0 Step -1
                    For iY = 0 To objBmp.Height - 1
                        objcolor = objBmp.GetPixel(iX, iY)
                        If Hex(objcolor.R) & Hex(objcolor.G) & Hex(objcolor.B) <> "FFFFFF" Then
                            Return iX
                        End If
                    Next
                Next
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Char.IsLetterOrDigit and Char.IsWhiteSpace accept any Unicode letter, digit or whitespace,
    ''' not just ASCII, so an accented letter passes. Among the listed extras, ControlChars.Back is
    ''' the backspace character. A slash, colon or asterisk returns False.
    ''' </summary>
    Public Function IsValidCharaterForFolderName(kChar As Char) As Boolean
        'Confirm that a given Char is valid to use in a Windows Folder name
        'Note that kChar should be a Char of length 1, not an empty string or more than 1 Char string 
        'Please change as necessary to meet your custom requirements

        Return _
           ((Char.IsLetterOrDigit(kChar)) Or _
            (Char.IsWhiteSpace(kChar))) OrElse _
           (("-"c = kChar) Or _
            ("."c = kChar) Or _
            ("_"c = kChar) Or _
            (ControlChars.Back = kChar) Or _
            ("&"c = kChar) Or _
            ("("c = kChar) Or _
            (")"c = kChar) Or _
            ("["c = kChar) Or _
            ("]"c = kChar) Or _
            ("{"c = kChar) Or _
            ("}"c = kChar))

    End Function

    ''' <summary>
    ''' Fills the ListView in two passes over the same list. The first pass crops every GIF that
    ''' exists to find the largest size (at least 32 and at most 256 per side) and records each real
    ''' size in the list. The second pass draws each symbol onto a canvas of that size and adds it
    ''' to the ImageList.
    ''' </summary>
    Public Sub PopulateLVWithModelCode(oCSymbolList As CSymbolList,
                                       ListViewExplorer As System.Windows.Forms.ListView,
                                       LibraryName As String,
                                       Optional StorDrawingNameInTag As Boolean = False)

        ' An empty list returns before the ListView is cleared, so its previous items stay shown.
        If oCSymbolList.Count = 0 Then Exit Sub
        Dim objFileStream As System.IO.FileStream
        Dim objImage As Bitmap
        Dim idx As Integer
        Dim imgList As New System.Windows.Forms.ImageList
        Dim iImageWidth As Integer
        Dim iImageHeight As Integer
        Dim iListWidth As Integer = 32
        Dim iListHeight As Integer = 32
        Dim strImagePath As String
        Dim strDrawingName As String
        Dim strDrawingPath As String
        Dim strSymbolPath As String
        Dim DatabasePath As String
        Dim ScalingFactor As Double
        Dim objimageout2 As Bitmap
        Dim gr2 As Graphics
        Dim MissingSymbol As Image
        Dim oLVItem As ListViewItem

        iImageWidth = 0
        iImageHeight = 0

        strSymbolPath = GetSymbolLibraryPathByLibraryName(LibraryName)
        DatabasePath = GetDataLibraryByLibraryName(LibraryName)

        imgList.ColorDepth = ColorDepth.Depth32Bit

        'Clear the ListView items
        ListViewExplorer.Items.Clear()

        'Determine iListWidth and iListHeight values
        For idx = 0 To oCSymbolList.Count - 1
            strDrawingName = oCSymbolList.DrawingName(idx)
            strDrawingPath = oCSymbolList.DrawingPath(idx)
            ' Example: with symbol folder S, DrawingPath "Valves" and name "V1", the file read is
            ' S\Valves\Valvesgif\V1.gif; the second pass builds the same path.
            strImagePath = strSymbolPath & "\" & strDrawingPath & "\" & strDrawingPath & "gif\" & strDrawingName & ".gif"

            If File.Exists(strImagePath) Then
                objFileStream = New System.IO.FileStream(strImagePath, IO.FileMode.Open, IO.FileAccess.Read)

                ' Size is measured after cropping, so the recorded width and height are those of
                ' the content, not of the saved canvas.
                objImage = RemoveWhiteSpaceFromImage(Image.FromStream(objFileStream))
                objFileStream.Close()
                objFileStream.Dispose()

                iImageWidth = objImage.Width
                iImageHeight = objImage.Height

                'Store image real size
                oCSymbolList.ImageWidth(idx) = objImage.Width
                oCSymbolList.ImageHeight(idx) = objImage.Height
                objImage.Dispose()

                ' An ImageList side can't exceed 256, so the cap keeps the later ImageSize
                ' assignment valid even for large symbols.
                If iImageWidth > 256 Then iImageWidth = 256
                If iImageHeight > 256 Then iImageHeight = 256
                If iImageWidth > iListWidth Then iListWidth = iImageWidth
                If iImageHeight > iListHeight Then iListHeight = iImageHeight
            Else
                'Store "0" so that in explorer, when x2 conversion take place
                'we ask to use existing symbol or not 

                oCSymbolList.ImageWidth(idx) = 0
                oCSymbolList.ImageHeight(idx) = 0
            End If


        Next idx

        ' All ImageList images share this size, so smaller thumbnails are padded rather than
        ' stretched.
        imgList.ImageSize = New Size(iListWidth, iListHeight)

        'Populate ImageList and ListView
        For idx = 0 To oCSymbolList.Count - 1
            strDrawingName = oCSymbolList.DrawingName(idx)
            strDrawingPath = oCSymbolList.DrawingPath(idx)
            strImagePath = strSymbolPath & "\" & strDrawingPath & "\" & strDrawingPath & "gif\" & strDrawingName & ".gif"

            If File.Exists(strImagePath) Then
                objFileStream = New System.IO.FileStream(strImagePath, IO.FileMode.Open, IO.FileAccess.Read)
                ' The file is read and cropped again rather than reused from the first pass, so
                ' the two passes agree only if the file is unchanged in between.
                objImage = RemoveWhiteSpaceFromImage(Image.FromStream(objFileStream))
                objFileStream.Close()
                objFileStream.Dispose()

                objimageout2 = New Bitmap(iListWidth, iListHeight)
                gr2 = Graphics.FromImage(objimageout2)

                ' A thumbnail that fits is drawn unscaled at the top-left, leaving the rest of the
                ' new transparent canvas empty.
                If objImage.Width <= iListWidth And objImage.Height <= iListHeight Then
                    gr2.DrawImage(objImage, 0, 0)
                Else
                    ' The smaller of the two ratios is kept so that both sides fit. Example: a
                    ' 256x256 canvas and a 512x300 image give 0.5 against about 0.85, so 0.5 is
                    ' used and the image is drawn 255x149 pixels.
                    ScalingFactor = iListWidth / objImage.Width
                    If ScalingFactor > (iListHeight / objImage.Height) Then
                        ScalingFactor = (iListHeight / objImage.Height)
                    End If
                    gr2.DrawImage(objImage, 0, 0, CInt(objImage.Width * ScalingFactor) - 1, CInt(objImage.Height * ScalingFactor) - 1)
                End If

                imgList.Images.Add(objimageout2)

                objImage.Dispose()
                gr2.Dispose()

                ' The second argument is the image index. It equals idx because every iteration of
                ' this loop adds exactly one image, real or placeholder. The text stays empty, so
                ' only the picture is shown.
                oLVItem = New ListViewItem("", idx)
                If Not StorDrawingNameInTag Then
                    'Store the symbol image path into Tag
                    oLVItem.Tag = strImagePath
                Else
                    oLVItem.Tag = strDrawingName
                End If

                oLVItem.Text = String.Empty
                'Insert in the ListView
                ListViewExplorer.Items.Add(oLVItem)
                oLVItem = Nothing

            Else
                ' A missing GIF still gets a slot and an item showing the placeholder image at the
                ' canvas origin, so the indices stay aligned. Its Tag follows StorDrawingNameInTag
                ' as for a found image.
                MissingSymbol = My.Resources.MissingSymbol

                objimageout2 = New Bitmap(iListWidth, iListHeight)
                gr2 = Graphics.FromImage(objimageout2)

                gr2.DrawImage(MissingSymbol, New Point(0, 0))
                gr2.Dispose()

                imgList.Images.Add(objimageout2)

                oLVItem = New ListViewItem("", idx)
                'Store the symbol image path (or its drawing name) into Tag
                oLVItem.Tag = If(StorDrawingNameInTag, strDrawingName, strImagePath)
                oLVItem.Text = String.Empty
                'Insert in the ListView
                ListViewExplorer.Items.Add(oLVItem)

            End If

        Next idx

        ' Assigned only after all images are added, and only as the large-icon list, so the
        ' thumbnails appear in views that use large icons.
        ListViewExplorer.LargeImageList = imgList

    End Sub

    'This function reduce canvas image of symbol that is much less 
    'than the 32x32 standard to load, to have an exact bounding box 
    'for those symbols

    Private Function RemoveWhiteSpaceFromImage(myImage As Image) As Bitmap
        Dim myBitmap, myBitmapout As Bitmap
        Dim iTopSpace As Integer
        Dim iLeftSpace As Integer
        Dim iBottomSpace As Integer
        Dim iRightSpace As Integer

        ' Works on a Bitmap copy so GetPixel and Clone can be used whatever the source image type;
        ' the four edges come from GetNonWhitePixel.
        myBitmap = New Bitmap(myImage)
        myImage.Dispose()

        iBottomSpace = GetNonWhitePixel(myBitmap, 3)
        iLeftSpace = GetNonWhitePixel(myBitmap, 2)
        iTopSpace = GetNonWhitePixel(myBitmap, 1)
        iRightSpace = GetNonWhitePixel(myBitmap, 4)

        Try
            ' Example: a 32x32 canvas with content in rows 5 to 20 and columns 8 to 24 gives top
            ' 4, left 7, bottom 21 and right 25, so the crop is 18x17 starting at (7, 4). An
            ' all-white image gives 0 on every side and so a zero-sized rectangle; whenever Clone
            ' throws, the uncropped copy is returned instead.
            Dim rect As New Rectangle(iLeftSpace, iTopSpace,
                                         iRightSpace - iLeftSpace,
                                      iBottomSpace - iTopSpace)
            myBitmapout = myBitmap.Clone(rect, myBitmap.PixelFormat)
            myBitmap.Dispose()

        Catch ex As Exception
            myBitmapout = myBitmap
            'If cropping image generate an error, 
            '   replace it by the original image
        End Try

        Return myBitmapout
    End Function
End Module
