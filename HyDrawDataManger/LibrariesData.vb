''' <summary>
''' One library's menu database: its folders (MenuData), its symbols (GN_PAGEDATA) and the dates of
''' its last online update (LastUpdateInfo). The sub-systems database has the same tables.
''' </summary>
Public Class LibrariesData
    Implements IDisposable

    ''' <summary>
    ''' Every query of the class goes through this one wrapper, opened on the dbPath given to the
    ''' constructor.
    ''' </summary>
    Private ReadOnly db As Db

    ''' <param name="dbPath">Full path of the menu database file.</param>
    ''' <param name="password">Not used.</param>
    Public Sub New(ByVal dbPath As String, ByVal password As String)
        ' The password argument is never passed on, so the file is opened by its path alone.
        db = New Db(dbPath)
    End Sub

    ''' <summary>
    ''' Dispose does nothing, so db is left as it is and the object still answers calls after a
    ''' Using block ends.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

#Region "Folders"
    ''' <summary>All folders, siblings in their sort order; roots have ParentID 0.</summary>
    Public Function GetMenuData() As DataTable
        Return db.Table("SELECT NodeID, NodeName, ParentID FROM MenuData ORDER BY SortOrder, NodeID")
    End Function

    Public Function AddMenuItem(ByVal parentID As Integer, ByVal nodeName As String) As Boolean
        ' A new folder is not stackable, goes last among its siblings through NextSortOrder, and
        ' gets a fresh GUID as FolderID, the key that GetRowCountInMenuData and
        ' GetNodeIdFromMenuData look up.
        Return AddMenuItem(parentID, nodeName, False, NextSortOrder(parentID), Guid.NewGuid().ToString())
    End Function

    Public Function AddMenuItem(ByVal parentID As Integer, ByVal nodeName As String, ByVal isStackable As Boolean, ByVal sortOrder As Integer, ByVal folderID As String) As Boolean
        ' True only when exactly one row was inserted.
        Return db.Execute("INSERT INTO MenuData (NodeName, ParentID, IsStackable, SortOrder, FolderID) VALUES (@p0, @p1, @p2, @p3, @p4)", nodeName, parentID, isStackable, sortOrder, folderID) = 1
    End Function

    Private Function NextSortOrder(ByVal parentID As Integer) As Integer
        ' The next order is one past the highest among the siblings: orders 0, 3 and 5 give 6, and
        ' a parent with no children gives IFNULL(NULL, 0) + 1 = 1.
        Return CInt(db.Scalar("SELECT IFNULL(MAX(SortOrder), 0) + 1 FROM MenuData WHERE ParentID = @p0", parentID))
    End Function

    Public Function GetMenuItemID(ByVal parentID As Integer, ByVal nodeName As String) As Integer
        ' Names are compared with SQLite's NOCASE, which folds only ASCII letters, and a missing
        ' folder gives 0.
        Return CInt(If(db.Scalar("SELECT NodeID FROM MenuData WHERE ParentID = @p0 AND NodeName = @p1 COLLATE NOCASE", parentID, nodeName), 0))
    End Function

    Public Function IsMenuItemExist(ByVal parentID As Integer, ByVal nodeName As String) As Boolean
        ' nodeID 0 is passed so that any sibling of that name counts, unless some folder itself
        ' has NodeID 0.
        Return IsMenuItemExist(parentID, 0, nodeName)
    End Function

    ''' <summary>A sibling folder other than nodeID has this name.</summary>
    Public Function IsMenuItemExist(ByVal parentID As Integer, ByVal nodeID As Integer, ByVal nodeName As String) As Boolean
        ' Passing the renamed folder's own ID lets a rename keep its current name without clashing
        ' with itself; only the given name is trimmed, not the stored names.
        Return CInt(db.Scalar("SELECT COUNT(*) FROM MenuData WHERE ParentID = @p0 AND NodeID <> @p1 AND NodeName = @p2 COLLATE NOCASE", parentID, nodeID, nodeName.Trim)) > 0
    End Function

    Public Function EditMenuItem(ByVal nodeID As Integer, ByVal newName As String) As Boolean
        ' No sibling-name check is made here; IsMenuItemExist(parentID, nodeID, name) gives it.
        Return db.Execute("UPDATE MenuData SET NodeName = @p0 WHERE NodeID = @p1", newName, nodeID) = 1
    End Function

    ''' <summary>Moves a folder under another folder, last among its new siblings.</summary>
    Public Sub ChangeParentFolder(ByVal newParentNodeID As Integer, ByVal nodeID As Integer)
        ' The order is read before the move, so a move under the same parent also places the
        ' folder last; children ordered 1 and 2 put it at 3. Only this row changes, so the folders
        ' beneath it move along with it.
        db.Execute("UPDATE MenuData SET ParentID = @p0, SortOrder = @p2 WHERE NodeID = @p1", newParentNodeID, nodeID, NextSortOrder(newParentNodeID))
    End Sub

    ''' <summary>Swaps the sort order of two sibling folders.</summary>
    Public Sub ChangeNodeOrder(ByVal sourceNodeID As Integer, ByVal targetNodeID As Integer)
        ' Unknown nodes read as order 0 (see GetMenuSortOrder).
        Dim sourceOrder As Integer = GetMenuSortOrder(sourceNodeID)
        Dim targetOrder As Integer = GetMenuSortOrder(targetNodeID)
        ' Swapping two equal orders would change nothing, so the siblings are first given distinct
        ' orders.
        If sourceOrder = targetOrder Then
            ' Siblings that share an order are first numbered in the order the tree shows them.
            Dim parentID As Object = db.Scalar("SELECT ParentID FROM MenuData WHERE NodeID = @p0", sourceNodeID)
            Dim order As Integer = 0
            ' Renumbering follows GetMenuData's order (SortOrder, then NodeID): A (ID 4, order 2),
            ' B (ID 7, order 2) and C (ID 9, order 3) become 0, 1 and 2, and the swap then gives A
            ' 1 and B 0.
            For Each row As DataRow In db.Table("SELECT NodeID FROM MenuData WHERE ParentID = @p0 ORDER BY SortOrder, NodeID", parentID).Rows
                db.Execute("UPDATE MenuData SET SortOrder = @p0 WHERE NodeID = @p1", order, row("NodeID"))
                order += 1
            Next
            ' The orders are read again because the loop has just rewritten them.
            sourceOrder = GetMenuSortOrder(sourceNodeID)
            targetOrder = GetMenuSortOrder(targetNodeID)
        End If
        ' The two orders are exchanged whatever the parents are; only the equal-order case reads
        ' the source's parent.
        db.Execute("UPDATE MenuData SET SortOrder = @p0 WHERE NodeID = @p1", targetOrder, sourceNodeID)
        db.Execute("UPDATE MenuData SET SortOrder = @p0 WHERE NodeID = @p1", sourceOrder, targetNodeID)
    End Sub

    ''' <summary>
    ''' Deletes a folder and its symbol rows. The symbols' files go too, unless another library
    ''' row shares this library's symbol folder (a child library shares its parent's).
    ''' </summary>
    Public Sub DeleteFolderAndSymbol(ByVal nodeID As Integer, ByVal symbolPath As String, ByVal libraryName As String)
        ' The files are kept when another library row uses the same symbol folder; the rows are
        ' deleted either way.
        If Not SymbolFolderShared(libraryName) Then
            For Each row As DataRow In db.Table("SELECT DrawingName, Path FROM GN_PAGEDATA WHERE NodeID = @p0", nodeID).Rows
                For Each ext As String In New String() {"gif", "vss", "dwg"}
                    ' The path is the symbol folder, then Path, then Path followed by the
                    ' extension: symbolPath "C:\Sym", Path "Valves", DrawingName "V1" and "dwg"
                    ' give C:\Sym\Valves\Valvesdwg\V1.dwg.
                    Dim f As String = Path.Combine(symbolPath.Replace("\"c, Path.DirectorySeparatorChar), row("Path").ToString(), row("Path").ToString() & ext, row("DrawingName").ToString() & "." & ext)
                    If File.Exists(f) Then File.Delete(f)
                Next
            Next
        End If
        ' The rows go only after the file loop, which reads them. Only this folder's symbols and
        ' row are deleted; the folders beneath it keep their rows.
        db.Execute("DELETE FROM GN_PAGEDATA WHERE NodeID = @p0", nodeID)
        db.Execute("DELETE FROM MenuData WHERE NodeID = @p0", nodeID)
    End Sub

    Private Shared Function SymbolFolderShared(ByVal libraryName As String) As Boolean
        Try
            Dim general As Db = Db.General("")
            ' More than one row means the library plus at least one other. An unknown libraryName
            ' makes the subquery NULL, which matches nothing, so the count is 0 and the files are
            ' deleted.
            Return CInt(general.Scalar("SELECT COUNT(*) FROM BasLibrary WHERE SymbolLibraryPath = (SELECT SymbolLibraryPath FROM BasLibrary WHERE LibraryName = @p0)", libraryName)) > 1
        Catch ex As Exception
            ' Any failure to read the general database counts as shared, so files are kept rather
            ' than deleted.
            Return True
        End Try
    End Function

    ''' <summary>Deletes folders that hold neither symbols nor folders, until none is left.</summary>
    Public Sub DeleteUnusedMenuItem()
        ' Each pass removes only leaf folders without symbols, and a parent emptied by one pass
        ' goes in the next. The chain A, B, C of empty folders takes three passes, and a fourth
        ' that deletes nothing ends the loop.
        While db.Execute("DELETE FROM MenuData WHERE NodeID NOT IN (SELECT NodeID FROM GN_PAGEDATA) AND NodeID NOT IN (SELECT ParentID FROM MenuData)") > 0
        End While
    End Sub

    Public Function GetRowCountInMenuData(ByVal folderID As String) As Integer
        ' The number of folders carrying that FolderID; 0 when none does.
        Return CInt(db.Scalar("SELECT COUNT(*) FROM MenuData WHERE FolderID = @p0", folderID))
    End Function

    Public Function GetNodeIdFromMenuData(ByVal folderID As String) As Integer
        ' 0 when no folder has that FolderID.
        Return CInt(If(db.Scalar("SELECT NodeID FROM MenuData WHERE FolderID = @p0", folderID), 0))
    End Function

    Public Function GetMenuSortOrder(ByVal nodeID As Integer) As Integer
        ' 0 both for an unknown node and for a folder whose order is 0, as after a renumbering.
        Return CInt(If(db.Scalar("SELECT SortOrder FROM MenuData WHERE NodeID = @p0", nodeID), 0))
    End Function

    ''' <summary>Moves the siblings below sortOrder down by one, so a folder fits at sortOrder + 1.</summary>
    Public Sub MakeSpaceForMenuBelow(ByVal sortOrder As Integer, ByVal parentID As Integer)
        ' With sortOrder 2 and siblings at 1, 2, 3 and 4, the last two become 4 and 5, leaving 3
        ' free for the AddMenuItem overload that takes a sortOrder.
        db.Execute("UPDATE MenuData SET SortOrder = SortOrder + 1 WHERE ParentID = @p0 AND SortOrder > @p1", parentID, sortOrder)
    End Sub

    Public Function GetNodeIdFromParentIdTableMenuDataLocal(ByVal parentID As Integer) As DataTable
        ' Ties in SortOrder come back in no fixed order, unlike GetMenuData, which breaks them by
        ' NodeID.
        Return db.Table("SELECT NodeID AS NodeId FROM MenuData WHERE ParentID = @p0 ORDER BY SortOrder", parentID)
    End Function
#End Region

#Region "Symbols"
    Public Function GetSymbolListForNodeID(ByVal nodeID As Integer) As DataTable
        ' Symbols without a DisplayOrder sort as 0, and ties go by name.
        Return db.Table("SELECT DrawingName, Path, DisplayOrder FROM GN_PAGEDATA WHERE NodeID = @p0 ORDER BY IFNULL(DisplayOrder, 0), DrawingName", nodeID)
    End Function

    Public Function GetNodeDataTable(ByVal nodeID As Integer) As DataTable
        Return db.Table("SELECT DrawingName FROM GN_PAGEDATA WHERE NodeID = @p0", nodeID)
    End Function

    ''' <summary>All drawing names, each keyed by itself.</summary>
    Public Function GetSymbolsNames() As Collection
        Dim names As New Collection
        For Each row As DataRow In db.Table("SELECT DrawingName FROM GN_PAGEDATA").Rows
            ' A VB Collection compares keys without case and throws on a duplicate key, so names
            ' differing only in case make this throw.
            names.Add(row(0), row(0).ToString())
        Next
        Return names
    End Function

    Public Function IsSymbolExist(ByVal drawingName As String) As Boolean
        Return GetCountByDrawingName(drawingName) > 0
    End Function

    Public Function GetCountByDrawingName(ByVal drawingName As String) As Integer
        ' The count is taken over every row of that name, so a count above 1 means duplicates.
        Return CInt(db.Scalar("SELECT COUNT(*) FROM GN_PAGEDATA WHERE DrawingName = @p0", drawingName))
    End Function

    Public Function GetSymbolNodeID(ByVal drawingName As String) As Integer
        ' 0 when the symbol is unknown.
        Return CInt(If(db.Scalar("SELECT NodeID FROM GN_PAGEDATA WHERE DrawingName = @p0", drawingName), 0))
    End Function

    Public Sub UpdateDisplayOrder(ByVal displayOrder As Integer, ByVal drawingName As String)
        ' Every row of that name is changed.
        db.Execute("UPDATE GN_PAGEDATA SET DisplayOrder = @p0 WHERE DrawingName = @p1", displayOrder, drawingName)
    End Sub

    Public Function GetSymbolDetailsByDrawingName(ByVal drawingName As String) As DataTable
        Return db.Table("SELECT Path, ApplicationID, ComponentTypeID FROM GN_PAGEDATA WHERE DrawingName = @p0", drawingName)
    End Function

    Public Sub DeleteSymbolDrawingName(ByVal drawingName As String)
        db.Execute("DELETE FROM GN_PAGEDATA WHERE DrawingName = @p0", drawingName)
    End Sub

    Public Sub UpdateSymbolFolder(ByVal drawingName As String, ByVal nodeID As Integer)
        db.Execute("UPDATE GN_PAGEDATA SET NodeID = @p0 WHERE DrawingName = @p1", nodeID, drawingName)
    End Sub

    ''' <summary>Sets the component type (sub-system type) of a symbol.</summary>
    Public Sub UpdateComponentTypeID(ByVal drawingName As String, ByVal componentTypeID As Integer)
        db.Execute("UPDATE GN_PAGEDATA SET ComponentTypeID = @p0 WHERE DrawingName = @p1", componentTypeID, drawingName)
    End Sub

    ''' <summary>Sets the component type (sub-system type) of every symbol of a folder.</summary>
    Public Sub UpdateFolderComponentTypeID(ByVal nodeID As Integer, ByVal componentTypeID As Integer)
        db.Execute("UPDATE GN_PAGEDATA SET ComponentTypeID = @p0 WHERE NodeID = @p1", componentTypeID, nodeID)
    End Sub

    ''' <summary>Deletes every symbol whose name is not in the DrawingName column of the table.</summary>
    Public Sub DeleteSymbolNamesExcept(ByVal keep As DataTable)
        ' keep must have a DrawingName column, and an empty table deletes every symbol.
        Dim names As New List(Of String)
        For Each row As DataRow In keep.Rows
            names.Add(row("DrawingName").ToString())
        Next
        For Each row As DataRow In db.Table("SELECT DrawingName FROM GN_PAGEDATA").Rows
            ' All names are read before any delete, and names are compared without case: keep
            ' {"P1"} against rows p1 and P2 deletes P2 only.
            If Not names.Contains(row(0).ToString(), StringComparer.OrdinalIgnoreCase) Then DeleteSymbolDrawingName(row(0).ToString())
        Next
    End Sub

    ''' <summary>
    ''' Symbols modified in the date range (both Date.MinValue = any date; the end day counts whole),
    ''' of a component type (-1 = any) and among the DrawingName rows of linkTable (Nothing = any).
    ''' Nothing when no symbol matches.
    ''' </summary>
    Public Function SearchForSymbols(ByVal fromDate As Date, ByVal toDate As Date, ByVal componentTypeID As Integer, ByVal linkTable As DataTable) As DataTable
        Dim sql As String = "SELECT DrawingName, Path, DisplayOrder FROM GN_PAGEDATA WHERE 1 = 1"
        Dim args As New List(Of Object)
        ' Both dates at Date.MinValue means no date filter.
        If fromDate <> Date.MinValue OrElse toDate <> Date.MinValue Then
            sql &= " AND DateModified >= @p0 AND DateModified < @p1"
            args.Add(fromDate.Date)
            ' With no end date the bound is Date.MaxValue.Date, since adding a day to it would
            ' overflow. Otherwise the next midnight makes the end day count whole: from day D to
            ' day E covers D 00:00 up to E+1 00:00.
            args.Add(If(toDate = Date.MinValue, Date.MaxValue.Date, toDate.Date.AddDays(1)))
        End If
        If componentTypeID <> -1 Then
            ' Placeholders are numbered by args.Count, so this is @p2 after the dates and @p0
            ' without them.
            sql &= " AND ComponentTypeID = @p" & args.Count
            args.Add(componentTypeID)
        End If
        If linkTable IsNot Nothing Then
            ' args is handed to Db.InList after the date and type parameters, so the list's values
            ' follow them in the same parameter array.
            sql &= " AND DrawingName IN (" & Db.InList(linkTable.Rows.Cast(Of DataRow)().Select(Function(row) row("DrawingName").ToString()), args) & ")"
        End If
        Dim dt As DataTable = db.Table(sql & " ORDER BY DrawingName", args.ToArray())
        ' Callers get Nothing rather than an empty table and must test for it.
        Return If(dt.Rows.Count = 0, Nothing, dt)
    End Function

    Public Function GetComponentTypeIDsUsed() As DataTable
        ' One row per type in use, a NULL among them if any symbol lacks a type.
        Return db.Table("SELECT DISTINCT ComponentTypeID FROM GN_PAGEDATA ORDER BY ComponentTypeID")
    End Function

    Public Function FetchDataTablebyDrawingNames(ByVal drawingNames As Collection) As DataTable
        Dim args As New List(Of Object)
        Dim names As String = Db.InList(drawingNames.Cast(Of Object)().Select(Function(name) name.ToString()), args)
        Return db.Table("SELECT DrawingName, Path, IsStackable, ComponentTypeID, ApplicationID, DateCreated, DateModified, DisplayOrder FROM GN_PAGEDATA WHERE DrawingName IN (" & names & ")", args.ToArray())
    End Function

    Public Sub AddNewSymbolData(ByVal drawingName As String, ByVal nodeID As Integer, ByVal symbolPath As String, ByVal applicationID As Integer, ByVal componentTypeID As Integer, ByVal isStackable As Boolean, ByVal dateCreated As Date, ByVal dateModified As Date, ByVal displayOrder As Integer)
        ' ModifiedBy and VESTModified are left unset; AddNewSymbolDataNew fills them too.
        db.Execute("INSERT INTO GN_PAGEDATA (DrawingName, NodeID, Path, ApplicationID, ComponentTypeID, IsStackable, DateCreated, DateModified, DisplayOrder) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)",
                   drawingName, nodeID, symbolPath, applicationID, componentTypeID, isStackable, dateCreated, dateModified, displayOrder)
    End Sub

    Public Sub AddNewSymbolDataNew(ByVal drawingName As String, ByVal nodeID As Integer, ByVal symbolPath As String, ByVal applicationID As Integer, ByVal componentTypeID As Integer, ByVal isStackable As Boolean, ByVal dateCreated As Date, ByVal dateModified As Date, ByVal displayOrder As Integer, ByVal vestModified As Date, ByVal modifiedBy As String)
        ' Needs the ModifiedBy and VESTModified columns that AlterLocalTable adds to older tables.
        db.Execute("INSERT INTO GN_PAGEDATA (DrawingName, NodeID, Path, ApplicationID, ComponentTypeID, IsStackable, DateCreated, DateModified, DisplayOrder, VESTModified, ModifiedBy) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10)",
                   drawingName, nodeID, symbolPath, applicationID, componentTypeID, isStackable, dateCreated, dateModified, displayOrder, vestModified, modifiedBy)
    End Sub

    Public Sub UpdatePageDataNew(ByVal drawingName As String, ByVal nodeID As Integer, ByVal symbolPath As String, ByVal isStackable As Boolean, ByVal componentTypeID As Integer, ByVal applicationID As Integer, ByVal dateCreated As Date, ByVal dateModified As Date, ByVal vestModified As Date, ByVal modifiedBy As String)
        ' The row is found by DrawingName, and DisplayOrder is left as it is.
        db.Execute("UPDATE GN_PAGEDATA SET NodeID = @p1, Path = @p2, IsStackable = @p3, ComponentTypeID = @p4, ApplicationID = @p5, DateCreated = @p6, DateModified = @p7, VESTModified = @p8, ModifiedBy = @p9 WHERE DrawingName = @p0",
                   drawingName, nodeID, symbolPath, isStackable, componentTypeID, applicationID, dateCreated, dateModified, vestModified, modifiedBy)
    End Sub

    ''' <summary>
    ''' Every symbol row, DrawingName first, to compare column by column with the server's. The folder
    ''' (NodeID) is left out: a server library numbers its folders its own way.
    ''' </summary>
    Public Function GetNumberOfUpdates() As DataTable
        ' Reads ModifiedBy and VESTModified, so it fails on a table AlterLocalTable has not yet
        ' updated.
        Return db.Table("SELECT DrawingName, Path, ApplicationID, ComponentTypeID, IsStackable, DateCreated, DateModified, DisplayOrder, ModifiedBy, VESTModified FROM GN_PAGEDATA")
    End Function

    ''' <summary>Adds the ModifiedBy and VESTModified columns to a symbol table that lacks them.</summary>
    Public ReadOnly Property AlterLocalTable As DataTable
        Get
            ' LIMIT 0 returns only the columns, so the check reads no rows; on later calls neither
            ' ALTER runs.
            Dim columns As DataTable = db.Table("SELECT * FROM GN_PAGEDATA LIMIT 0")
            If Not columns.Columns.Contains("ModifiedBy") Then db.Execute("ALTER TABLE GN_PAGEDATA ADD COLUMN ModifiedBy TEXT")
            If Not columns.Columns.Contains("VESTModified") Then db.Execute("ALTER TABLE GN_PAGEDATA ADD COLUMN VESTModified DATETIME")
            Return GetNumberOfUpdates()
        End Get
    End Property

    ''' <summary>The ComponentTypeID as text; "0" for an unknown name.</summary>
    Public Function GetComponentTypeID(ByVal drawingName As String) As String
        ' A missing row becomes 0 through If, but a NULL value reaches ToString as DBNull and
        ' gives "".
        Return If(db.Scalar("SELECT ComponentTypeID FROM GN_PAGEDATA WHERE DrawingName = @p0", drawingName), 0).ToString()
    End Function

    Public Function GetPath(ByVal drawingName As String) As String
        ' "" for an unknown name; a NULL Path also gives "".
        Return If(db.Scalar("SELECT Path FROM GN_PAGEDATA WHERE DrawingName = @p0", drawingName), "").ToString()
    End Function

    Public Function GetDateModifiedOfSelectedItem(ByVal drawingName As String) As Date
        Return SymbolDate("DateModified", drawingName)
    End Function

    Public Function GetDateCreatedOfSelectedItem(ByVal drawingName As String) As Date
        Return SymbolDate("DateCreated", drawingName)
    End Function

    Public Function GetVESTModifiedOfSelectedItem(ByVal drawingName As String) As Date
        Return SymbolDate("VESTModified", drawingName)
    End Function

    Private Function SymbolDate(ByVal column As String, ByVal drawingName As String) As Date
        ' The column name is joined into the SQL text, and the three callers pass only fixed
        ' column names.
        Dim dt As DataTable = db.Table("SELECT " & column & " FROM GN_PAGEDATA WHERE DrawingName = @p0", drawingName)
        ' Date.MinValue stands for both a missing symbol and an unset date.
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Date.MinValue
        Return CDate(dt.Rows(0)(0))
    End Function

    ''' <summary>Who modified the symbol last; "NONE" when nobody did.</summary>
    Public Function GetModifiedByOfSelectedItem(ByVal drawingName As String) As String
        Dim value As Object = db.Scalar("SELECT ModifiedBy FROM GN_PAGEDATA WHERE DrawingName = @p0", drawingName)
        ' An empty name counts as nobody too.
        Return If(value Is Nothing OrElse IsDBNull(value) OrElse value.ToString() = "", "NONE", value.ToString())
    End Function
#End Region

#Region "Last update"
    ''' <summary>The last online update of the Visio (True) or DWG (False) files; Date.MinValue = never (also when the library has no database).</summary>
    Public Function GetLastUpdateDate(ByVal isVisio As Boolean) As DateTime
        ' Checking the file first avoids querying a database whose file does not exist.
        If Not File.Exists(db.FileName) Then Return DateTime.MinValue
        ' The two kinds share the table under the keys "Visio" and "DWG", which the two setters
        ' below write.
        Dim dt As DataTable = db.Table("SELECT LastUpdate FROM LastUpdateInfo WHERE Name = @p0", If(isVisio, "Visio", "DWG"))
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return DateTime.MinValue
        Return CDate(dt.Rows(0)(0))
    End Function

    Public Sub UpdateDateInLastUpdateInfo(ByVal lastUpdate As Date)
        ' INSERT OR REPLACE keeps one row per key only when Name is unique in LastUpdateInfo.
        db.Execute("INSERT OR REPLACE INTO LastUpdateInfo (Name, LastUpdate) VALUES ('Visio', @p0)", lastUpdate)
    End Sub

    Public Sub UpdateDateInLastUpdateInfoForDWG(ByVal lastUpdate As Date)
        db.Execute("INSERT OR REPLACE INTO LastUpdateInfo (Name, LastUpdate) VALUES ('DWG', @p0)", lastUpdate)
    End Sub
#End Region
End Class
