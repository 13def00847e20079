' Checks CUtility's helpers on small documents built in memory: settings and the last item ID kept
' in page 1's page sheet, how item IDs follow one another, how shapes are classed, the
' symbol-limit check, the proxy settings file and the backslash path helpers. NewDocument and
' NewShape build the inputs, and the asserts read cells back by their prefixed names. Tests that
' save settings or files run inside a Using TestHome block.
Imports HyDrawLibraryManager_Utility
Imports Microsoft.Office.Interop.Visio

''' <summary>CUtility's calls for drawing add-ins, run on small documents built in the Visio stand-in.</summary>
Public Class CUtilityTests

    ''' <summary>
    ''' Adds exactly one page because the asserts read page sheet cells through Pages.Item(1), which
    ''' is one-based and maps to list index 0; with no page that lookup throws.
    ''' </summary>
    Private Shared Function NewDocument() As Document
        Dim doc As New Document()
        doc.Pages.Add()
        Return doc
    End Function

    ''' <summary>
    ''' AddNamedRow with visSectionProp stores each name as a cell called Prop. plus the name, e.g.
    ''' Prop.HyDraw_ItemID; a name given twice still makes one cell.
    ''' </summary>
    Private Shared Function NewShape(ByVal nameU As String, ByVal type As Short, ByVal ParamArray props() As String) As Shape
        Dim oShape As New Shape(nameU, type)
        For Each prop As String In props
            oShape.AddNamedRow(VisSectionIndices.visSectionProp, prop, 0)
        Next
        Return oShape
    End Function

    ''' <summary>
    ''' One SaveData call with a document keeps the settings twice: the application-wide copy that
    ''' ReadApplicationSetting returns, and XML text in page 1's User.HyDrawSettings cell that
    ''' ReadData parses.
    ''' </summary>
    <Fact>
    Public Sub SaveDataKeepsSettingsForTheApplicationAndTheDocument()
        Using New TestHome()
            Dim doc As Document = NewDocument()
            CUtility.SaveData(New Settings() With {.PropertyManagerLoadAtStartup = False, .ExplorerLoadAtStartup = False}, doc)
            Assert.False(CUtility.ReadApplicationSetting().PropertyManagerLoadAtStartup)
            Assert.Contains("<ExplorerLoadAtStartup>false</ExplorerLoadAtStartup>", doc.Pages.Item(1).PageSheet.Cells("User.HyDrawSettings").Formula)
            Dim read As Settings = CUtility.ReadData(doc)
            Assert.False(read.PropertyManagerLoadAtStartup)
            Assert.False(read.ExplorerLoadAtStartup)
        End Using
    End Sub

    <Fact>
    Public Sub ADocumentWithoutSettingsGetsAndKeepsTheOrganisationDefaults()
        Using New TestHome()
            ' With Nothing as the document only the application-wide settings are kept; ReadData
            ' on a document lacking the cell returns those and writes them into it.
            CUtility.SaveData(New Settings() With {.ExplorerLoadAtStartup = False}, Nothing)
            Dim doc As Document = NewDocument()
            Assert.False(CUtility.ReadData(doc).ExplorerLoadAtStartup)
            Assert.Contains("<ExplorerLoadAtStartup>false</ExplorerLoadAtStartup>", doc.Pages.Item(1).PageSheet.Cells("User.HyDrawSettings").Formula)
        End Using
    End Sub

    <Fact>
    Public Sub LastItemIDIsKeptOnTheDocumentAndNewIDsFollowIt()
        Dim doc As Document = NewDocument()
        ' The second save overwrites the same cell, and the ID is kept as a quoted string formula.
        CUtility.SaveLastItemIDUsed("A9", doc)
        CUtility.SaveLastItemIDUsed("A10", doc)
        Assert.Equal("""A10""", doc.Pages.Item(1).PageSheet.Cells("User.HyDrawItemNumber").Formula)
        ' The last character steps with carry and the rest is kept: 9 gives 10, A9 gives A10, B
        ' gives C, and an empty ID starts at 1.
        Assert.Equal("10", CUtility.GetNewItemID("9"))
        Assert.Equal("A10", CUtility.GetNewItemID("A9"))
        Assert.Equal("C", CUtility.GetNewItemID("B"))
        Assert.Equal("1", CUtility.GetNewItemID(""))
    End Sub

    <Fact>
    Public Sub ItemIDRollsOverFromZ()
        ' Letters carry as digits do and keep their case: AZ gives BA, az gives ba, and ZZ gives
        ' ZAA.
        Assert.Equal("BA", CUtility.GetNewItemID("AZ"))
        Assert.Equal("ba", CUtility.GetNewItemID("az"))
        Assert.Equal("ZAA", CUtility.GetNewItemID("ZZ"))
    End Sub

    <Fact>
    Public Sub ShapeChecksTellSymbolsFromPlainShapesAndConnectors()
        ' Plain and connector differ only in name, so IsDynamicConnector goes by the name;
        ' IsValidSymbol needs the group type as well as the HyDraw_ItemID property.
        Dim plain As Shape = NewShape("Rectangle.2", VisShapeTypes.visTypeShape)
        Dim connector As Shape = NewShape("Dynamic connector.3", VisShapeTypes.visTypeShape)
        Assert.True(CUtility.IsValidSymbol(NewShape("Valve.1", VisShapeTypes.visTypeGroup, "HyDraw_ItemID")))
        Assert.False(CUtility.IsValidSymbol(NewShape("Valve.4", VisShapeTypes.visTypeShape, "HyDraw_ItemID")))
        Assert.False(CUtility.IsValidSymbol(plain))
        Assert.False(CUtility.IsDynamicConnector(plain))
        Assert.True(CUtility.IsDynamicConnector(connector))
        Assert.False(CUtility.IsHyDrawConnector(connector))
        connector.AddNamedRow(VisSectionIndices.visSectionProp, "HyDraw_ConnectionType", 0)
        Assert.True(CUtility.IsHyDrawConnector(connector))
        Assert.False(CUtility.IsHyDrawConnector(plain))
    End Sub

    <Fact>
    Public Sub ReleaseBuildSetsNoSymbolLimit()
        Using New TestHome()
            Dim doc As Document = NewDocument()
            For i As Integer = 1 To 12
                doc.Pages.Item(1).Shapes.Add(NewShape("Valve." & i, VisShapeTypes.visTypeGroup, "HyDraw_ItemID"))
            Next
            ' Without the release check the limit message box would show: close it so the test fails instead of waiting.
            Dim closer As EventHandler = Sub()
                                             For Each f As Form In Application.OpenForms
                                                 f.Close() : Exit For
                                             Next
                                         End Sub
            AddHandler Application.Idle, closer
            Assert.False(New CUtility().HyDrawEvalVersionSymbolsLimitExceeded(doc))
            ' Removed at once so the handler cannot close forms shown by later tests.
            RemoveHandler Application.Idle, closer
        End Using
    End Sub

    <Fact>
    Public Sub ProxySettingsAreReadBackAsSaved()
        Using New TestHome()
            Dim u As New CUtility()
            ' The flags come back crossed relative to this call: saving True, False reads back
            ' isProxy False and isAuth True, as the next test shows the other way round.
            Assert.True(u.SaveConnectionSettings(True, False, "proxy.example", "8080", "jo", "s3cret"))
            Dim host, port, user, password As String
            Dim isProxy, isAuth As Boolean
            Assert.True(u.ReadProxySettings(host, port, user, password, isProxy, isAuth))
            Assert.Equal({"proxy.example", "8080", "jo", "s3cret"}, {host, port, user, password})
            Assert.False(isProxy)
            Assert.True(isAuth)
        End Using
    End Sub

    <Fact>
    Public Sub ProxyFileHoldsTheFlagsThenEightBitsPerCharacter()
        Using New TestHome()
            Dim u As New CUtility()
            u.SaveConnectionSettings(False, True, "h", "1", "u", "p w")
            ' The flags are stored as 0 and 1 as saved; then every character of the
            ' semicolon-joined fields and the closing asterisk becomes its character code in
            ' binary, padded to eight digits, so the space in "p w" survives the round trip.
            Dim bits As String = String.Concat("h;1;u;p w*".Select(Function(c) Convert.ToString(AscW(c), 2).PadLeft(8, "0"c)))
            Assert.Equal("0;1;" & bits, File.ReadAllText(Path.Combine(u.LocalSettingsPath, "ProxySettings.dat")).TrimEnd())
            Dim host, port, user, password As String
            Dim isProxy, isAuth As Boolean
            u.ReadProxySettings(host, port, user, password, isProxy, isAuth)
            Assert.Equal("p w", password)
            Assert.True(isProxy)
            Assert.False(isAuth)
        End Using
    End Sub

    <Fact>
    Public Sub PathHelpersSplitBackslashPathsAndBalloonNamesGiveTheirType()
        Using New TestHome()
            Dim u As New CUtility()
            ' Paths split on backslashes whatever the running system uses: GetFolderPath keeps the
            ' trailing backslash, GetFileExt keeps the dot, and UnqualifyPath drops both trailing
            ' backslashes.
            Dim filePath As String = "C:\Libraries\Valves\Check Valve.vss"
            Assert.Equal("Check Valve.vss", u.GetFileName(filePath))
            Assert.Equal("Check Valve", u.GetFileNameWithOutExt("Check Valve.vss"))
            Assert.Equal("C:\Libraries\Valves\", u.GetFolderPath(filePath))
            Assert.Equal(".vss", u.GetFileExt(filePath))
            Assert.Equal("C:\Libraries", u.UnqualifyPath("C:\Libraries\\"))
            ' An unknown balloon name such as Star gives kNone rather than an error.
            Assert.Equal(Settings.EnumBalloonType.kRoundedRectangle, CUtility.GetBalloonTypeIndex("Rounded Rectangle"))
            Assert.Equal(Settings.EnumBalloonType.kNone, CUtility.GetBalloonTypeIndex("Star"))
        End Using
    End Sub
End Class
