Option Explicit On

Imports System.IO
Imports System.Drawing
Imports System.ServiceModel
Imports System.Drawing.Image
Imports System.ComponentModel
Imports System.ComponentModel.TypeDescriptor
Imports HydrawLibraryManager_Utility
Imports HydrawLibraryManager_Utility.CustomProperty
Imports Hydraw_UpdateLibrary.PublicModule

Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

#Region "Variable Declarations"

#End Region


    ''' <summary>
    ''' Builds the schema that FillTmpTableTreeVw imports rows into. ImportRow matches columns by
    ''' name, so these names must match tempMenuDataTable; columns the source has but this schema
    ''' lacks are dropped.
    ''' </summary>
    Private Sub DesigntmpTableTreeVw()
        ' The column variables only receive the new column through ByRef; nothing reads them
        ' afterwards.
        Dim NodeIdColmData As DataColumn = Nothing
        Dim NodeNameColm As DataColumn
        Dim ParentIDColm As DataColumn
        Dim IsStackableColm As DataColumn
        Dim SortOrderColm As DataColumn
        Dim FolderIDColm As DataColumn
        Dim ColmType As String
        Dim ColmName As String

        'This table is used for treeview population
        tmpTableForTreeVw = New DataTable("tmpTableForTreeVw")

        'Creating node id column
        ColmName = "NodeID"
        ColmType = "System.Int32"
        CreateColumnsInDataTable(NodeIdColmData, ColmName, ColmType, tmpTableForTreeVw)

        'Creating node name column
        NodeNameColm = Nothing
        ColmName = "NodeName"
        ColmType = "System.String"
        CreateColumnsInDataTable(NodeNameColm, ColmName, ColmType, tmpTableForTreeVw)

        'Creating parent id column
        ParentIDColm = Nothing
        ColmName = "ParentID"
        ColmType = "System.Int32"
        CreateColumnsInDataTable(ParentIDColm, ColmName, ColmType, tmpTableForTreeVw)

        'Creating IsStackable column
        IsStackableColm = Nothing
        ColmName = "IsStackable"
        ColmType = "System.String"
        CreateColumnsInDataTable(IsStackableColm, ColmName, ColmType, tmpTableForTreeVw)

        'Creating sortorder column
        SortOrderColm = Nothing
        ColmName = "SortOrder"
        ColmType = "System.Int32"
        CreateColumnsInDataTable(SortOrderColm, ColmName, ColmType, tmpTableForTreeVw)

        'Creating folder id column
        FolderIDColm = Nothing
        ColmName = "FolderID"
        ColmType = "System.Guid"
        CreateColumnsInDataTable(FolderIDColm, ColmName, ColmType, tmpTableForTreeVw)
    End Sub

    ''' <summary>
    ''' Type.GetType is given the type as a string, so ColmType must be a fully qualified name it
    ''' can resolve, such as the System.Int32, System.String and System.Guid names used above.
    ''' </summary>
    Private Sub CreateColumnsInDataTable(ByRef Column As DataColumn, ByRef ColmName As String, ByRef ColmType As String, ByRef Table As DataTable)
        'create a column
        Column = New DataColumn(ColmName)
        Column.DataType = System.Type.GetType(ColmType)
        Table.Columns.Add(Column)
    End Sub

    ''' <summary>
    ''' IsNewFlag picks the tree: True gathers new symbols for the Add tab, False gathers changed
    ''' ones for the Replace tab. Symbols already marked IsUpdated are left out. The returned table
    ''' is the shared field itself, so the next call clears rows a caller still holds.
    ''' </summary>
    Public Function FetchTableToPopulateTreeView(ByVal libraryName As String, ByVal ImageDataColl As BindingList(Of HyDrawDataService.ImageData), ByVal IsNewFlag As Boolean) As DataTable
        'this function will check wheather symbols is modified/added and create a tmp table from that
        'clear the tmp table
        tmpTableForTreeVw.Clear()
        ' Every qualifying symbol adds its node and all of that node's ancestors. For example, two
        ' symbols in node 7, whose parent is 3, whose parent is 0, add rows 7 and 3 once each.
        For itr As Integer = 0 To ImageDataColl.Count - 1
            Dim ImgData As HyDrawDataService.ImageData = ImageDataColl.Item(itr)
            If ImgData.IsNewSymbols = IsNewFlag And ImgData.IsUpdated = False Then
                'call the function to fill the tmptable
                FillTmpTableTreeVw(ImgData.NodeID)
            End If
        Next
        'return the table
        Return tmpTableForTreeVw
    End Function

    ''' <summary>
    ''' Walks from a symbol's node up to the root, importing each node's row so the tree always has
    ''' a complete path. The existence check stops the climb as soon as an ancestor is already
    ''' present, so shared ancestors are imported once. A node ID missing from tempMenuDataTable
    ''' leaves RowSelected empty, and GetValue(0) throws into the empty Catch, so that node and its
    ''' ancestors are skipped.
    ''' </summary>
    Private Sub FillTmpTableTreeVw(ByVal nodeID As Integer)
        Dim RowSelected As DataRow()
        RowSelected = tempMenuDataTable.Select("NodeID=" & nodeID)
        If tmpTableForTreeVw.Select("NodeId=" & nodeID).Length = 0 Then
            Try
                'Select the nodeid from the tempMenuDataTable and add it to tmpTableForTreeVw
                tmpTableForTreeVw.ImportRow(CType(RowSelected.GetValue(0), DataRow))
                Dim ParentId As Integer
                ' A DBNull ParentID fails this conversion after the row was already imported, so
                ' the node stays in the table but the climb stops there.
                ParentId = CType(RowSelected.GetValue(0), DataRow).Item("ParentID")
                ' ParentID 0 marks a root, which ends the recursion.
                If ParentId <> 0 Then
                    Call FillTmpTableTreeVw(ParentId)
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub


    ''' <summary>
    ''' Starts from the node selected in TVModify. With no selection the call throws and the
    ''' exception is swallowed, so ChkExclude keeps its current state.
    ''' </summary>
    Public Sub CheckForUserModifiedSymbol()
        Try
            CheckUserModifiedSymbolForEveryNode(CInt(TVModify.SelectedNode.Tag))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Enables ChkExclude when any symbol under ParentId has IsUserModify set. Each drawing row is
    ''' matched by DrawingName against ImageDataCollection. A modified match enables the box and
    ''' exits at once; an unmodified match disables it and moves on to the next row. A row with no
    ''' match leaves the state as it was. Exit Sub leaves only the current level, so a recursive
    ''' caller re-reads ChkExclude.Enabled to stop too.
    ''' </summary>
    Public Sub CheckUserModifiedSymbolForEveryNode(ByVal ParentId As Integer)
        Dim tblNode As DataTable
        Dim tblMenuData As DataTable
        'TO get user modified symbols
        tblNode = oLibraryData.GetNodeIdFromParentIdTableMenuDataLocal(ParentId)
        ' No child rows in the local menu data means ParentId holds drawings directly, so its own
        ' drawings are checked.
        If tblNode.Rows.Count = 0 Then
            tblMenuData = oLibraryData.GetNodeDataTable(ParentId)
            For i As Integer = 0 To tblMenuData.Rows.Count - 1
                For j As Integer = 0 To ImageDataCollection.Count - 1
                    ' Only the first ImageData whose name matches decides for this row, because
                    ' both outcomes leave the inner loop.
                    If Not tblMenuData.Rows(i).Item("DrawingName") = ImageDataCollection.Item(j).DrawingName Then Continue For
                    If ImageDataCollection.Item(j).IsUserModify = True Then
                        ChkExclude.Enabled = True
                        Exit Sub
                    Else
                        ChkExclude.Enabled = False
                        Exit For
                    End If
                Next
            Next
        Else
            For i As Integer = 0 To tblNode.Rows.Count - 1
                ' A child row whose NodeId is 0 sends the check back to the drawings of ParentId
                ' itself.
                If tblNode.Rows(i).Item("NodeId") = 0 Then
                    tblMenuData = oLibraryData.GetNodeDataTable(ParentId)
                    Try
                        If tblMenuData.Rows.Count = 0 Then
                            ChkExclude.Enabled = False
                            ' No drawings here, so the search recurses with this child's NodeId
                            ' value.
                            Call CheckUserModifiedSymbolForEveryNode(CInt(tblNode.Rows(i).Item("NodeId")))
                            If ChkExclude.Enabled = True Then Exit Sub
                        Else
                            For k As Integer = 0 To tblMenuData.Rows.Count - 1
                                For j As Integer = 0 To ImageDataCollection.Count - 1
                                    If Not tblMenuData.Rows(k).Item("DrawingName") = ImageDataCollection.Item(j).DrawingName Then Continue For
                                    If ImageDataCollection.Item(j).IsUserModify = True Then
                                        ChkExclude.Enabled = True
                                        Exit Sub
                                    Else
                                        ChkExclude.Enabled = False
                                        Exit For
                                    End If
                                Next
                            Next
                        End If

                    Catch ex As Exception
                        Exit Sub
                    End Try
                Else
                    ' For an ordinary child, its own drawings are read; a child without drawings
                    ' is treated as a folder and searched recursively.
                    tblMenuData = oLibraryData.GetNodeDataTable(CInt(tblNode.Rows(i).Item("NodeId")))
                    If tblMenuData.Rows.Count = 0 Then
                        ChkExclude.Enabled = False
                        Call CheckUserModifiedSymbolForEveryNode(CInt(tblNode.Rows(i).Item("NodeId")))
                        ' Passes an enabled result from the deeper level up by stopping this level
                        ' as well.
                        If ChkExclude.Enabled = True Then Exit Sub
                    Else
                        Try
                            For k As Integer = 0 To tblMenuData.Rows.Count - 1
                                For j As Integer = 0 To ImageDataCollection.Count - 1
                                    If Not tblMenuData.Rows(k).Item("DrawingName") = ImageDataCollection.Item(j).DrawingName Then Continue For
                                    If ImageDataCollection.Item(j).IsUserModify = True Then
                                        ChkExclude.Enabled = True
                                        Exit Sub
                                    Else
                                        ChkExclude.Enabled = False
                                        Exit For
                                    End If
                                Next
                            Next
                        Catch ex As Exception
                            Exit Sub
                        End Try
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Resets the shared toolbar for whichever tab is now showing. Index 1 is the Replace tab; any
    ''' other index is the Add tab, which overwrites the Replace texts set just above. The thumbnail
    ''' list is cleared because its contents belong to the other tree.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        ChkExclude.Visible = True
        ChkExclude.Enabled = False
        CompareButton.Enabled = False
        'clear the image list
        LstViewImages.Clear()
        UpdateSymbolsToolStripMenuItem.Text = resManager.GetString("ReplaceSymbol")
        BtnUpSelectedSymbols.Text = resManager.GetString("ReplaceSelectedSymbols")
        BtnWholeLib.Text = resManager.GetString("ReplaceAllSymbols")
        If Me.TabControl1.SelectedIndex = 1 Then
            ' ModifiedSymbolDT having no rows shows the "no modified symbols" panel in place of
            ' the tree.
            If ModifiedSymbolDT.Rows.Count > 0 Then
                LblNoModifySymbols.Visible = False
                PanelNoModifySymbol.Visible = False
            Else
                ChkExclude.Enabled = False
                LblNoModifySymbols.Visible = True
                PanelNoModifySymbol.Visible = True
            End If
            BtnUpSelectedSymbols.ToolTipText = resManager.GetString("ReplaceAllSelectedSymbols")
            If TVModify.Nodes.Count = 0 Then
                ' The status text is cleared only while the worker is idle, so its progress text
                ' is not wiped.
                If Not backgrndWorker.IsBusy Then statuslbl.Text = String.Empty
            Else
                ' Clearing the selection makes the user click a node again, and that click refills
                ' the thumbnails for this tab.
                TVModify.SelectedNode = Nothing
                BtnWholeLib.Enabled = True
            End If
        Else
            BtnUpSelectedSymbols.ToolTipText = resManager.GetString("AddAllSelectedSymbols")
            ChkExclude.Visible = False
            CompareButton.Enabled = False
            UpdateSymbolsToolStripMenuItem.Text = resManager.GetString("AddSymbol")
            BtnUpSelectedSymbols.Text = resManager.GetString("AddSelectedSymbols")
            BtnWholeLib.Text = resManager.GetString("AddAllSymbols")
            If TVAdd.Nodes.Count = 0 Then
                PanelNoNewSymbol.Visible = True
                LblNoNewSymbols.Visible = True
                BtnWholeLib.Enabled = False
                If Not backgrndWorker.IsBusy Then statuslbl.Text = String.Empty
                BtnUpSelectedSymbols.Enabled = False
            Else
                PanelNoNewSymbol.Visible = False
                BtnWholeLib.Enabled = True
                CompareButton.Enabled = False
                TVAdd.SelectedNode = Nothing

            End If
        End If
        ' ChkExclude always ends disabled here; only CheckForUserModifiedSymbol can enable it
        ' again.
        ChkExclude.Enabled = False
    End Sub


    'This function checks the [tmpTableForTreeVw] for current node( for which data has to be modified),
    'and populate the tree view according to the data table.
    Private Sub PopulateTreeView(ByVal TreeView1 As System.Windows.Forms.TreeView, ByVal localtmpTableForTreeVw As DataTable)
        ' Works like the public overload but reads the table passed in rather than the field. Rows
        ' are first loaded into the node list, roots are then added, and PopulateChildNode hangs
        ' each root's descendants under it.
        oCNodeData = New CNodeData
        Dim currNodeId As String = ""
        Dim currNodeParent As String = String.Empty

        If Not localtmpTableForTreeVw Is Nothing Then
            For i As Integer = 0 To localtmpTableForTreeVw.Rows.Count - 1
                currNodeId = CStr(localtmpTableForTreeVw.Rows(i)("NodeID"))
                Try
                    ' A DBNull ParentID makes CStr throw, so that node is added with an empty
                    ' parent string.
                    currNodeParent = CStr(localtmpTableForTreeVw.Rows(i)("ParentID"))
                Catch ex As Exception
                    currNodeParent = String.Empty
                End Try
                oCNodeData.AddNode(currNodeId, currNodeParent, CStr(localtmpTableForTreeVw.Rows(i)("NodeName")), CStr(localtmpTableForTreeVw.Rows(i)("NodeID")))
            Next
        End If

        TreeView1.Nodes.Clear()

        Dim oTreeNode As System.Windows.Forms.TreeNode
        'Add the root nodes
        Try
            With oCNodeData
                ' The node list is indexed from 1 to getCount, as this loop uses it. CShort caps
                ' the index at 32767; a larger count throws OverflowException, which the empty
                ' Catch swallows, leaving the tree partly built.
                For i As Integer = 1 To .getCount
                    ' Nodes whose parent is 0 become roots. Each Tag holds the node ID as a
                    ' string, which PopulateImages and CheckForUserModifiedSymbol read back later.
                    If (.getNodeParentID(CShort(i)) = 0) Then
                        oTreeNode = New TreeNode(.getNodeName(CShort(i)))
                        oTreeNode.Tag = .getNodeID(CShort(i)).ToString
                        ' The whole subtree is attached before the root is added to the view.
                        PopulateChildNode(oTreeNode, .getNodeID(CShort(i)).ToString)
                        TreeView1.Nodes.Add(oTreeNode)
                    End If
                Next
            End With
        Catch ex As Exception
        Finally
            ' Any failure above is swallowed, so the view may show only the roots added before the
            ' error.
            oTreeNode = Nothing
            oCNodeData = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reads the field, so call it after FetchTableToPopulateTreeView. For example,
    ''' FetchTableToPopulateTreeView(name, symbols, True) followed by PopulateTreeView(TVAdd) builds
    ''' the Add tree.
    ''' </summary>
    Public Sub PopulateTreeView(ByVal TreeView1 As System.Windows.Forms.TreeView)

        oCNodeData = New CNodeData
        Dim currNodeId As String = ""
        Dim currNodeParent As String = String.Empty

        If Not tmpTableForTreeVw Is Nothing Then
            For i As Integer = 0 To tmpTableForTreeVw.Rows.Count - 1
                currNodeId = CStr(tmpTableForTreeVw.Rows(i)("NodeID"))
                Try
                    currNodeParent = CStr(tmpTableForTreeVw.Rows(i)("ParentID"))
                Catch ex As Exception
                    currNodeParent = String.Empty
                End Try
                oCNodeData.AddNode(currNodeId, currNodeParent, CStr(tmpTableForTreeVw.Rows(i)("NodeName")), CStr(tmpTableForTreeVw.Rows(i)("NodeID")))
            Next
        End If

        TreeView1.Nodes.Clear()

        Dim oTreeNode As System.Windows.Forms.TreeNode
        'Add the root nodes
        Try
            With oCNodeData
                For i As Integer = 1 To .getCount
                    If (.getNodeParentID(CShort(i)) = 0) Then
                        oTreeNode = New TreeNode(.getNodeName(CShort(i)))
                        oTreeNode.Tag = .getNodeID(CShort(i)).ToString
                        PopulateChildNode(oTreeNode, .getNodeID(CShort(i)).ToString)
                        TreeView1.Nodes.Add(oTreeNode)
                    End If
                Next
            End With
        Catch ex As Exception
        Finally
            oTreeNode = Nothing
            oCNodeData = Nothing
        End Try
    End Sub

    'This function populates the tree node with child node
    '**Name                             : PopulateChildNode
    '**Inputs                           : ByVal oTreeNode As System.Windows.Forms.TreeNode, ByVal ParentID As String
    '**Outputs                          : None
    '**Pre-conditions                   : None
    '**Data Tables used						: None
    '**Data Tables updated					: None
    '**Processing     						: 1. Add the child node if it not  Exists
    '*********************************************************************
    Private Sub PopulateChildNode(ByRef oTreeNode As System.Windows.Forms.TreeNode, ByVal ParentID As String)
        ' Scans the whole node list at each level to find children of ParentID, so a tree of n
        ' nodes takes about n×n comparisons to build.
        With oCNodeData
            For i As Integer = 1 To .getCount
                If (.getNodeParentID(CShort(i)) = ParentID) Then
                    oTreeNode.Nodes.Add(.getNodeName(CShort(i)))
                    ' LastNode is the node just added, so the ID lands on it before recursing into
                    ' its own children.
                    oTreeNode.LastNode.Tag = .getNodeID(CShort(i)).ToString
                    Dim nd As TreeNode = oTreeNode.LastNode
                    PopulateChildNode(nd, .getNodeID(CShort(i)).ToString)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Shared by both trees. The thumbnails are cleared only when the selection moves to a node
    ''' with a different Tag; sender is typed Object, so SelectedNode is resolved late-bound.
    ''' </summary>
    Private Sub TVModify_BeforeSelect(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles TVModify.BeforeSelect, TVAdd.BeforeSelect

        If Not sender.SelectedNode Is Nothing Then
            If e.Node.Tag <> sender.SelectedNode.Tag Then
                LstViewImages.Items.Clear()
            End If
        End If
    End Sub

    Private Sub TVAdd_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVAdd.NodeMouseClick
        ' The list is emptied on every node click in TVAdd, including a click on the node already
        ' selected.
        LstViewImages.Items.Clear()
        If Not Me.TVAdd.SelectedNode Is Nothing Then
            If e.Node.Tag <> TVAdd.SelectedNode.Tag Then
                LstViewImages.Items.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gathers the Tags of a node and all its descendants, depth first, keyed by the Tag string. A
    ''' repeated Tag would make Collection.Add throw; tree node IDs are unique because
    ''' FillTmpTableTreeVw imports each one once.
    ''' </summary>
    Private Sub GetNodeTags(ByVal node As TreeNode, ByRef nodeTags As Collection)
        nodeTags.Add(node.Tag, CStr(node.Tag))
        If node.Nodes.Count > 0 Then
            For Each nod As TreeNode In node.Nodes
                'now do processing for nod
                Call GetNodeTags(nod, nodeTags)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows thumbnails for every symbol in the clicked node's subtree that is not IsUpdated and
    ''' whose IsNewSymbols matches IsNewFlag. The first pass over ImageDataCollection only measures,
    ''' to find one cell size large enough for every image. The second pass draws each image onto a
    ''' canvas of that size and adds it to both the ImageList and the ListView. Any failure outside
    ''' the inner Try blocks is swallowed, leaving the list partly filled.
    ''' </summary>
    Public Sub PopulateImages(ByVal node As TreeNode, ByVal IsNewFlag As Boolean)
        'Add logic to display all images in collection when we select root itself w src: 986422
        Try


            Dim nodeTags As New Collection
            ' The clicked node is included, so selecting a root shows every symbol below it.
            nodeTags.Add(node.Tag, CStr(node.Tag))
            If node.Nodes.Count > 0 Then
                For Each nod As TreeNode In node.Nodes
                    'now do processing for nod
                    Call GetNodeTags(nod, nodeTags)
                Next
            End If
            'Use an imagelist to store the pictures for everybody 
            statuslbl.Text = resManager.GetString("PopulatingImages")
            ' Lets the status text and cursor repaint before the slow decoding starts.
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            'clear the imagelist
            LstViewImages.Clear()
            CollDrgNames.Clear()
            Dim imgCount As Integer = 0
            LstViewImages.OwnerDraw = False

            Dim imageWidth As Integer = 0
            Dim imageHeight As Integer = 0
            ' Cells are never smaller than 16×16, even when nothing decodes.
            Dim MaxWidth As Integer = 16
            Dim MaxHeight As Integer = 16

            Dim imgListImages As New ImageList
            'Draw the symbols crates thumbnails
            Try
                For itr As Integer = 0 To ImageDataCollection.Count - 1
                    Dim imgData As HyDrawDataService.ImageData = ImageDataCollection.Item(itr)
                    Dim imgDwgName As String = ImageDataCollection.Item(itr).DrawingName
                    AddTagToUserModifiedSymbols(imgData)
                    Dim sameNode As Boolean = False

                    If nodeTags.Contains(CStr(imgData.NodeID)) Then
                        sameNode = True
                    End If
                    If sameNode = True And imgData.IsUpdated = False Then
                        If imgData.IsNewSymbols = IsNewFlag Then
                            Try
                                Dim arrBuffer As Byte() = imgData.Image
                                Dim colorImage As Image = Image.FromStream(New MemoryStream(arrBuffer))
                                ' Cell size adds 10 to the width and 50 to the height, capped at
                                ' 256, the ImageList maximum. For example, a 120×80 image asks for
                                ' 130×130, and a 300×40 image asks for 256×90.
                                imageWidth = colorImage.Width + 10
                                imageHeight = colorImage.Height + 50
                                If imageWidth > 256 Then
                                    imageWidth = 256
                                End If
                                If imageHeight > 256 Then
                                    imageHeight = 256
                                End If
                                If imageWidth > MaxWidth Then
                                    MaxWidth = imageWidth
                                End If
                                If imageHeight > MaxHeight Then
                                    MaxHeight = imageHeight
                                End If
                                colorImage.Dispose()
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                Next
                ' The size is set before any image is added, because ImageList resizes every added
                ' image to ImageSize.
                imgListImages.ImageSize = New Size(MaxWidth, MaxHeight)
                For itr As Integer = 0 To ImageDataCollection.Count - 1
                    Dim imgData As HyDrawDataService.ImageData = ImageDataCollection.Item(itr)
                    AddTagToUserModifiedSymbols(imgData)
                    Dim sameNode As Boolean = False
                    If nodeTags.Contains(CStr(imgData.NodeID)) Then
                        sameNode = True
                    End If
                    If sameNode = True And imgData.IsUpdated = False Then
                        If imgData.IsNewSymbols = IsNewFlag Then
                            Dim lstViewItem As ListViewItem
                            ' User-edited symbols get the edit badge drawn 20 pixels in from the
                            ' right edge of the cell's top row.
                            If imgData.IsUserModify Then
                                Try
                                    Dim arrBuffer As Byte() = imgData.Image
                                    Dim bmp As Image = Image.FromStream(New MemoryStream(arrBuffer))
                                    Dim oImage As Image = My.Resources.edit
                                    Dim canvas As Bitmap = New Bitmap(MaxWidth, MaxHeight)
                                    Dim g As Graphics = Graphics.FromImage(canvas)
                                    ' An image that fits is drawn at full size at the top left;
                                    ' otherwise it is scaled by the smaller of the two ratios. For
                                    ' example, 400×200 in a 256×130 cell gives min(0.64, 0.65) =
                                    ' 0.64 and draws 255×127.
                                    If bmp.Width <= MaxWidth And bmp.Height <= MaxHeight Then
                                        g.DrawImage(bmp, 0, 0)
                                        g.DrawImage(oImage, canvas.Width - 20, 0)
                                    Else
                                        Dim scale As Double = MaxWidth / bmp.Width
                                        If scale > MaxHeight / bmp.Height Then
                                            scale = MaxHeight / bmp.Height
                                        End If
                                        g.DrawImage(bmp, 0, 0, CInt(bmp.Width * scale) - 1, CInt(bmp.Height * scale) - 1)
                                        g.DrawImage(oImage, canvas.Width - 20, 0)
                                    End If
                                    ' The canvas goes into the image list; the rest is released.
                                    g.Dispose()
                                    bmp.Dispose()
                                    oImage.Dispose()

                                    imgListImages.Images.Add(canvas)

                                    ' The image index equals imgCount, which advances only after a
                                    ' canvas was added, so list items and ImageList entries stay
                                    ' aligned. Tag and Name both carry the drawing name, and
                                    ' LstViewImages_ItemChecked needs Name to be non-empty.
                                    lstViewItem = New ListViewItem("", imgCount)
                                    lstViewItem.Tag = imgData.DrawingName
                                    LstViewImages.Items.Add(lstViewItem)
                                    imgCount += 1
                                    lstViewItem.Name = CStr(lstViewItem.Tag)
                                Catch ex As Exception
                                End Try
                            Else
                                Try
                                    Dim arrBuffer As Byte() = imgData.Image
                                    Dim bmp As Image = Image.FromStream(New MemoryStream(arrBuffer))
                                    Dim canvas As Bitmap = New Bitmap(MaxWidth, MaxHeight)
                                    Dim g As Graphics = Graphics.FromImage(canvas)
                                    If bmp.Width <= MaxWidth And bmp.Height <= MaxHeight Then
                                        g.DrawImage(bmp, 0, 0)
                                    Else
                                        Dim scale As Double = MaxWidth / bmp.Width
                                        If scale > MaxHeight / bmp.Height Then
                                            scale = MaxHeight / bmp.Height
                                        End If
                                        g.DrawImage(bmp, 0, 0, CInt(bmp.Width * scale) - 1, CInt(bmp.Height * scale) - 1)
                                    End If
                                    g.Dispose()
                                    bmp.Dispose()

                                    imgListImages.Images.Add(canvas)

                                    lstViewItem = New ListViewItem("", imgCount)
                                    lstViewItem.Tag = imgData.DrawingName
                                    LstViewImages.Items.Add(lstViewItem)
                                    imgCount += 1
                                    lstViewItem.Name = CStr(lstViewItem.Tag)
                                Catch ex As Exception
                                    ' do nothing
                                End Try
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception

                ' On an outer failure the wait cursor is reset here; the normal path resets it
                ' below.
                Cursor = Cursors.Default
            End Try

            ' Select All is offered only when at least one thumbnail was shown.
            If LstViewImages.Items.Count > 0 Then
                butSelectAll.Enabled = True
            Else
                butSelectAll.Enabled = False
            End If


            ' The ImageList is attached only after all canvases were added; the one it replaces is
            ' released.
            Dim oldImages As ImageList = LstViewImages.LargeImageList
            LstViewImages.LargeImageList = imgListImages
            If Not oldImages Is Nothing Then oldImages.Dispose()
            Cursor = Cursors.Default
            statuslbl.Text = String.Empty
            Application.DoEvents()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Crops a bitmap to the box around its non-white pixels by scanning in from each edge. The
    ''' scans give inclusive limits: pixels from x 10 to x 20 give a width of 11. An all-white image
    ''' makes all four scans return 0, so only the top-left pixel is kept.
    ''' </summary>
    Private Function RemoveWhiteSpaceFromImage(ByVal myImage As Image) As Bitmap
        Dim objBmp As New Bitmap(myImage)
        Dim iTop As Int32 = GetNonWhitePixel(objBmp, 1)
        Dim iLeft As Int32 = GetNonWhitePixel(objBmp, 2)
        Dim iBottom As Int32 = GetNonWhitePixel(objBmp, 3)
        Dim iRight As Int32 = GetNonWhitePixel(objBmp, 4)

        Dim cropRect As New Rectangle(iLeft, iTop, iRight - iLeft + 1, iBottom - iTop + 1)

        Return objBmp.Clone(cropRect, objBmp.PixelFormat)
    End Function

    ''' <summary>
    ''' iPixelType 1 to 4 picks top, left, bottom or right. It returns the first row or column,
    ''' scanning inward, that holds a pixel whose RGB is not 255,255,255; alpha is ignored. Each Hex
    ''' value is one or two digits, so the six-character "FFFFFF" matches only pure white. It
    ''' returns 0 when no such pixel exists or the type is not 1 to 4. GetPixel is called per pixel,
    ''' so large images scan slowly.
    ''' </summary>
    Public Function GetNonWhitePixel(ByVal objBmp As Bitmap, ByVal iPixelType As Integer) As Integer
        Dim CurrPixel As Color
        Dim iX As Int32, iY As Int32
        Select Case iPixelType
            Case 1 'Top
                For iY = 0 To objBmp.Height - 1
                    For iX = 0 To objBmp.Width - 1
                        CurrPixel = objBmp.GetPixel(iX, iY)
                        If Hex(CurrPixel.R) & Hex(CurrPixel.G) & Hex(CurrPixel.B) <> "FFFFFF" Then
                            Return iY
                        End If
                    Next iX
                Next iY
            Case 2 'Left
                For iX = 0 To objBmp.Width - 1
                    For iY = 0 To objBmp.Height - 1
                        CurrPixel = objBmp.GetPixel(iX, iY)
                        If Hex(CurrPixel.R) & Hex(CurrPixel.G) & Hex(CurrPixel.B) <> "FFFFFF" Then
                            Return iX
                        End If
                    Next iY
                Next iX
            Case 3 'Bottom
                For iY = objBmp.Height - 1 To 0 Step -1
                    For iX = 0 To objBmp.Width - 1
                        CurrPixel = objBmp.GetPixel(iX, iY)
                        If Hex(CurrPixel.R) & Hex(CurrPixel.G) & Hex(CurrPixel.B) <> "FFFFFF" Then
                            Return iY
                        End If
                    Next iX
                Next iY
            Case 4 'Right
                For iX = objBmp.Width - 1 To 0 Step -1
                    For iY = 0 To objBmp.Height - 1
                        CurrPixel = objBmp.GetPixel(iX, iY)
                        If Hex(CurrPixel.R) & Hex(CurrPixel.G) & Hex(CurrPixel.B) <> "FFFFFF" Then
                            Return iX
                        End If
                    Next iY
                Next iX
        End Select
        Return 0
    End Function
    Private Sub LstViewImages_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles LstViewImages.ItemChecked
        ' While the worker runs, a check is undone and the change ignored.
        If backgrndWorker.IsBusy = True Then
            e.Item.Checked = False
            Exit Sub
        End If
        ' The drawing name comes from the item's Tag, which PopulateImages set.
        Dim drgName As String = New ListView.ListViewItemCollection(LstViewImages).Item(e.Item.Index).Tag
        ' selected node may only be this one but it could be as many as the listview supports
        If e.Item.Name <> String.Empty Then
            If e.Item.Selected Then
                ' The Contains guard adds this item's name once, however many items are selected;
                ' a duplicate key would make Collection.Add throw.
                For nodeCount As Integer = 0 To LstViewImages.SelectedItems.Count - 1
                    If Not CollDrgNames.Contains(drgName) Then
                        CollDrgNames.Add(drgName, drgName)
                    End If
                Next
            Else
                e.Item.Selected = False
                ' Deselecting drops the name, so CollDrgNames follows the current selection.
                If CollDrgNames.Contains(drgName) Then CollDrgNames.Remove(drgName)
            End If
        End If


        ' Any selection enables the selected-symbols button. When every item is selected, the
        ' texts switch to Deselect All; an empty selection restores Select All and disables both
        ' action buttons.
        If LstViewImages.SelectedItems.Count > 0 Then
            BtnUpSelectedSymbols.Enabled = True
            If cnt = 1 Then CompareButton.Enabled = True
            If LstViewImages.Items.Count = LstViewImages.SelectedItems.Count Then
                butSelectAll.Text = resManager.GetString("DeselectAll")
                butSelectAll.ToolTipText = resManager.GetString("DeselectAllSymbols")
                SelectAllToolStripMenuItem.Text = resManager.GetString("DeselectAll")
            End If
        Else
            butSelectAll.Text = resManager.GetString("SelectAll")
            butSelectAll.ToolTipText = resManager.GetString("SelectAllSymbols")
            SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll")
            BtnUpSelectedSymbols.Enabled = False
            CompareButton.Enabled = False
        End If
    End Sub
End Class
