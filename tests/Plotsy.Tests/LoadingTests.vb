''' <summary>
''' The readers and writers in modPLOTSY: data sources, AppTypes, styles, layouts and templates.
''' </summary>
Public Class LoadingTests

    ''' <summary>
    ''' Loads the example .tdt into a fresh state: it must be the first entry, index 0, and its
    ''' AppType must supply the column names, units and lookup words checked below.
    ''' </summary>
    <Fact>
    Public Sub ExampleDataSourceLoadsWithItsAppType()
        Dim root As String = Fresh()
        Dim id As Integer = LoadExample(root)
        Assert.Equal(0, id)
        With DataSource(id)
            Dim app As typAppInfo = AppInfo(.AppTypeID)
            Assert.Equal("Growth", .AppType)
            Assert.Equal("Volume", app.Col(3).name)
            Assert.Equal("m³/ha", app.Col(3).units)
            Assert.Equal(9, .RowAmt)
            Assert.Equal(New String() {"Fir", "Pine"}, app.Lookup(4).Words)
            ' Data is indexed column first, then row, as the loop in SavedDataSourceReadsBack also
            ' reads it.
            Assert.Equal(1.0, .Data(4, 5))
            ' A cell with no value reads back as BADVAL, not as zero.
            Assert.Equal(BADVAL, .Data(2, 7))
            ' The third argument compares to 3 decimal places, since the Double is parsed from
            ' text.
            Assert.Equal(19.6, .Data(1, 3), 3)
            ' Each column ID in ViewColStr is followed by a comma, so columns 0 to 3 give
            ' "0,1,2,3,"; the theme column, 4, is not among them.
            Assert.Equal("0,1,2,3,", .ViewColStr)
            Assert.Equal(4, .GraphThemeColID)
        End With
    End Sub

    <Fact>
    Public Sub StylesAndLayoutResolveTheNamesTheCodeAsksFor()
        Fresh()
        ' Each name must come back as an entry of that very name, at an index other than 0.
        For Each name As String In New String() {"Background", "Text", "Axis", "Grid", "Tick", "TickMinor", "Black", "Line1", "Line10"}
            Assert.Equal(name, Colours(LookupColourID(name)).name)
            Assert.NotEqual(0, LookupColourID(name))
        Next
        For Each name As String In New String() {"Title", "Legend", "LegendTitle", "Scale", "AxisTitle"}
            Assert.Equal(name, Fonts(LookupFontID(name)).name)
            Assert.NotEqual(0, LookupFontID(name))
        Next
        For Each name As String In New String() {"Axis", "Grid", "Tick", "TickMinor", "Line1", "Line2", "Line3"}
            Assert.Equal(name, LineStyle(LookupLineStyleID(name)).name)
            Assert.NotEqual(0, LookupLineStyleID(name))
        Next
        ' The Line1 and Line10 lookups alone do not fix the count, so at least 12 colours are
        ' required here.
        Assert.True(Colours.Length >= 12)
        ' Grid's line type ID is 2, the ID that StyleTests reads back under the name Dot.
        Assert.Equal(2, LineStyle(LookupLineStyleID("Grid")).LineTypeID)
        Assert.True(Fonts(LookupFontID("Title")).fnt.Bold)

        ' Layouts(0) is Standard.lay, the only layout Fresh loads; its first item must be the
        ' border, and a graph item and a legend item must also be in it.
        Dim border As typLayoutItem = Layouts(0).item(0)
        Assert.Equal(eFileTopic.layBorder, border.typ)
        Assert.Equal(LookupColourID("Axis"), border.ColourID)
        Assert.Equal(1, border.xcalc)
        Assert.Equal(-250.0F, border.x(1))
        Assert.Contains(Layouts(0).item, Function(it) it.typ = eFileTopic.layGraph)
        Assert.Contains(Layouts(0).item, Function(it) it.typ = eFileTopic.layLegend)
    End Sub

    <Fact>
    Public Sub GraphTemplateRoundTripReturnsTheNewTemplate()
        Dim root As String = Fresh()
        Dim ds As Integer = LoadExample(root)
        Dim g As Integer = MakeGraph(ds, 1, 3)
        Graph(g).Name = "Height and volume"
        Graph(g).TitleText = "Growth" & vbCrLf & "[DataSource]"
        File.WriteAllText(root & "Test.grt", txtGraphTemplate(Graph(g)))

        ' The template saved from entry 0 loads as a new entry, 1, even though an equal template
        ' is already loaded.
        Dim id As Integer = LoadGraphTemplate(root, "Test.grt")

        Assert.Equal(1, id)
        With Graph(id)
            Assert.Equal("Height and volume", .Name)
            ' The title's line break survives being written to the tab-separated template text and
            ' read back.
            Assert.Equal("Growth" & vbCrLf & "[DataSource]", .TitleText)
            Assert.Equal(Graph(g).GraphType, .GraphType)
            Assert.Equal(2, .SerThm.Length)
            Assert.Equal(1, .SerThm(0).YColID)
            Assert.Equal(3, .SerThm(1).YColID)
            ' Column series have no theme column.
            Assert.All(.SerThm, Sub(s) Assert.Equal(-1, s.ThemeColID))
            ' The second series takes Line2: MakeGraph passes each series' position to AddTheme.
            Assert.Equal(LookupColourID("Line2"), .SerThm(1).ColorID)
            Assert.Equal(Graph(g).Axes.Length, .Axes.Length)
        End With
    End Sub

    <Fact>
    Public Sub SavedDataSourceReadsBack()
        Dim root As String = Fresh()
        Dim ds As Integer = LoadExample(root)
        Dim g As Integer = MakeGraph(ds, 1, 2)
        ' This file is not a .gph, so it passes False, where FreshWithSavedGraph passes True; the
        ' loop below then checks all five columns.
        File.WriteAllText(root & "Growth-Copy.tdt", txtSaveDataSource(DataSource(ds), Graph(g), False))

        Dim id As Integer = LoadDataSource(root, "Growth-Copy.tdt")

        Assert.Equal(1, id)
        Assert.Equal(DataSource(ds).AppTypeID, DataSource(id).AppTypeID)
        Assert.Equal(DataSource(ds).RowAmt, DataSource(id).RowAmt)
        Assert.Equal(DataSource(ds).RunInfo, DataSource(id).RunInfo)
        For c As Integer = 0 To 4
            ' Rows run from 0 to RowAmt inclusive.
            For r As Integer = 0 To DataSource(ds).RowAmt
                Assert.Equal(DataSource(ds).Data(c, r), DataSource(id).Data(c, r))
            Next
        Next
    End Sub

    <Fact>
    Public Sub LoadingTheSameFileAgainReusesItsEntry()
        Dim root As String = Fresh()
        Assert.Equal(0, LoadExample(root))
        ' The second load of the same path and name returns the existing index; the header check
        ' shows its text was not added a second time.
        Assert.Equal(0, LoadExample(root))
        Assert.Single(DataSource)
        Assert.Equal("Example plot measurements" & vbCrLf, DataSource(0).Header)
    End Sub

    <Fact>
    Public Sub TemplateWithoutItsAppTypeLeavesTheListsAsTheyWere()
        Dim root As String = Fresh()
        Dim ds As Integer = LoadExample(root)
        MakeGraph(ds, 1)
        ' A template that names an AppType for which no file exists.
        File.WriteAllText(root & "Lost.grt", "*Graph" & vbCrLf & "AppType" & vbTab & "Missing" & vbCrLf)
        Dim shown As Func(Of String) = CloseNextDialog()

        ' The result is the error code's value, not an index, and neither list gains an entry.
        Assert.Equal(CInt(eErrorCodes.colFileNotAvailable), LoadGraphTemplate(root, "Lost.grt"))
        Assert.NotNull(shown())
        Assert.Single(DataSource)
        Assert.Single(Graph)
    End Sub

    <Fact>
    Public Sub MissingDataFileIsReportedNotRetriedForever()
        Dim root As String = Fresh()
        Dim shown As Func(Of String) = CloseNextDialog()
        ' CloseNextDialog answers one modal window only, so a second report would stay open and
        ' the test would hang.
        Assert.Equal(-1, LoadDataSource(root, "Growth-Moved.tdt"))
        Assert.NotNull(shown())
        Assert.Empty(DataSource)
    End Sub

    <Fact>
    Public Sub GraphFileOpensAsOneDataSourceAndItsTemplate()
        Dim root As String = FreshWithSavedGraph("Plot.gph", 1, 3)

        ' As tsOpenGraph_Click opens a .gph: the data source, then the template from the same file.
        Dim ds As Integer = LoadDataSource(root, "Plot.gph")
        ' The template is read from the same .gph after its data source, and each list ends with
        ' exactly one entry.
        Dim id As Integer = LoadGraphTemplate(root, "Plot.gph")

        Assert.Same(DataSource(ds), Assert.Single(DataSource))
        Assert.Same(Graph(id), Assert.Single(Graph))
        Assert.Equal("Plot", Graph(id).Name)
        Assert.Equal(DataSource(ds).AppTypeID, Graph(id).AppTypeID)
        Assert.Equal(New Integer() {1, 3}, Graph(id).SerThm.Select(Function(s) s.YColID).ToArray())
        ' The file holds the graph's columns only: Age (X), Height and Volume.
        Assert.Equal(New Integer() {10, 10, 0, 10, 0}, DataSource(ds).ColImported)
        Assert.Equal(19.6, DataSource(ds).Data(1, 3), 3)
        ' Volume, column 3, is among the columns in the file, so its values are read back.
        Assert.Equal(300.0, DataSource(ds).Data(3, 3))
    End Sub

    <Fact>
    Public Sub AutoLoadTemplateComesWithTheFirstDataSourceOfItsAppType()
        Dim root As String = FreshWithSavedGraph("AutoLoad/Growth/Heights.grt", 1)
        ' Fresh puts the program and temp folders in root as well: here only the user folder has it.
        pathProg = root & "prog/" : pathTemp = pathProg
        File.Copy(root & "Growth-Plot1.tdt", root & "Growth-Plot2.tdt")
        Assert.Empty(Graph)

        ' Loading the first Growth source brings in AutoLoad/Growth/Heights.grt from the user
        ' folder.
        Dim ds As Integer = LoadExample(root)

        Dim auto As clsGraph = Assert.Single(Graph)
        Assert.Equal("Heights", auto.Name)
        Assert.Equal("Heights.grt", auto.FileName)
        Assert.Equal(DataSource(ds).AppTypeID, auto.AppTypeID)
        Assert.Equal(1, Assert.Single(auto.SerThm).YColID)
        ' A second source of the same AppType does not load the template again.
        LoadDataSource(root, "Growth-Plot2.tdt")
        Assert.Single(Graph)
    End Sub
End Class
