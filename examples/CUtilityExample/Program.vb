' Example: CUtility's calls for drawing add-ins, run on a small document built in the Visio stand-in.
Imports HyDrawLibraryManager_Utility
Imports Microsoft.Office.Interop.Visio

Module Program

    Sub Main()
        Dim oUtility As New CUtility()
        Dim doc As New Document()
        Dim page As Page = doc.Pages.Add()

        ' Application and document settings
        Dim appSettings As Settings = CUtility.ReadApplicationSetting()
        Show("ReadApplicationSetting()", appSettings)
        ' Changing a setting before SaveData lets the following ReadData show whether the saved
        ' value comes back.
        appSettings.ExplorerLoadAtStartup = False
        CUtility.SaveData(appSettings, doc)
        Show("SaveData(settings, document) then ReadData(document)", CUtility.ReadData(doc))
        Dim newDoc As New Document()
        newDoc.Pages.Add()
        ' This document has a page but nothing saved by SaveData, to show what ReadData gives in
        ' that case.
        Show("ReadData(document without settings)", CUtility.ReadData(newDoc))
        ' The parentheses are needed because & binds tighter than = in Visual Basic. Comparing
        ' with -1 matches Visio's True, and Item(1) is the page added above, since Visio
        ' collections count from 1.
        Console.WriteLine("  that document now holds User.HyDrawSettings: " & (newDoc.Pages.Item(1).PageSheet.CellExistsU("User.HyDrawSettings", 0) = -1))

        ' Item ids
        CUtility.SaveLastItemIDUsed("A9", doc)
        Console.WriteLine("SaveLastItemIDUsed(""A9"", document): User.HyDrawItemNumber = " & page.PageSheet.Cells("User.HyDrawItemNumber").Formula)
        ' Each id is passed to GetNewItemID and its result printed, covering digits only, a letter
        ' with a digit, letters only and a lower-case letter.
        For Each id As String In {"9", "A9", "AZ", "z", ""}
            Console.WriteLine("GetNewItemID(""" & id & """) = """ & CUtility.GetNewItemID(id) & """")
        Next

        ' Shape checks
        Dim symbol As New Shape("Check Valve.12", VisShapeTypes.visTypeGroup)
        symbol.AddNamedRow(VisSectionIndices.visSectionProp, "HyDraw_ItemID", 0)
        Dim connector As New Shape("Dynamic connector.3", VisShapeTypes.visTypeShape)
        connector.AddNamedRow(VisSectionIndices.visSectionProp, "HyDraw_ConnectionType", 0)
        ' The rectangle has no property rows, so it shows the three checks on a plain shape beside
        ' the symbol group and the connector, which each carry one named Prop row.
        page.Shapes.AddRange({symbol, New Shape("Rectangle.2", VisShapeTypes.visTypeShape), connector})
        For Each oShape As Shape In page.Shapes
            Console.WriteLine(oShape.NameU & ": IsValidSymbol = " & CUtility.IsValidSymbol(oShape) & ", IsDynamicConnector = " & CUtility.IsDynamicConnector(oShape) & ", IsHyDrawConnector = " & CUtility.IsHyDrawConnector(oShape))
        Next
        Console.WriteLine("IsRelease = " & oUtility.IsRelease & ", HyDrawEvalVersionSymbolsLimitExceeded(document) = " & oUtility.HyDrawEvalVersionSymbolsLimitExceeded(doc))

        ' Proxy settings
        oUtility.SaveConnectionSettings(True, True, "proxy.example", "8080", "jo", "s3cret")
        ' These start as Nothing and False; the printout shows whatever ReadProxySettings leaves
        ' in them.
        Dim host, port, user, password As String
        Dim isProxy, isAuth As Boolean
        oUtility.ReadProxySettings(host, port, user, password, isProxy, isAuth)
        Console.WriteLine("ReadProxySettings: host = " & host & ", port = " & port & ", user = " & user & ", password = " & password & ", proxy = " & isProxy & ", authentication = " & isAuth)

        ' Path helpers
        Dim filePath As String = "C:\Libraries\Valves\Check Valve.vss"
        Console.WriteLine("GetFileName = " & oUtility.GetFileName(filePath))
        ' GetFileNameWithOutExt gets the file name from GetFileName, not the whole path.
        Console.WriteLine("GetFileNameWithOutExt = " & oUtility.GetFileNameWithOutExt(oUtility.GetFileName(filePath)))
        Console.WriteLine("GetFolderPath = " & oUtility.GetFolderPath(filePath))
        Console.WriteLine("GetFileExt = " & oUtility.GetFileExt(filePath))
        ' Visual Basic strings have no backslash escapes, so this literal ends in two backslashes.
        Console.WriteLine("UnqualifyPath(""C:\Libraries\\"") = " & oUtility.UnqualifyPath("C:\Libraries\\"))
        Console.WriteLine("GetBalloonTypeIndex(""Hexagon"") = " & CUtility.GetBalloonTypeIndex("Hexagon").ToString())
    End Sub

    Private Sub Show(ByVal title As String, ByVal oSettings As Settings)
        Console.WriteLine(title & ": PropertyManagerLoadAtStartup = " & oSettings.PropertyManagerLoadAtStartup & ", ExplorerLoadAtStartup = " & oSettings.ExplorerLoadAtStartup)
    End Sub
End Module
