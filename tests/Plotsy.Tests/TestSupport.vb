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
        DataSource = {} : curDataSource = {} : Graph = {} : glbGraphID = -1
        AppInfo = {} : Colours = {} : Fonts = {} : LineStyle = {} : Layouts = {} : curLayoutID = -1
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
