Imports System.Drawing
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program keeps its data in modPLOTSY's globals: each test starts them afresh, with the user,
''' temp and program folders in a new folder that holds the shipped examples, style.txt and layout.
''' </summary>
Friend Module TestSupport

    Friend Function Fresh() As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "plotsy-test-" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(root)
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        For Each f As String In Directory.GetFiles(Path.Combine(bin, "examples"))
            File.Copy(f, root & Path.GetFileName(f))
        Next
        For Each f As String In New String() {"style.txt", "Standard.lay"}
            File.Copy(Path.Combine(bin, f), root & f)
        Next
        pathUser = root : pathTemp = root : pathProg = root
        ' The main window's start and close would open and delete the .tdt files in the temp
        ' folder it picks (/tmp/Plotsy), where other Plotsy runs on the machine hand files over.
        OnLoadOpenFiles = False : OnLoadDeleteTemp = False : OnExitDeleteTemp = False
        ' The recent list starts empty, under a key of the tests' own: the program's key holds the
        ' user's list.
        PlotsyCurUserKey = "Software\Plotsy tests"
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(PlotsyCurUserKey, False)
        DataSource = {} : curDataSource = {} : Graph = {} : glbGraphID = -1
        AppInfo = {} : Colours = {} : Fonts = {} : LineStyle = {} : Layouts = {} : curLayoutID = -1
        ' Page Setup changes the page size; the program starts with landscape Letter.
        PageWidth = 11000 : PageHeight = 8500
        ' Closing a main window disposes its page bitmaps in pc but leaves them there for the next.
        ReDim pc(3)
        LoadStyles(root, "style.txt")
        LoadLayout(root, "Standard.lay")
        Return root
    End Function

    ''' <summary>
    ''' Shows the main window as the program does: its default instance, which modPLOTSY and the
    ''' dialogs call. Call it before loading data, as at the program's start.
    ''' </summary>
    Friend Function MainWindow() As frmPLOTSY
        Dim frm As frmPLOTSY = Plotsy.My.MyProject.Forms.frmPLOTSY
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' Lists the loaded data sources on the main window and selects the given ones, as clicks in
    ''' the list do: the selection draws the page.
    ''' </summary>
    Friend Sub SelectSources(ByVal frm As frmPLOTSY, ByVal ParamArray ids() As Integer)
        frm.lstDataSource.DataSource = DataSource
        For Each id As Integer In ids
            frm.lstDataSource.SetSelected(id, True)
        Next
    End Sub

    ''' <summary>
    ''' The colours (ARGB) on the main window's picture inside the plot area (CL.drw) of screen
    ''' page i; none when that page is not shown.
    ''' </summary>
    Friend Function PlotColours(ByVal frm As frmPLOTSY, ByVal page As Integer) As HashSet(Of Integer)
        Dim seen As New HashSet(Of Integer)
        If Not pc(page).Visible Then Return seen
        Dim bmp As Bitmap = DirectCast(frm.picGraph.Image, Bitmap)
        Dim x0 As Integer = pc(page).Left + CInt(CL.drw.x / CL.scale)
        Dim y0 As Integer = pc(page).Top + CInt(CL.drw.y / CL.scale)
        For x As Integer = x0 To x0 + CInt(CL.drw.wd / CL.scale) - 1
            For y As Integer = y0 To y0 + CInt(CL.drw.ht / CL.scale) - 1
                seen.Add(bmp.GetPixel(x, y).ToArgb())
            Next
        Next
        Return seen
    End Function

    ''' <summary>
    ''' Starts afresh with the main window shown and two data sources loaded: the example and a
    ''' copy of it, Growth-Plot2.tdt.
    ''' </summary>
    Friend Function MainWindowWithTwoSources() As frmPLOTSY
        Dim root As String = Fresh()
        File.Copy(root & "Growth-Plot1.tdt", root & "Growth-Plot2.tdt")
        Dim frm As frmPLOTSY = MainWindow()
        LoadExample(root)
        LoadDataSource(root, "Growth-Plot2.tdt")
        Return frm
    End Function

    ''' <summary>
    ''' Starts afresh with the main window showing the example data source (index 0), selected and
    ''' drawn through a template with Height and Diameter as series.
    ''' </summary>
    Friend Function MainWindowWithExampleGraph() As frmPLOTSY
        Dim root As String = Fresh()
        Dim frm As frmPLOTSY = MainWindow()
        MakeGraph(LoadExample(root), 1, 2)
        SelectSources(frm, 0)
        Return frm
    End Function

    ''' <summary>Loads the shipped example data source and returns its index.</summary>
    Friend Function LoadExample(ByVal root As String) As Integer
        Return LoadDataSource(root, "Growth-Plot1.tdt")
    End Function

    ''' <summary>
    ''' Makes a graph template for a loaded data source the way New Graph does, with the given
    ''' columns chosen as series (what SelectSeries does on OK), and returns its index.
    ''' </summary>
    Friend Function MakeGraph(ByVal dsID As Integer, ByVal ParamArray colIDs() As Integer) As Integer
        Dim ds As clsDataSource = DataSource(dsID)
        Dim id As Integer = NewGraph(ds.ViewColStr, ds.AppTypeID)
        SetGraphDefaults(id, ds.GraphXAxisColID, ds.GraphThemeColID)
        ReDim Graph(id).SerThm(colIDs.GetUpperBound(0))
        For i As Integer = 0 To colIDs.GetUpperBound(0)
            Graph(id).SerThm(i) = New clsSerThm
            AddTheme(Graph(id).SerThm(i), Graph(id).GraphType, ds.AppTypeID, -1, colIDs(i), i)
        Next
        SetYAxis(Graph(id))
        RemoveUnusedYAxis(Graph(id))
        Return id
    End Function

    ''' <summary>
    ''' Makes a bar graph of a loaded data source: a Cluster row for each given column, then a Bar
    ''' row for each given age (theme column Age), as SelectThemeRow orders them; the rows are put
    ''' on Y axes as there. Returns its index.
    ''' </summary>
    Friend Function MakeBarGraph(ByVal dsID As Integer, ByVal colIDs() As Integer, ByVal ages() As String) As Integer
        Dim id As Integer = MakeGraph(dsID)
        With Graph(id)
            .GraphType = eGraphType.BarSeries
            ReDim .SerThm(colIDs.Length + ages.Length - 1)
            For i As Integer = 0 To .SerThm.GetUpperBound(0)
                .SerThm(i) = New clsSerThm
                If i < colIDs.Length Then
                    AddTheme(.SerThm(i), .GraphType, .AppTypeID, -1, colIDs(i), i)
                Else
                    AddTheme(.SerThm(i), .GraphType, .AppTypeID, 0, .defYAxisColID, i)
                    .SerThm(i).ThemeString = ages(i - colIDs.Length)
                End If
            Next
        End With
        SetYAxis(Graph(id))
        RemoveUnusedYAxis(Graph(id))
        Return id
    End Function

    ''' <summary>
    ''' Starts afresh with one file, name (a path under the new folder), as the program saves it: a
    ''' template of the example, named after the file, with the given columns as series, and for a
    ''' .gph the data source after it as Save Graph writes it (the graph's columns only). Returns
    ''' the new folder; the lists are empty again.
    ''' </summary>
    Friend Function FreshWithSavedGraph(ByVal name As String, ByVal ParamArray colIDs() As Integer) As String
        Dim root As String = Fresh()
        Dim ds As Integer = LoadExample(root)
        Dim g As Integer = MakeGraph(ds, colIDs)
        Graph(g).Name = Path.GetFileNameWithoutExtension(name)
        Dim text As String = txtGraphTemplate(Graph(g))
        If name.EndsWith(".gph") Then text &= vbCrLf & txtSaveDataSource(DataSource(ds), Graph(g), True)
        root = Fresh()
        Directory.CreateDirectory(Path.GetDirectoryName(root & name))
        File.WriteAllText(root & name, text)
        Return root
    End Function

    ''' <summary>
    ''' Closes the next modal window (a MessageBox or dialog) that the code under test opens, and
    ''' returns a function that gives the text that window showed. A setup, if given, runs on that
    ''' window first (to set its controls, or to press its own button); the window is then closed
    ''' with result. Windows already showing modally when it is called are passed over, so a setup
    ''' can call it for the window that comes next.
    ''' </summary>
    Friend Function CloseNextDialog(Optional ByVal result As DialogResult = DialogResult.OK,
                                    Optional ByVal setup As Action(Of Form) = Nothing) As Func(Of String)
        Dim seen As String = Nothing
        Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
        Dim showing As New List(Of Form)
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible Then showing.Add(f)
        Next
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal AndAlso Not showing.Contains(f) Then
                                       seen = f.Text
                                       For Each c As Control In f.Controls
                                           seen &= " " & c.Text
                                       Next
                                       t.Stop()
                                       If setup IsNot Nothing Then setup(f)
                                       f.DialogResult = result
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Return Function() seen
    End Function
End Module
