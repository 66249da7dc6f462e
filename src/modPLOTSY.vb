' Holds the shared tables of a plotting program (styles, app types, data sources, graph templates,
' layouts) and the code that loads, links and saves them. Every reader skips apostrophe lines,
' switches topic on a leading asterisk and splits other lines at tabs. Option Compare Text makes
' the = and Select Case matches on headings and names ignore case. A data source or template names
' its app type, which LoadColumns loads once; loading it also auto-loads that type's templates.
' Graphs keep style and column names, and LookupGraphIDs resolves them to table indexes, so styles
' and app types must load first.
Option Compare Text

Imports System
Imports System.IO
Imports System.IO.Path
Imports System.IO.File
Imports System.IO.DriveInfo

Module modPLOTSY

    ''' <summary>
    ''' Marker stored in Data for a missing value. LoadDataSource writes it for a "--" field and for
    ''' any number below it, and ExportASCII turns it back into "--". Because numbers are clamped at
    ''' this value, it is the smallest value a numeric cell can hold.
    ''' </summary>
    Friend Const BADVAL As Double = -100000000.0
    ''' <summary>
    ''' Shared page layout. CalcGraphLayout reads its grp rectangle and writes the title, axis and
    ''' drawing rectangles and the scales for the chosen output mode.
    ''' </summary>
    Friend CL As typCalcLayout 'Holds layout settings for drawing
    ''' <summary>
    ''' Data arrays start with row bound 350, giving 351 rows, and grow 50 rows at a time when a
    ''' data file has more. DefaultRowInc also serves as the 50-pixel left offset for item names in
    ''' the owner-drawn lists.
    ''' </summary>
    Private Const DefaultRowAmt As Integer = 350
    Private Const DefaultRowInc As Integer = 50

    Friend VersionDate As Date = CDate("March 30, 2010")
    Friend VersionType As String = "Beta "

#Region "Enumerations"
    Public Enum eDisplayMode
        Full = 1
        Horizontal = 2
        Vertical = 3
        Four = 4
        Overlay = 5
        UpDown = 6
    End Enum
    Public Enum eSelMode
        none = 0
        column = 1
        theme = 2
    End Enum
    ''' <summary>
    ''' Bit flags: a point shape is one shape bit combined with the outline (1) and filled (2) bits.
    ''' AddTheme builds 3 + 2^(s+2), so s = 0 gives 7 (outline, filled, circle) and s = 1 gives 11
    ''' (outline, filled, square). MakeShape clears the two low bits before choosing the outline.
    ''' </summary>
    Public Enum eShape
        outline = 1
        filled = 2
        circle = 4
        square = 8
        diamond = 16
        triangle = 32
        star4 = 64
        star5 = 128
        star6 = 256
        star8 = 512
        plus = 1024
        x = 2048
        font = 4096
    End Enum
    ''' <summary>
    ''' Flags combined with Or. AddTheme sets Visible together with Line, Point or Bar, and
    ''' templates store the combined number.
    ''' </summary>
    Public Enum eSeriesType
        Visible = 1
        Point = 2
        Line = 4
        Area = 8
        Bar = 16
    End Enum
    Public Enum eUnits
        Metric = 1
        Imperial = 0
    End Enum
    ''' <summary>
    ''' oldColumnID and oldThemeID only come from series rows in older template files.
    ''' LoadGraphTemplate turns them into Cluster or Bar for bar graphs.
    ''' </summary>
    Public Enum eSeriesKind
        none = -1 : Series = 0 : Bar = 1 : Cluster = 2 : oldColumnID = 3 : oldThemeID = 4
    End Enum
    Public Enum eGraphType
        RecordID = 0
        LinearXAxis = 1
        BarSeries = 2
        oldMap = 3
    End Enum
    ''' <summary>
    ''' Topic codes used by all the file readers. Each reader maps its own asterisk headings to a
    ''' subset, and the parsers only compare the values for equality.
    ''' </summary>
    Public Enum eFileTopic
        none = 0
        datAppType = 1
        datXAxisColID = 45
        datHeader = 2
        datInfo = 3
        datColID = 4
        datData = 5
        datViewInfo = 6
        colHeader = 10
        colColumn = 11
        colGroup = 12
        styColor = 20 : styFont = 21 : styLineType = 22
        layBorder = 30 : layHeader = 31 : layFooter = 32
        layGraph = 33 : layLegend = 34 : layTable = 35
        grpGraph = 40 : grpSeries = 41 : grpHeadFoot = 42
        grpAxis = 43 : grpNotes = 44
    End Enum
    Public Enum eErrorCodes
        colFileNotAvailable = -2
    End Enum

    ''' <summary>
    ''' Flags for parts to redraw. All is &amp;H3FF, the sum of Layout through Table (1 + 2 + ... +
    ''' 512 = 1023), so DataSelect and Zoom are outside it; YAxis and Series name two-flag
    ''' combinations.
    ''' </summary>
    Public Enum eRedraw
        Layout = 1
        Header = 2
        Footer = 4
        Title = 8
        Xaxis = 16
        Y1axis = 32
        Y2axis = 64
        Graph = 128
        Legend = 256
        Table = 512
        DataSelect = 1024
        Zoom = 2048
        None = 0
        All = &H3FF
        YAxis = Y1axis Or Y2axis
        Series = Graph Or Legend
    End Enum

    ''' <summary>
    ''' Output target for CalcGraphLayout. Printer sets drawing and text scale to 1, emf sets both
    ''' to 10, and screen leaves the scales to the main form's setup call.
    ''' </summary>
    Friend Enum eMode
        screen = 0
        printer = 1
        emf = 2
    End Enum
    Friend Enum eCalcPos
        none = 0
        start = 1
        wd = 2
    End Enum

#End Region
#Region "Structures"

    ''' <summary>
    ''' Rectangles of one page as CalcGraphLayout lays them out: grp is the graph pane on the paper,
    ''' and title, ax, ay1, ay2 and drw are carved out of it.
    ''' </summary>
    Public Structure typCalcLayout
        'Main items for Plot sheet
        Public paperWd As Single    'Full width of paper
        Public paperHT As Single    'Full height of paper
        Public grp As typPos        'Graph area on paper
        Public lgd As typPos             'Legend area
        Public hdr As typPos             'Header area
        Public ftr As typPos             'Footer area
        Public table As typPos           'Table area
        Public border() As typPos        'Random border areas
        'Subitems for main graph
        Public title As typPos           'Title area at top of graph
        Public ax As typPos              'X Axis area on bottom of graph pane
        Public ay1 As typPos             'Y1 Axis area on left side of graph
        Public ay2 As typPos             'Y2 Axis area on right side of graph
        Public drw As typPos             'Drawing area of actual graph canvas
        'Layout info
        Public GraphOnly As Boolean
        Public scale As Single        'Overall screen scale factor
        Public txtscl As Single       'Scale for text (normaly = 1)
    End Structure
    ''' <summary>
    ''' One layout file loaded by LoadLayout, with one item per known heading in file order.
    ''' </summary>
    Public Structure typLayout
        Dim filename As String              'Filename of loaded layout
        Dim path As String                  'Path to layout
        Dim name As String                  'Name from filename.
        Dim item() As typLayoutItem
    End Structure
    ''' <summary>
    ''' One element of a layout file. LoadLayout sizes x and y to three entries and fills entries 0
    ''' and 1 from its X and Y lines. xcalc and ycalc take 0, 1 or 2 for near, mid and far, and the
    ''' two style ID fields stay -1 until a Colour or LineStyle line is read.
    ''' </summary>
    Public Structure typLayoutItem
        Dim typ As eFileTopic
        Dim x() As Single   'Position as a percent of paper size
        Dim xcalc As Integer 'Positioning method 0=Near, 1=Mid, 2=far from reference point
        Dim y() As Single
        Dim ycalc As Integer
        Dim LineStyleID As Integer 'Line style to use
        Dim LineStyle As String
        Dim ColourID As Integer
        Dim Colour As String
        Dim ID As Integer
    End Structure
    ''' <summary>
    ''' Everything loaded for one app type by LoadColumns. Col, Lookup and the columns of every data
    ''' source of this type share one index: Lookup(i) holds the words seen in Col(i), and an empty
    ''' word list marks column i as numeric.
    ''' </summary>
    Public Structure typAppInfo

        'Application type info
        Dim AppType As String
        Dim File As String          'Name of appType.tcl
        Dim Path As String          'Path to appType.tcl
        Dim Units As eUnits
        Dim ColGroup() As typColGroup
        Dim ColHeader() As typColHeader
        Dim Col() As typCol

        'Data lookup values
        Dim Lookup() As typLookup
    End Structure
    Public Structure typColHeader
        Dim id As Integer
        Dim desc As String
    End Structure
    ''' <summary>
    ''' A named set of columns from the .tcl GROUPS topic. Range "-1" sets useTIPSYCustomColumns and
    ''' leaves ColID empty; any other range is expanded into ColID.
    ''' </summary>
    Public Structure typColGroup
        Dim name As String
        Dim Range As String
        Dim ColID() As Integer
        Dim Sorted As Boolean
        Dim useTIPSYCustomColumns As Boolean
        ''' <summary>
        ''' The ToString overrides in these structures and classes return the name, which is what
        ''' list and combo boxes display when the items themselves are added to them.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure
    Public Structure typCol
        Dim id As Integer
        Dim name As String
        Dim MetricImperial As String
        Dim units As String
        Dim decPlaces As Integer
        Dim desc As String
        Dim width As Integer
        Dim headerID As Integer
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure
    ''' <summary>
    ''' Word list for one column. A cell of such a column stores the index of its word in Words, and
    ''' Count(i) counts the cells given word i in the data sources loaded so far.
    ''' </summary>
    Structure typLookup
        Dim Words() As String
        Dim Count() As Integer
        Dim WordsAdded As Boolean
    End Structure
    Public Structure typGraphType
        Dim name As String
        Dim eType As eGraphType
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure
    Public Structure typSeriesType
        Dim name As String
        Dim eType As eSeriesType
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure
    Public Structure typColor
        Dim name As String
        Dim colour As Color
        Dim InputCode As String
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure
    Public Structure typFont
        Dim name As String
        Dim fnt As Font
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure

    ''' <summary>
    ''' LineTypeID is cast to System.Drawing.Drawing2D.DashStyle when drawn, and Thickness counts
    ''' tenths of a pixel there. DrawItemLineStyle uses Thickness \ 10, so 30 gives a 3-pixel pen.
    ''' </summary>
    Public Structure typLineStyle
        Dim name As String
        Dim Thickness As Integer
        Dim LineTypeID As Integer       'Always Cint(LineTypename) (eDashStyle) ie. Solid=0 ... custom=6
        Dim LineTypename As String 'Solid, Dash, Dot, DasDot, DashDotDot(5), Custom, None
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure
    Public Structure typPic
        Dim Left As Integer
        Dim Top As Integer
        Dim Width As Integer
        Dim Height As Integer
        Dim Visible As Boolean
        Dim bt As Bitmap
        Dim gr As Graphics
    End Structure
    ''' <summary>
    ''' Rectangle in page units. y grows downward: the X axis band is placed at the pane's y + ht
    ''' minus its own height.
    ''' </summary>
    Public Structure typPos
        Dim x As Single 'x position in dots
        Dim y As Single 'y position in dots
        Dim wd As Single 'Width
        Dim ht As Single 'Height
        Dim ItemID As Integer
    End Structure
#End Region
#Region "Classes"
    ''' <summary>
    ''' One loaded data file. Data is indexed (app-type column, row), with file columns placed
    ''' through ColOrder. ColAmt and RowAmt are upper bounds, and ColImported(c) counts values
    ''' stored in column c, so zero marks a column the file did not supply.
    ''' </summary>
    Friend Class clsDataSource
        Friend curGraphTemplateID As Integer
        Friend Name As String
        Friend Header As String
        Friend AppType As String
        Friend AppTypeID As Integer
        Friend GraphMetric As Boolean
        Friend GraphXAxisColID As Integer
        Friend GraphThemeColID As Integer
        Friend ViewTitle As String
        Friend ViewName As String
        Friend ViewColStr As String
        Friend ViewColumns() As Integer
        Friend Filename As String
        Friend Path As String
        Friend SavedOn As Date
        Friend RunInfo() As String
        Friend ColAmt As Integer
        Friend RowAmt As Integer
        Friend ColOrder() As Integer
        Friend ColImported() As Integer
        Friend Data(,) As Double

        ''' <summary>
        ''' Display name: Name if set, else ViewTitle, else the file name with a leading "AppType-"
        ''' removed. For AppType "X" and Filename "X-Run2" it returns "Run2"; a file name without
        ''' that prefix is returned whole.
        ''' </summary>
        Public Overrides Function ToString() As String
            If Name = "" Then
                If ViewTitle = "" Then
                    If Filename.StartsWith(AppType & "-") Then
                        Return Filename.Substring(AppType.Length + 1)
                    End If
                    Return Filename
                End If
                Return ViewTitle
            End If
            Return Name
        End Function
    End Class

    ''' <summary>
    ''' One row of a graph's series list. ThemeColID -1 makes it a column series of YColID;
    ''' otherwise ThemeString holds the theme word or words it stands for. Each style is kept as a
    ''' name, which templates store, and an index that LookupGraphIDs resolves. YAxisID counts Y
    ''' axes from 0, so the row belongs to Axes(YAxisID + 1).
    ''' </summary>
    Friend Class clsSerThm
        Friend NameWithFields As String
        Friend Units As String
        Friend SeriesKind As eSeriesKind
        Friend YColID As Integer
        Friend YColName As String
        Friend ThemeColID As Integer
        Friend ThemeColName As String
        Friend ThemeString As String
        Friend SeriesType As eSeriesType
        Friend LineType As String
        Friend LineTypeID As Integer
        Friend Color As String
        Friend ColorID As Integer
        Friend ShapeType As eShape
        Friend ShapeSize As Integer
        Friend ShapeFillColor As String
        Friend ShapeFillColorID As Integer
        Friend ShapeOutColor As String
        Friend ShapeOutColorID As Integer
        Friend YAxisID As Integer

        Public Overrides Function ToString() As String
            Return NameWithFields
        End Function
        ''' <summary>
        ''' MemberwiseClone copies every field. All of them are strings, numbers or enums, so later
        ''' assignments to the copy's fields leave the original unchanged.
        ''' </summary>
        Public Function Clone() As clsSerThm
            Return CType(MemberwiseClone(), clsSerThm)
        End Function
    End Class

    ''' <summary>
    ''' Settings for one axis. In a graph's Axes array, index 0 is the X axis and 1 onward the Y
    ''' axes. calcUnits holds computed units; SetYAxis sets it to "*" to mark a Y axis no series
    ''' uses, and RemoveUnusedYAxis removes axes by that mark.
    ''' </summary>
    Public Class clsAxis
        Friend AxisSize As Integer
        Friend OverrideScale As Integer
        Friend min As Single
        Friend max As Single
        Friend inc As Single
        Friend LockXAxis As Integer
        Friend calcName As String
        Friend calcUnits As String
        Friend calcMin As Double
        Friend calcMax As Double
        Friend calcInc As Double
        Friend calcFmt As String
        Friend calcScale As Double
        Friend TitleSize As Integer
        Friend TitleText As String
        Friend TitleFont As String
        Friend TitleFontID As Integer
        Friend TitleColour As String
        Friend TitleColourID As Integer
        Friend ScaleFont As String
        Friend ScaleFontID As Integer
        Friend ScaleRotation As Integer
        Friend ScaleColour As String
        Friend ScaleColourID As Integer
        Friend ScaleFormat As String
        Friend ScaleDivisorDesc As String
        Friend ScaleDivisorUser As Double
        Friend ScaleDivisorCalc As Double
        Friend TicColour As String
        Friend TicColourID As Integer
        Friend TicLineType As String
        Friend TicLineTypeID As Integer
        Friend TicSizeLeft As Integer
        Friend TicSizeRight As Integer
        Friend TicMinor As Integer
        Friend TicMinorColour As String
        Friend TicMinorColourID As Integer
        Friend TicMinorLineType As String
        Friend TicMinorLineTypeID As Integer
        Friend TicMinorSizeLeft As Integer
        Friend TicMinorSizeRight As Integer
        Friend GridOn As Integer
        Friend GridColour As String
        Friend GridColourID As Integer
        Friend GridLineType As String
        Friend GridLineTypeID As Integer
        Friend GridZeroColour As String
        Friend GridZeroColourID As Integer
        Friend GridZeroLineType As String
        Friend GridZeroLineTypeID As Integer

        ''' <summary>
        ''' Same memberwise copy as clsSerThm.Clone; every field is a string or a value type.
        ''' </summary>
        Public Function Clone() As clsAxis
            Return CType(MemberwiseClone(), clsAxis)
        End Function
    End Class

    Public Class clsHeadFoot
        Friend Location As Integer
        Friend isFooter As Boolean
        Friend font As String
        Friend colour As String
        Friend text As String
    End Class

    ''' <summary>
    ''' A graph template: style names with their resolved indexes, title text with [..] fields, the
    ''' X, default Y and theme column choices, and the Axes and SerThm arrays, tied together by each
    ''' series' YAxisID.
    ''' </summary>
    Public Class clsGraph
        Friend Name As String
        Friend FileName As String
        Friend Path As String
        Friend SavedOn As Date
        Friend OrderUsed As Long
        Friend AppType As String
        Friend AppTypeID As Integer
        Friend ViewName As String
        Friend ViewColStr As String
        Friend GraphType As eGraphType
        Friend BackgroundColour As String
        Friend BackgroundColourID As Integer
        Friend FrameColour As String
        Friend FrameColourID As Integer
        Friend FrameLineType As String
        Friend FrameLineTypeID As Integer
        Friend TitleText As String
        Friend TitleFont As String
        Friend TitleFontID As Integer
        Friend TitleColour As String
        Friend TitleColourID As Integer
        Friend TitleSize As Integer
        Friend HeadFoot() As clsHeadFoot
        Friend LegendFont As String
        Friend LegendFontID As Integer
        Friend LegendColour As String
        Friend LegendColourID As Integer
        Friend LegendTitleFont As String
        Friend LegendTitleFontID As Integer
        Friend LegendTitleColour As String
        Friend LegendTitleColourID As Integer
        Friend XAxisColname As String
        Friend defYAxisColname As String
        Friend defThemeColname As String
        Friend XAxisColID As Integer
        Friend defYAxisColID As Integer
        Friend defThemeColID As Integer
        Friend NewThemeWordsAdded As Boolean
        ''' <summary>
        ''' Starting as empty arrays lets loops up to GetUpperBound(0) run zero times, since the
        ''' bound of an empty array is -1.
        ''' </summary>
        Friend Axes() As clsAxis = {}
        Friend SerThm() As clsSerThm = {}

        ''' <summary>
        ''' An unnamed graph is shown by the first line of its title, with [DataSource] dropped and
        ''' the other fields filled. The default title "[Y1Axis] [Y2Axis] vs [XAxis]" + CrLf +
        ''' "[DataSource]" therefore yields only the axis part. Splitting at Cr leaves any Lf at the
        ''' start of the later pieces, not on the first.
        ''' </summary>
        Public Overrides Function ToString() As String
            If Name = "" Then
                Return UpdateGraphFields(TitleText.Split(ControlChars.Cr)(0).Replace("[DataSource]", "").Trim, Me)
            End If
            Return Name
        End Function
        ''' <summary>
        ''' Deep copy of the series and axis lists. MemberwiseClone alone would leave the copy and
        ''' the original sharing both arrays, so each array is re-created and every element cloned.
        ''' Edits to one graph's series or axes then do not reach the other.
        ''' </summary>
        Public Function Clone() As clsGraph
            Dim copy As clsGraph = CType(MemberwiseClone(), clsGraph)
            ReDim copy.SerThm(SerThm.GetUpperBound(0))
            Dim i As Integer, j As Integer
            For i = 0 To SerThm.GetUpperBound(0)
                copy.SerThm(i) = SerThm(i).Clone
            Next
            ReDim copy.Axes(Axes.GetUpperBound(0))
            For j = 0 To Axes.GetUpperBound(0)
                copy.Axes(j) = Axes(j).Clone
            Next
            Return copy
        End Function
    End Class
#End Region

    Friend scl As Double = 1.0 'General Scaling factor

    ''' <summary>
    ''' Global tables that every style, app-type and layout ID indexes into. This module only
    ''' appends to them, so an index stays valid once handed out. The lookups return 0 for unknown
    ''' names, which makes entry 0 of each style table the fallback.
    ''' </summary>
    Friend GraphType() As typGraphType = {}
    Friend AppInfo() As typAppInfo = {}
    Friend Colours() As typColor = {}
    Friend Fonts() As typFont = {}
    Friend LineStyle() As typLineStyle = {}
    Friend Layouts() As typLayout = {}

    Friend SeriesTypes() As typSeriesType = {}
    Friend StylesDirty As Boolean = False

    Friend PageWidth As Integer = 11000
    Friend PageHeight As Integer = 8500
    Friend Appname As String = "Plotsy"
    Friend PlotsyCurUserKey As String = "Software\Ministry of Forests\Plotsy"
    Friend pathTemp As String = ""
    Friend pathUser As String = ""
    Friend pathProg As String = ""
    ''' <summary>
    ''' Index into Layouts, -1 for none; CalcGraphLayout returns at once when given -1.
    ''' </summary>
    Friend curLayoutID As Integer = -1

#Region "Field Functions"
    ''' <summary>
    ''' Shows frmInput with val preselected. val changes only when the dialog returns OK; otherwise
    ''' Cancelled becomes True. It is never set to False here, so the caller must start it at False.
    ''' </summary>
    Friend Sub gInputBox(ByVal text As String, ByVal title As String, ByRef val As String, ByRef Cancelled As Boolean)
        Dim frm As New frmInput
        frm.Text = text
        frm.txtText.Text = val
        frm.txtText.SelectAll()
        frm.lblTitle.Text = title
        If frm.ShowDialog = DialogResult.OK Then
            val = frm.txtText.Text
        Else
            Cancelled = True
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Replaces [DataSource] with the display names of all given sources joined by ", ": sources
    ''' shown as "A" and "B" give "A, B". The last two characters are cut to drop the final
    ''' separator, so the array must hold at least one source whenever the text contains the field.
    ''' IndexOf and Replace are case-sensitive .NET calls, unlike = under Option Compare Text.
    ''' </summary>
    Friend Function UpdateDataSourceFields(ByVal txt As String, ByVal tmpDataSource() As clsDataSource) As String
        If txt.IndexOf("[DataSource]") <> -1 Then
            Dim names As String = ""
            For Each ds As clsDataSource In tmpDataSource
                names = names & ds.ToString & ", "
            Next
            names = names.Remove(names.Length - 2, 2)
            txt = txt.Replace("[DataSource]", names)
        End If
        Return txt
    End Function
    ''' <summary>
    ''' Fills a series' name template. [ColName] gets the Y column name. [ThemeCol] and [ThemeStr]
    ''' get the theme column's name and the theme string only when the series has a theme column; in
    ''' a column series those two fields stay as literal text.
    ''' </summary>
    Friend Function UpdateSeriesName(ByVal glbGraph As clsGraph, ByVal curSeries As clsSerThm, ByVal curDataSourceID As Integer) As String
        Dim name As String = curSeries.NameWithFields
        If name.IndexOf("[ColName]") <> -1 Then
            name = name.Replace("[ColName]", curSeries.YColName)
        End If
        If curSeries.ThemeColID <> -1 Then
            If name.IndexOf("[ThemeCol]") <> -1 Then
                name = name.Replace("[ThemeCol]", AppInfo(glbGraph.AppTypeID).Col(curSeries.ThemeColID).name)
            End If
            If name.IndexOf("[ThemeStr]") <> -1 Then
                name = name.Replace("[ThemeStr]", curSeries.ThemeString)
            End If
        End If
        Return name
    End Function
    ''' <summary>
    ''' Expands graph-wide fields. [Graph] is the name, and [XAxis], [Y1Axis] and [Y2Axis] are full
    ''' axis titles from GetAxisTitle, empty for a missing axis. For each axis index i the loop
    ''' builds prefix X for 0 and Yi otherwise, replacing [XSeries], [Y1Unit] and so on. The final
    ''' loop collapses the doubled spaces left behind: with no Y2 axis, "[Y1Axis] [Y2Axis] vs
    ''' [XAxis]" becomes "Height (m) vs Age".
    ''' </summary>
    Friend Function UpdateGraphFields(ByVal txt As String, ByVal curGraph As clsGraph) As String
        If txt.IndexOf("[Graph]") <> -1 Then
            txt = txt.Replace("[Graph]", curGraph.Name)
        End If
        If txt.IndexOf("[XAxis]") <> -1 Then
            txt = txt.Replace("[XAxis]", GetAxisTitle(curGraph, 0))
        End If
        If txt.IndexOf("[Y1Axis]") <> -1 Then
            txt = txt.Replace("[Y1Axis]", GetAxisTitle(curGraph, 1))
        End If
        If txt.IndexOf("[Y2Axis]") <> -1 Then
            txt = txt.Replace("[Y2Axis]", GetAxisTitle(curGraph, 2))
        End If
        Dim i As Integer
        Dim t As String
        For i = 0 To curGraph.Axes.GetUpperBound(0)
            t = "X"
            If i > 0 Then
                t = "Y" & i.ToString
            End If
            If txt.IndexOf("[" & t & "Series]") <> -1 Then
                txt = txt.Replace("[" & t & "Series]", GetSeriesTitle(curGraph, i))
            End If
            If txt.IndexOf("[" & t & "Unit]") <> -1 Then
                txt = txt.Replace("[" & t & "Unit]", GetSeriesUnit(curGraph, i))
            End If
        Next
        Do While txt.Contains("  ")
            txt = txt.Replace("  ", " ")
        Loop
        Return txt
    End Function
    ''' <summary>
    ''' Builds the unit suffix for an axis title. Axis 0 takes the X column's units, with none for
    ''' RecordID graphs or without an X column. For a Y axis, units starts as "*" for nothing seen,
    ''' takes the first series' units, and becomes "?" once two series on that axis disagree. Two
    ''' series in m give "(m)", m and ft give "(?)", with ScaleDivisorDesc appended inside the
    ''' brackets. An empty result returns "" without brackets.
    ''' </summary>
    Friend Function GetSeriesUnit(ByRef curGraph As clsGraph, ByVal AxisID As Integer) As String
        Dim units As String = ""
        Dim i As Integer
        With curGraph
            If .AppTypeID = -1 Then Return ""
            If AxisID = 0 Then
                If curGraph.GraphType = eGraphType.RecordID Then
                    units = ""
                ElseIf .XAxisColID = -1 Then
                    units = ""
                Else
                    units = AppInfo(.AppTypeID).Col(.XAxisColID).units
                End If
            Else
                units = "*"
                For i = 0 To .SerThm.GetUpperBound(0)
                    If .SerThm(i).YAxisID = AxisID - 1 Then
                        If units = "*" Then units = .SerThm(i).Units
                        If units <> .SerThm(i).Units Then units = "?"
                    End If
                Next
            End If
        End With
        If units = "*" Then units = ""
        If units = "" Then Return ""
        Return "(" & units & curGraph.Axes(AxisID).ScaleDivisorDesc & ")"
    End Function
    ''' <summary>
    ''' Expands one axis' own TitleText, replacing only that axis' Series and Unit fields; axis 1's
    ''' default "[Y1Series] [Y1Unit]" becomes e.g. "Height (m)". An index past the end of Axes gives
    ''' "", which is how UpdateGraphFields empties [Y2Axis] on a graph with one Y axis.
    ''' </summary>
    Friend Function GetAxisTitle(ByRef curGraph As clsGraph, ByVal AxisID As Integer) As String
        Dim t As String = "X"
        If AxisID > 0 Then
            t = "Y" & AxisID.ToString
        End If
        If AxisID > curGraph.Axes.GetUpperBound(0) Then Return ""
        Dim serField As String = "[" & t & "Series]"
        Dim unitField As String = "[" & t & "Unit]"
        Dim title As String = curGraph.Axes(AxisID).TitleText
        If title.IndexOf(serField) <> -1 Then
            title = title.Replace(serField, GetSeriesTitle(curGraph, AxisID))
        End If
        If title.IndexOf(unitField) <> -1 Then
            title = title.Replace(unitField, GetSeriesUnit(curGraph, AxisID))
        End If
        Do While title.Contains("  ")
            title = title.Replace("  ", " ")
        Loop
        Return title
    End Function
    ''' <summary>
    ''' Names the series on an axis. The X axis gets its column name, or "Row Number" without an X
    ''' column. For a Y axis, each non-Bar series on it is named through UpdateSeriesName. The
    ''' running title is cut to its words found in the next name, stopping at the first missing
    ''' word: "Volume Total" then "Volume Net" gives "Volume". The test is containment, not
    ''' position, so "Net Volume" then "Volume Net" keeps both words. "*" means no series yet and
    ''' ends as "".
    ''' </summary>
    Friend Function GetSeriesTitle(ByRef curGraph As clsGraph, ByVal AxisID As Integer) As String
        Dim title As String = ""
        Dim i As Integer
        Dim serName As String
        Dim words() As String
        Dim common As String
        Dim w As Integer
        With curGraph
            If .AppTypeID = -1 Then Return ""
            If AxisID = 0 Then
                If .XAxisColID = -1 Then
                    title = "Row Number"
                Else
                    title = AppInfo(.AppTypeID).Col(.XAxisColID).name
                End If
            Else
                title = "*"
                For i = 0 To .SerThm.GetUpperBound(0)
                    If .SerThm(i).SeriesKind <> eSeriesKind.Bar AndAlso .SerThm(i).YAxisID = AxisID - 1 Then
                        ' The added spaces make Contains test whole words: " Vol " does not match
                        ' inside " Volume ".
                        serName = " " & UpdateSeriesName(curGraph, .SerThm(i), 0) & " "
                        If title = "*" Then
                            title = serName.Trim
                        Else
                            'Keep only the leading words that all series names share
                            words = title.Split(" "c)
                            common = ""
                            For w = 0 To words.GetUpperBound(0)
                                If words(w) <> "" Then
                                    If Not serName.Contains(" " & words(w) & " ") Then Exit For
                                    common = common & words(w) & " "
                                End If
                            Next
                            title = common.Trim
                        End If
                    End If
                Next
            End If
        End With
        If title = "*" Then title = ""
        Return title
    End Function
    ''' <summary>
    ''' Two upper-case hex digits per channel. Hex gives the digits, PadLeft pads to two with spaces
    ''' and the spaces become zeros, so (255, 8, 0) gives "FF0800". Values above 255 give more than
    ''' two digits, and the result is then longer than six.
    ''' </summary>
    Friend Function RGBtoHex(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer) As String
        Return (Hex(r).PadLeft(2) & Hex(g).PadLeft(2) & Hex(b).PadLeft(2)).Replace(" ", "0")
    End Function
    ''' <summary>
    ''' Parses "#RRGGBB" or "RRGGBB" into an opaque colour: "#1A2B3C" gives 26, 43, 60. Any other
    ''' length gives black, and six characters that are not hex digits make Convert.ToInt32 throw.
    ''' </summary>
    Friend Function HexToColor(ByVal hx As String) As Color
        hx = hx.Replace("#", "").Trim
        If hx.Length = 6 Then
            Dim r As Integer = Convert.ToInt32(hx.Substring(0, 2), 16)
            Dim g As Integer = Convert.ToInt32(hx.Substring(2, 2), 16)
            Dim b As Integer = Convert.ToInt32(hx.Substring(4, 2), 16)
            Return Color.FromArgb(255, r, g, b)
        End If
        Return Color.Black
    End Function
    ''' <summary>
    ''' Index of the app type in AppInfo, or -1. The = follows Option Compare Text, so the match
    ''' ignores case.
    ''' </summary>
    Friend Function LookupAppTypeID(ByVal AppType As String) As Integer
        Dim i As Integer
        For i = 0 To AppInfo.GetUpperBound(0)
            If AppInfo(i).AppType = AppType Then
                Return i
            End If
        Next
        Return -1
    End Function
#End Region

#Region "Loading Functions"
    Friend grpID As Integer = 0
    Friend pc(3) As typPic

    ''' <summary>
    ''' Returns the index into DataSource, -1 when the file cannot be read, or -2 when the AppType
    ''' file cannot be found.
    ''' </summary>
    Friend Function LoadDataSource(ByVal path As String, ByVal Filename As String) As Integer

        ' Loads one data file into DataSource and returns its index. The file is read, retrying
        ' while another program holds it, and the slot for this path and name is found or appended
        ' and cleared; the lines are then parsed by topic. *AppType has to come before *ColID,
        ' *Data and *View, which use the AppTypeID, ColOrder and Data array it sets up. Problems
        ' with single lines are collected in tmp and shown once at the end; they do not stop the
        ' load.
        Dim file() As String = Nothing
        Dim tmp As String = ""

        'Check if file in use by another program (ie. Excel)
        Dim tries As Integer = 0
        ' Up to five reads with 200 ms pauses between them, so a locked file gets about 800 ms
        ' before the message and the -1 return.
        While 1 = 1
            Try
                tries += 1
                file = ReadAllLines(path & Filename)
                Exit While
            Catch ex As Exception
                ' A file still being written by another program gets a few more tries.
                If tries >= 5 Then
                    MessageBox.Show("The Data Source could not be read: " & path & Filename & vbCrLf & ex.Message)
                    Return -1
                End If
                System.Threading.Thread.Sleep(200)
            End Try
        End While


        Dim i As Integer
        Dim topic As eFileTopic = eFileTopic.none
        Dim line As String
        Dim fld() As String
        Dim j As Integer
        Dim CurSource As Integer = -1

        Dim num As Integer
        Dim k As Integer
        Dim value As Double
        Dim word As String
        Dim w As Integer

        Dim found As Boolean
        Dim typ As Integer

        ' A source is identified by its folder and its cleaned file name minus the last four
        ' characters (the extension with its dot). Reloading the same file refills the existing
        ' slot, so its index stays the same for other code; a new file gets a new slot at the end.
        For i = 0 To DataSource.GetUpperBound(0)
            If DataSource(i).Filename = FixFilename(Filename.Remove(Filename.Length - 4, 4)) And DataSource(i).Path = path Then
                CurSource = i
                Exit For
            End If
        Next
        If CurSource = -1 Then
            ReDim Preserve DataSource(DataSource.GetUpperBound(0) + 1)
            DataSource(DataSource.GetUpperBound(0)) = New clsDataSource
            CurSource = DataSource.GetUpperBound(0)
        End If

        With DataSource(CurSource)

            ' A reused slot still holds the previous load's values, so the view, header and run
            ' lists and the column choices are cleared before parsing. ReDim to -1 leaves empty
            ' arrays whose bound is -1.
            ReDim .RunInfo(-1)
            ReDim .ViewColumns(-1)
            .Header = ""
            .ViewTitle = ""
            .ViewColStr = ""
            .curGraphTemplateID = -1
            .GraphXAxisColID = -1
            .GraphThemeColID = -1

            .SavedOn = GetLastWriteTime(path & Filename)
            .Path = path
            .Filename = FixFilename(Filename.Remove(Filename.Length - 4, 4))
            k = .Filename.IndexOf("-"c) 'Since the name always must start with "AppType-" this will get rid of it

            For j = 0 To file.GetUpperBound(0)
                line = file(j).Trim
                If line <> "" Then
                    ' The first character picks the line type. Select Case on strings follows
                    ' Option Compare Text, so "*data" and "*Data" both start the data topic.
                    Select Case line.Substring(0, 1)
                        Case "'"
                        Case "*"
                            Select Case line
                                Case "*AppType" : topic = eFileTopic.datAppType
                                Case "*XAxisColID" : topic = eFileTopic.datXAxisColID
                                Case "*Run" : topic = eFileTopic.datInfo
                                Case "*Header" : topic = eFileTopic.datHeader
                                Case "*Data" : topic = eFileTopic.datData
                                Case "*ColID" : topic = eFileTopic.datColID
                                Case "*View" : topic = eFileTopic.datViewInfo

                                ' Sections that belong to templates and style files are skipped:
                                ' topic none makes every following line fall through until the
                                ' next heading.
                                Case "*Graph", "*Series", "*HeadFoot", "*Notes", "*Axis", "*Columns"
                                    topic = eFileTopic.none

                                Case "*colours", "*fonts", "*linetypes"
                                    topic = eFileTopic.none

                                Case Else
                                    tmp = tmp & "TOPIC not found:" & line & vbCrLf
                                    topic = eFileTopic.none
                            End Select
                        Case Else
                            Select Case topic
                                Case eFileTopic.datViewInfo
                                    ' View lines are Name, Title, Columns, ThemeColID or
                                    ' XAxisColID, a tab and a value. Columns is a comma list of
                                    ' column indexes checked against the app type's column bound.
                                    ' For "1,5,x" with columns 0 to 3, 1 is kept, 5 is reported
                                    ' and x is ignored, leaving ViewColStr "1,".
                                    fld = line.Split(ControlChars.Tab)
                                    Select Case fld(0)
                                        Case "Name" : .ViewName = fld(1)
                                        Case "Title" : .ViewTitle = fld(1)
                                        Case "Columns"
                                            For num = 0 To fld(1).Split(","c).GetUpperBound(0)
                                                If IsNumeric(fld(1).Split(","c)(num)) Then
                                                    typ = CInt(fld(1).Split(","c)(num))
                                                    If typ > AppInfo(.AppTypeID).Col.GetUpperBound(0) Then
                                                        tmp = tmp & "Invalid column ID in View: " & fld(1).Split(","c)(num) & vbCrLf
                                                        typ = 0 'RowNumber = 0
                                                    Else
                                                        ReDim Preserve .ViewColumns(.ViewColumns.GetUpperBound(0) + 1)
                                                        .ViewColumns(.ViewColumns.GetUpperBound(0)) = typ
                                                        .ViewColStr += typ.ToString & ","
                                                    End If
                                                End If
                                            Next
                                        Case "ThemeColID"
                                            If IsNumeric(fld(1).Trim) Then
                                                .GraphThemeColID = CInt(fld(1).Trim)
                                            End If
                                        ' The X column is put in front of ViewColStr. With
                                        ' XAxisColID 2 and Columns "1,3", the string ends as
                                        ' "2,1,3," whichever of the two lines comes first.
                                        Case "XAxisColID"
                                            If IsNumeric(fld(1).Trim) Then
                                                .GraphXAxisColID = CInt(fld(1).Trim)
                                                .ViewColStr = .GraphXAxisColID.ToString("0") & "," & .ViewColStr
                                            End If
                                    End Select
                                Case eFileTopic.datAppType
                                    ' LoadColumns returns the app type's index, loading its .tcl
                                    ' file the first time. On failure the last DataSource element
                                    ' is dropped and colFileNotAvailable (-2) is returned without
                                    ' showing the collected line errors.
                                    .AppTypeID = LoadColumns(path, line)
                                    If .AppTypeID < 0 Then
                                        ReDim Preserve DataSource(DataSource.GetUpperBound(0) - 1)
                                        MessageBox.Show("AppType file could not be found: " & line)
                                        Return eErrorCodes.colFileNotAvailable
                                    End If
                                    .AppType = AppInfo(.AppTypeID).AppType

                                    ' ColAmt is the upper bound of the app type's columns, so
                                    ' ColImported, ColOrder and Data's first dimension get one
                                    ' slot per column, and Data gets rows 0 to DefaultRowAmt.
                                    ' ColOrder starts as the identity, so a file without *ColID
                                    ' has its columns in app-type order.
                                    .ColAmt = AppInfo(.AppTypeID).Col.GetUpperBound(0)
                                    .RowAmt = -1 'This gets incremented by datData topic
                                    ReDim .ColImported(.ColAmt)
                                    ReDim .ColOrder(.ColAmt)
                                    ReDim .Data(.ColAmt, DefaultRowAmt) 'Add DefaultRowAmt blank rows
                                    For k = 0 To .ColImported.GetUpperBound(0)
                                        .ColImported(k) = 0
                                        .ColOrder(k) = k
                                    Next
                                ' Each numeric line sets the X column; with several lines, the
                                ' last one wins.
                                Case eFileTopic.datXAxisColID
                                    If IsNumeric(line.Trim) Then
                                        .GraphXAxisColID = CInt(line.Trim)
                                    End If
                                Case eFileTopic.datColID
                                    'This gets used to match Excel column order to Plotsy's column order.
                                    'The column IDs loaded here are the column numbers from Plotsy not the order in the current file...confusing
                                    fld = line.Split(ControlChars.Tab)
                                    ' Field i of the *ColID line names the app column that file
                                    ' column i goes to: "3\t0\t7" sends file columns 0, 1 and 2
                                    ' into columns 3, 0 and 7. An ID outside 0 to ColAmt sets -1,
                                    ' and the data loop then skips that file column. A non-numeric
                                    ' field leaves that position's identity mapping.
                                    For i = 0 To fld.GetUpperBound(0)
                                        If IsNumeric(fld(i)) Then
                                            typ = CInt(fld(i)) 'Plotsy column position
                                            If typ >= 0 And typ <= .ColOrder.GetUpperBound(0) Then
                                                .ColOrder(i) = typ
                                            Else
                                                'Invalid column ID: # (typ) in column number: (i)
                                                .ColOrder(i) = -1
                                                tmp = tmp & "Invalid column ID: " & fld(i) & " in column number: " & i.ToString & vbCrLf
                                            End If
                                        End If
                                    Next
                                Case eFileTopic.datData
                                    ' Each data line is one row. When RowAmt passes the row bound,
                                    ' the array grows by DefaultRowInc: the row with index 351
                                    ' raises the bound from 350 to 400. ReDim Preserve may only
                                    ' change the last dimension, which is why rows are the second
                                    ' index.
                                    .RowAmt += 1 'Increment row counter
                                    If .RowAmt > .Data.GetUpperBound(1) Then
                                        ReDim Preserve .Data(.ColAmt, .Data.GetUpperBound(1) + DefaultRowInc)
                                    End If
                                    fld = line.Split(ControlChars.Tab)
                                    ' Fields beyond the last app column are ignored. App columns
                                    ' beyond the last field keep the 0 a new array slot starts
                                    ' with.
                                    For i = 0 To Math.Min(fld.GetUpperBound(0), .ColOrder.GetUpperBound(0))
                                        If .ColOrder(i) <> -1 Then
                                            ' A cell goes one of three ways. "--" in a column
                                            ' without words stores BADVAL. A number in such a
                                            ' column is stored, with anything below BADVAL clamped
                                            ' to it. Anything else goes to the word branch, so the
                                            ' first text in a word-less column starts its word
                                            ' list, and after that every value in the column,
                                            ' numeric or not, is looked up as a word.
                                            If fld(i) = "--" AndAlso AppInfo(.AppTypeID).Lookup(.ColOrder(i)).Words.GetUpperBound(0) = -1 Then
                                                'Mixed numeric and lookups
                                                .Data(.ColOrder(i), .RowAmt) = BADVAL
                                                .ColImported(.ColOrder(i)) += 1
                                            ElseIf IsNumeric(fld(i)) AndAlso AppInfo(.AppTypeID).Lookup(.ColOrder(i)).Words.GetUpperBound(0) = -1 Then
                                                'Normal numeric item
                                                value = CDbl(fld(i))
                                                If value < BADVAL Then
                                                    .Data(.ColOrder(i), .RowAmt) = BADVAL
                                                Else
                                                    .Data(.ColOrder(i), .RowAmt) = value
                                                End If
                                                .ColImported(.ColOrder(i)) += 1
                                            Else 'Old reference file...lookup values
                                                typ = -1
                                                word = fld(i).Trim
                                                For w = 0 To AppInfo(.AppTypeID).Lookup(.ColOrder(i)).Words.GetUpperBound(0)
                                                    If String.Equals(word, AppInfo(.AppTypeID).Lookup(.ColOrder(i)).Words(w), StringComparison.OrdinalIgnoreCase) Then
                                                        typ = w
                                                        Exit For
                                                    End If
                                                Next
                                                ' A word seen for the first time is appended to the
                                                ' column's list with count 0, which the increment
                                                ' below raises to 1. Each word's count thus grows by
                                                ' one for every cell that stores it.
                                                If typ = -1 Then 'Add word to lookups
                                                    typ = AppInfo(.AppTypeID).Lookup(.ColOrder(i)).Words.GetUpperBound(0) + 1
                                                    ReDim Preserve AppInfo(.AppTypeID).Lookup(.ColOrder(i)).Words(typ)
                                                    ReDim Preserve AppInfo(.AppTypeID).Lookup(.ColOrder(i)).Count(typ)
                                                    AppInfo(.AppTypeID).Lookup(.ColOrder(i)).Words(typ) = word
                                                    AppInfo(.AppTypeID).Lookup(.ColOrder(i)).Count(typ) = 0
                                                    'check if new word is part of existing themes and create warnings
                                                    For k = 0 To Graph.GetUpperBound(0) 'check all graphs
                                                        ' For each graph, found records whether the new word
                                                        ' appears in the ThemeString of any of its series on
                                                        ' this column. ThemeString is split at commas,
                                                        ' semicolons and colons and compared ignoring case.
                                                        ' A graph whose default theme column is this one but
                                                        ' whose series don't name the word gets
                                                        ' NewThemeWordsAdded; themes "A, B" with new word
                                                        ' "C" set it.
                                                        found = False
                                                        For num = 0 To Graph(k).SerThm.GetUpperBound(0)
                                                            If Graph(k).SerThm(num).ThemeColID = .ColOrder(i) Then 'is this series using the theme lookups?
                                                                For Each tmpStrn As String In Graph(k).SerThm(num).ThemeString.Split(","c, ";"c, ":"c)
                                                                    'If the current word in the data is in the theme set a local marker variable is true
                                                                    If String.Equals(word, tmpStrn.Trim, StringComparison.OrdinalIgnoreCase) Then
                                                                        found = True
                                                                    End If
                                                                Next
                                                            End If
                                                        Next
                                                        If found = False AndAlso Graph(k).defThemeColID = .ColOrder(i) Then 'This is the current theme but the word isn't part of it
                                                            Graph(k).NewThemeWordsAdded = True
                                                        End If
                                                    Next
                                                End If
                                                ' The stored cell value is the word's index, so a
                                                ' word column holds 0, 1, 2 ... as Doubles, and the
                                                ' word is read back through Words.
                                                AppInfo(.AppTypeID).Lookup(.ColOrder(i)).Count(typ) += 1
                                                .Data(.ColOrder(i), .RowAmt) = typ
                                                .ColImported(.ColOrder(i)) += 1
                                            End If
                                        End If
                                    Next
                                ' A run line is split at colons and rejoined with "|": "Site:
                                ' North: 2" is stored as "Site|North|2".
                                Case eFileTopic.datInfo
                                    ReDim Preserve .RunInfo(.RunInfo.GetUpperBound(0) + 1)
                                    fld = line.Split(":"c)
                                    .RunInfo(.RunInfo.GetUpperBound(0)) = fld(0).Trim
                                    For i = 1 To fld.GetUpperBound(0)
                                        .RunInfo(.RunInfo.GetUpperBound(0)) &= "|" & fld(i).Trim
                                    Next
                                ' Header lines are kept trimmed, each followed by CrLf, and
                                ' txtSaveDataSource writes Header back as one block.
                                Case eFileTopic.datHeader
                                    .Header &= line & vbCrLf
                            End Select
                    End Select
                End If
            Next j

            'remove extra space
            ReDim Preserve .Data(.ColAmt, .RowAmt)
        End With


        ' Line errors do not fail the load: they are shown together and the index is still
        ' returned.
        If tmp <> "" Then
            MessageBox.Show("The following errors occured opening the Data Source: " _
                            & vbCrLf & path & Filename & vbCrLf & vbCrLf & tmp, "Error Opening Data Source", _
                            MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If


        '***** Finished *******
        Return CurSource


    End Function
    ''' <summary>
    ''' Returns the AppInfo index for an app type. It reuses an entry with the same name (ignoring
    ''' case), or finds AppType.tcl and appends a new entry, returning -1 if no folder has it. The
    ''' new entry's AppType is set before parsing, so auto-loaded templates naming this type get
    ''' this index back instead of loading the file again. The file's colour, font and line type
    ''' topics go into the global style tables.
    ''' </summary>
    Private Function LoadColumns(ByVal path As String, ByVal AppType As String) As Integer

        'Loads column info for 1 appType into AppInfo()
        'The type file is searched for in path, then in the order temp -> user -> program

        Dim j As Integer
        Dim tclFile As String
        Dim AppID As Integer = -1

        For j = 0 To AppInfo.GetUpperBound(0)
            If AppInfo(j).AppType = AppType Then
                Return j
            End If
        Next

        Dim tPath As String = ""
        tclFile = AppType & ".tcl"
        ' The first folder holding the file wins; each test also requires that no earlier folder
        ' matched.
        If tPath = "" AndAlso File.Exists(path & tclFile) Then tPath = path
        If tPath = "" AndAlso File.Exists(pathTemp & tclFile) Then tPath = pathTemp
        If tPath = "" AndAlso File.Exists(pathUser & tclFile) Then tPath = pathUser
        If tPath = "" AndAlso File.Exists(pathProg & tclFile) Then tPath = pathProg
        If tPath = "" Then
            Return AppID 'Not found
        Else
            'Assign an AppType ID to the application.  This is created when the first time that it is loaded
            'and remains the same for all Graphs/sheets that use the AppType.
            ReDim Preserve AppInfo(AppInfo.GetUpperBound(0) + 1)
            AppID = AppInfo.GetUpperBound(0)

            With AppInfo(AppID)
                ReDim .Col(-1)
                ReDim .ColGroup(-1)
                ReDim .ColHeader(-1)
                .AppType = AppType
                .File = tclFile
                .Path = tPath

                'get info and load into arrays
                Dim tabfile() As String = ReadAllLines(.Path & .File)
                Dim topic As eFileTopic = eFileTopic.none
                Dim num As Integer
                Dim i As Integer
                Dim line As String
                Dim ColInfo() As String
                For num = 0 To tabfile.GetUpperBound(0)
                    line = tabfile(num).Trim
                    If line <> "" Then
                        Select Case line.Substring(0, 1)
                            Case "'"
                            Case "*" 'New Topic
                                Select Case line
                                    Case "*COLORS", "*COLOURS" : topic = eFileTopic.styColor
                                    Case "*FONTS" : topic = eFileTopic.styFont
                                    Case "*LINETYPES" : topic = eFileTopic.styLineType
                                    Case "*HEADERS" : topic = eFileTopic.colHeader
                                    Case "*COLUMNS" : topic = eFileTopic.colColumn
                                    Case "*GROUPS" : topic = eFileTopic.colGroup
                                    Case Else
                                        MessageBox.Show("TOPIC not found:" & line)
                                        topic = eFileTopic.none
                                End Select
                            Case Else
                                'Process Item depending on TOPIC
                                ColInfo = line.Split(ControlChars.Tab)
                                Select Case topic
                                    Case eFileTopic.colColumn
                                        ' Column, header and group lines need at least two tab
                                        ' fields; shorter lines are skipped.
                                        If ColInfo.GetUpperBound(0) < 1 Then Continue For
                                        ReDim Preserve .Col(.Col.GetUpperBound(0) + 1)
                                        i = .Col.GetUpperBound(0)
                                        ' Col(i) is addressed by its position i in the file, the
                                        ' index used for Data, Lookup and ColOrder. id is the
                                        ' number written in the first field. SelectSeries matches
                                        ' series by comparing YColID with id, so the two agree
                                        ' when the file numbers its columns 0, 1, 2 ... in order.
                                        If IsNumeric(ColInfo(0).Trim) Then .Col(i).id = CInt(ColInfo(0))
                                        .Col(i).name = ColInfo(1).Trim
                                        ' Defaults for missing trailing fields: no units, width 5,
                                        ' one decimal and header 0. Each optional field below
                                        ' replaces its default only when present and, for the
                                        ' numeric ones, when numeric.
                                        .Col(i).units = ""
                                        .Col(i).width = 5
                                        .Col(i).decPlaces = 1
                                        .Col(i).headerID = 0
                                        '(0=unit number)(1=Column name)(2=units)(3=decimals to show)(4=Description)(5=Width)(6=Headercode)
                                        If ColInfo.GetUpperBound(0) >= 2 Then .Col(i).units = ColInfo(2).Trim
                                        If ColInfo.GetUpperBound(0) >= 3 AndAlso IsNumeric(ColInfo(3).Trim) Then .Col(i).decPlaces = CInt(ColInfo(3))
                                        If ColInfo.GetUpperBound(0) >= 4 Then .Col(i).desc = ColInfo(4).Trim
                                        If ColInfo.GetUpperBound(0) >= 5 AndAlso IsNumeric(ColInfo(5).Trim) Then .Col(i).width = CInt(ColInfo(5))
                                        If ColInfo.GetUpperBound(0) >= 6 AndAlso IsNumeric(ColInfo(6).Trim) Then .Col(i).headerID = CInt(ColInfo(6))
                                        ' Unit powers are shown as superscripts in names and
                                        ' units: "Volume (m3)" becomes "Volume (m³)".
                                        ' LookupColumnID and saved templates then see the
                                        ' converted names.
                                        .Col(i).name = .Col(i).name.Replace("m3", "m³").Replace("m2", "m²").Replace("ft3", "ft³").Replace("ft2", "ft²")
                                        .Col(i).units = .Col(i).units.Replace("m3", "m³").Replace("m2", "m²").Replace("ft3", "ft³").Replace("ft2", "ft²")
                                    Case eFileTopic.colHeader
                                        If ColInfo.GetUpperBound(0) < 1 Then Continue For
                                        ReDim Preserve .ColHeader(.ColHeader.GetUpperBound(0) + 1)
                                        i = .ColHeader.GetUpperBound(0)
                                        If IsNumeric(ColInfo(0).Trim) Then .ColHeader(i).id = CInt(ColInfo(0))
                                        .ColHeader(i).desc = ColInfo(1).Trim
                                    Case eFileTopic.colGroup
                                        If ColInfo.GetUpperBound(0) < 1 Then Continue For
                                        ReDim Preserve .ColGroup(.ColGroup.GetUpperBound(0) + 1)
                                        i = .ColGroup.GetUpperBound(0)
                                        .ColGroup(i).name = ColInfo(0).Trim
                                        .ColGroup(i).Range = ColInfo(1).Trim
                                        ' Groups are sorted unless a third field is "1".
                                        .ColGroup(i).Sorted = True
                                        If ColInfo.GetUpperBound(0) > 1 Then
                                            Select Case ColInfo(2).Trim
                                                Case "1" : .ColGroup(i).Sorted = False
                                            End Select
                                        End If

                                        'Create array of columns from the range
                                        .ColGroup(i).useTIPSYCustomColumns = False
                                        ReDim .ColGroup(i).ColID(-1)
                                        If .ColGroup(i).Range = "-1" Then
                                            .ColGroup(i).useTIPSYCustomColumns = True
                                        Else
                                            'Create array of columns from the range
                                            Dim RangArray() As String = .ColGroup(i).Range.Split(","c)
                                            ' Range items are single numbers or a-b spans: "1-3,7"
                                            ' gives ColID 1, 2, 3, 7. For a span, k is the next
                                            ' free slot and the array grows by b - a + 1. A single
                                            ' item that is not numeric still takes a slot, holding
                                            ' 0.
                                            For j = 0 To RangArray.GetUpperBound(0)
                                                If RangArray(j).Contains("-") Then
                                                    Dim tmp() As String = RangArray(j).Split("-"c)
                                                    If tmp.GetUpperBound(0) = 1 Then 'Always should be 2
                                                        Dim nums(1) As Integer
                                                        If IsNumeric(tmp(0)) Then nums(0) = CInt(tmp(0))
                                                        If IsNumeric(tmp(1)) Then nums(1) = CInt(tmp(1))
                                                        Dim k As Integer = .ColGroup(i).ColID.GetUpperBound(0) + 1
                                                        Dim r As Integer
                                                        ReDim Preserve .ColGroup(i).ColID(k + nums(1) - nums(0))
                                                        For r = 0 To nums(1) - nums(0)
                                                            .ColGroup(i).ColID(k + r) = nums(0) + r
                                                        Next
                                                    End If
                                                Else
                                                    ReDim Preserve .ColGroup(i).ColID(.ColGroup(i).ColID.GetUpperBound(0) + 1)
                                                    If IsNumeric(RangArray(j)) Then .ColGroup(i).ColID(.ColGroup(i).ColID.GetUpperBound(0)) = CInt(RangArray(j))
                                                End If
                                            Next
                                        End If
                                    ' Style rows in a .tcl file are appended to the same global
                                    ' tables that LoadStyles fills.
                                    Case eFileTopic.styColor
                                        AddColour(ColInfo)
                                    Case eFileTopic.styFont
                                        AddFont(ColInfo)
                                    Case eFileTopic.styLineType
                                        AddLineStyle(ColInfo)
                                End Select
                        End Select
                    End If
                Next
                ' Templates from the AutoLoad folders for this type are loaded as soon as its
                ' columns are read, so their column names can be resolved.
                AutoLoadGraphTemplates(.AppType)
                ' One empty word list per column: every column counts as numeric until
                ' LoadDataSource meets text in it.
                ReDim .Lookup(.Col.GetUpperBound(0))
                For i = 0 To .Lookup.GetUpperBound(0)
                    ReDim .Lookup(i).Words(-1)
                    ReDim .Lookup(i).Count(-1)
                Next
            End With
            Return AppID
        End If

    End Function
    ''' <summary>
    ''' Parses "2,5-7" into 2, 5, 6, 7. j is the last filled index and starts at -1, so the result
    ''' replaces ints from index 0. Each span resizes ints to j + (end - start + 1) and fills the
    ''' slots after j. Items that are neither numbers nor spans of two numbers are skipped, and if
    ''' none parses, ints is left as passed.
    ''' </summary>
    Friend Sub StringToIntList(ByVal str As String, ByRef ints() As Integer)

        'Parse a comma seperated list into ints array
        Dim items() As String = str.Split(","c)
        Dim j As Integer = -1
        Dim tmp() As String
        Dim i As Integer
        For Each item As String In items
            If item.Contains("-") Then
                'Assume that this item is a range of consecutive values
                tmp = item.Split("-"c)
                If IsNumeric(tmp(0)) And IsNumeric(tmp(1)) Then
                    Dim st As Integer = 0
                    Dim ed As Integer = 0
                    If IsNumeric(tmp(0)) Then st = CInt(tmp(0))
                    If IsNumeric(tmp(1)) Then ed = CInt(tmp(1))
                    ReDim Preserve ints(j + ed - st + 1)
                    For i = st To ed
                        ints(j + i - st + 1) = i
                    Next
                    j += ed - st + 1
                End If
            ElseIf IsNumeric(item) Then
                j += 1
                ReDim Preserve ints(j)
                If IsNumeric(item) Then ints(j) = CInt(item)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Loads a style file into Colours, Fonts and LineStyle. Three built-in entries are appended
    ''' first, so when the tables start empty they take index 0, which every Lookup*ID returns for
    ''' an unknown name. Entries are only appended: calling this twice duplicates them, and the
    ''' lookups then find the first entry of a name. A missing file leaves just the built-ins.
    ''' </summary>
    Friend Sub LoadStyles(ByVal path As String, ByVal filename As String)

        StylesDirty = False

        Dim clr() As String = {"Default Colour", "#ff0000"}
        Dim fnt() As String = {"Default Font", "Arial,14,B"}
        Dim ls() As String = {"Default Line Style", "solid,30"}
        AddColour(clr)
        AddFont(fnt)
        AddLineStyle(ls)

        If Not File.Exists(path & filename) Then
            MessageBox.Show("Styles not loaded: " & path & filename, "Error File Missing")
            Exit Sub 'Should exit if the file doesn't exist
        End If
        Dim lines() As String = ReadAllLines(path & filename)
        Dim i As Integer
        Dim eTopic As eFileTopic = eFileTopic.none
        Dim line As String
        Dim fld() As String
        For i = 0 To lines.GetUpperBound(0)
            line = lines(i).Trim
            If line <> "" Then
                Select Case line.Substring(0, 1)
                    Case "'"
                    Case "*" 'New Topic
                        Select Case line
                            Case "*COLORS", "*COLOURS" : eTopic = eFileTopic.styColor
                            Case "*FONTS" : eTopic = eFileTopic.styFont
                            Case "*LINETYPES" : eTopic = eFileTopic.styLineType
                            Case Else : MessageBox.Show("TOPIC not found:" & line) : eTopic = eFileTopic.none
                        End Select
                    Case Else 'Process Item depending on TOPIC
                        fld = line.Split(ControlChars.Tab)
                        Select Case eTopic
                            Case eFileTopic.styColor : AddColour(fld)
                            Case eFileTopic.styFont : AddFont(fld)
                            Case eFileTopic.styLineType : AddLineStyle(fld)
                        End Select
                End Select
            End If
        Next

    End Sub
    ''' <summary>
    ''' Appends a colour from name and code fields. With one field, the name doubles as the code and
    ''' InputCode is "&lt;&gt;", which txtStyles takes as "write the name alone". A code starting
    ''' with "#" is parsed as hex; any other goes to Color.FromName. An empty code adds nothing.
    ''' </summary>
    Private Sub AddColour(ByVal itm() As String)

        Dim colour As String = ""
        If itm.GetUpperBound(0) > 0 Then
            colour = itm(1)
        Else
            colour = itm(0)
        End If
        If colour = "" Then Exit Sub


        ReDim Preserve Colours(Colours.GetUpperBound(0) + 1)
        With Colours(Colours.GetUpperBound(0))
            .name = itm(0)
            'Give InputCode the hex name or misc. visual basic color name
            If itm.GetUpperBound(0) > 0 Then
                .InputCode = itm(1)
            Else
                .InputCode = "<>"
            End If
            If colour.StartsWith("#") Then
                .colour = HexToColor(colour)
            Else
                Try
                    .colour = Color.FromName(colour)
                Catch ex As Exception
                    .name = "ERR - " & .name
                    .colour = Color.Black
                End Try
            End If

        End With
    End Sub
    ''' <summary>
    ''' Appends a font only for a name plus a "family,size,style" field: "Arial,14,B" gives 14-point
    ''' bold Arial. Size 10 is used when the size is missing or not numeric. The style letters add
    ''' FontStyle flags (B 1, I 2, U 4, S 8), so "BI" gives 3. Contains is case-sensitive, so
    ''' lower-case letters are ignored.
    ''' </summary>
    Private Sub AddFont(ByVal itm() As String)
        If itm.GetUpperBound(0) = 1 Then
            ReDim Preserve Fonts(Fonts.GetUpperBound(0) + 1)
            Dim fnt() As String = itm(1).Split(","c)
            Dim fName As String = "Arial"
            Dim fSize As Single = 10
            fName = fnt(0)
            If fnt.GetUpperBound(0) >= 1 AndAlso IsNumeric(fnt(1)) Then fSize = CSng(fnt(1))
            Dim n As Integer = 0
            If fnt.GetUpperBound(0) >= 2 Then
                If fnt(2).Contains("B") Then n += 1
                If fnt(2).Contains("I") Then n += 2
                If fnt(2).Contains("U") Then n += 4
                If fnt(2).Contains("S") Then n += 8
            End If
            With Fonts(Fonts.GetUpperBound(0))
                .name = itm(0)
                .fnt = New Font(fName, fSize, CType(n, FontStyle))
            End With
        End If
    End Sub

    ''' <summary>
    ''' Appends a line style from a name and a "type,thickness" field: "Dash,20" gives LineTypeID 1
    ''' and Thickness 20, and thickness defaults to 10. Select Case follows Option Compare Text, so
    ''' "dash" also matches. An unknown type gives ID 0 and an "ERR - " name, which no longer
    ''' matches lookups by the plain name.
    ''' </summary>
    Private Sub AddLineStyle(ByVal itm() As String)
        If itm.GetUpperBound(0) <> 1 Then Exit Sub

        ReDim Preserve LineStyle(LineStyle.GetUpperBound(0) + 1)
        With LineStyle(LineStyle.GetUpperBound(0))
            .name = itm(0)

            'Solid, Dash, Dot, DasDot, DashDotDot, Custom
            Dim fld() As String = itm(1).Split(","c)
            .LineTypename = fld(0)
            Select Case fld(0)
                Case "Solid" : .LineTypeID = 0
                Case "Dash" : .LineTypeID = 1
                Case "Dot" : .LineTypeID = 2
                Case "DashDot" : .LineTypeID = 3
                Case "DashDotDot" : .LineTypeID = 4
                Case "Custom" : .LineTypeID = 5
                Case Else : .LineTypeID = 0 : .name = "ERR - " & .name
            End Select
            .Thickness = 10
            If fld.GetUpperBound(0) >= 1 AndAlso IsNumeric(fld(1)) Then .Thickness = CInt(fld(1))
        End With
    End Sub
    ''' <summary>
    ''' Appends one page layout from a file. Each known heading starts a new item. X and Y lines
    ''' give the near, mid or far rule and two numbers, e.g. "X\tmid\t10\t90". ID, Colour and
    ''' LineStyle lines fill the rest, the style IDs through the lookups, so an unknown name gives
    ''' 0. Item lines must follow a known heading, since they write into the item it created.
    ''' </summary>
    Friend Sub LoadLayout(ByVal path As String, ByVal filename As String)

        If Not File.Exists(path & filename) Then
            MessageBox.Show("Layout not loaded: " & path & filename, "Error File Missing")
            Exit Sub 'Should exit if the file doesn't exist
        End If
        Dim lines() As String = ReadAllLines(path & filename)
        Dim eTopic As eFileTopic = eFileTopic.none
        Dim line As String
        Dim fld() As String
        Dim itm As Integer = -1
        Dim i As Integer

        'Add to array
        ReDim Preserve Layouts(Layouts.GetUpperBound(0) + 1)
        With Layouts(Layouts.GetUpperBound(0))
            .filename = filename
            .path = path
            ' The name is the file name minus its last four characters, the extension with its
            ' dot.
            .name = filename.Substring(0, .filename.Length - 4)
            ReDim .item(-1)

            For i = 0 To lines.GetUpperBound(0)
                line = lines(i).Trim
                If line <> "" Then
                    Select Case line.Substring(0, 1)
                        Case "'"
                        Case "*" 'New Topic
                            eTopic = eFileTopic.none
                            Select Case line
                                Case "*Border" : eTopic = eFileTopic.layBorder
                                Case "*Header" : eTopic = eFileTopic.layHeader
                                Case "*Footer" : eTopic = eFileTopic.layFooter
                                Case "*Graph" : eTopic = eFileTopic.layGraph
                                Case "*Legend" : eTopic = eFileTopic.layLegend
                                Case "*Table" : eTopic = eFileTopic.layTable
                                Case Else : MessageBox.Show("TOPIC not found:" & line) : eTopic = eFileTopic.none
                            End Select
                            If eTopic <> eFileTopic.none Then
                                itm = .item.GetUpperBound(0) + 1
                                ReDim Preserve .item(itm)
                                ReDim .item(itm).x(2)
                                ReDim .item(itm).y(2)
                                .item(itm).ID = 0
                                .item(itm).LineStyle = ""
                                .item(itm).Colour = ""
                                .item(itm).ColourID = -1
                                .item(itm).LineStyleID = -1
                                .item(itm).typ = eTopic
                            Else
                                itm = -1
                            End If
                        Case Else
                            'Process Item depending on TOPIC
                            fld = line.Split(ControlChars.Tab)
                            Select Case fld(0)
                                Case "X"
                                    Select Case fld(1)
                                        Case "near" : .item(itm).xcalc = 0
                                        Case "mid" : .item(itm).xcalc = 1
                                        Case "far" : .item(itm).xcalc = 2
                                    End Select
                                    .item(itm).x(0) = CSng(fld(2))
                                    .item(itm).x(1) = CSng(fld(3))
                                Case "Y"
                                    Select Case fld(1)
                                        Case "near" : .item(itm).ycalc = 0
                                        Case "mid" : .item(itm).ycalc = 1
                                        Case "far" : .item(itm).ycalc = 2
                                    End Select
                                    .item(itm).y(0) = CSng(fld(2))
                                    .item(itm).y(1) = CSng(fld(3))
                                Case "ID" : If IsNumeric(fld(1)) Then .item(itm).ID = CInt(fld(1))
                                Case "Colour"
                                    If IsNumeric(fld(1)) Then .item(itm).Colour = fld(1)
                                    .item(itm).ColourID = LookupColourID(fld(1))
                                Case "LineStyle"
                                    If IsNumeric(fld(1)) Then .item(itm).LineStyle = fld(1)
                                    .item(itm).LineStyleID = LookupLineStyleID(fld(1))
                            End Select
                    End Select
                End If
            Next
        End With
    End Sub
#End Region
#Region "Set default Values"
    ''' <summary>
    ''' Fills a new graph with default style names and title, and creates a default axis object in
    ''' every existing Axes slot (three after NewGraph). It then sets the X and theme columns and
    ''' calls LookupGraphIDs to turn the names into indexes. The styles must be loaded first, and
    ''' AppTypeID must be valid whenever a column ID is not -1.
    ''' </summary>
    Friend Sub SetGraphDefaults(ByVal ID As Integer, ByVal GraphXAxisColID As Integer, ByVal GraphThemeColID As Integer)

        With Graph(ID)
            .BackgroundColour = "Background"
            .TitleColour = "Text" : .TitleFont = "Title"
            .FrameColour = "Axis" : .FrameLineType = "Axis"
            .TitleSize = 500
            .TitleText = "[Y1Axis] [Y2Axis] vs [XAxis]" & vbCrLf & "[DataSource]"

            .GraphType = eGraphType.LinearXAxis
            .LegendColour = "Text"
            .LegendFont = "Legend"
            .LegendTitleColour = "Text"
            .LegendTitleFont = "LegendTitle"

            Dim j As Integer
            For j = 0 To .Axes.GetUpperBound(0)
                .Axes(j) = New clsAxis
                SetAxisDefaults(.Axes(j), j)
            Next

            .defThemeColID = GraphThemeColID
            If .defThemeColID <> -1 Then .defThemeColname = AppInfo(.AppTypeID).Col(.defThemeColID).name
            .XAxisColID = GraphXAxisColID
            If .XAxisColID <> -1 Then .XAxisColname = AppInfo(.AppTypeID).Col(.XAxisColID).name

            If .GraphType = eGraphType.RecordID Then .XAxisColname = "Record Number"
        End With

        LookupGraphIDs(ID)

    End Sub
    ''' <summary>
    ''' Gives every series with YAxisID -1 a Y axis. The first pass marks each Y axis that no series
    ''' points at with "*". The second pass puts the series on the first Y axis whose calcUnits
    ''' equals its units or is "*" (taking over that empty axis), or else appends a new defaulted
    ''' axis. With X, Y1 "m" and Y2 "*", a series in ft goes to Y2 (YAxisID 1), and a later one in
    ''' kg gets a new Y3. An empty Y1 is taken before a later axis with matching units.
    ''' </summary>
    Friend Sub SetYAxis(ByRef glbgraph As clsGraph)
        'Check Y axis for each series.
        'If the Y Axis does not have a correct ID then
        ' create one or add it to an existing Axes

        Dim i As Integer
        Dim j As Integer
        Dim found As Boolean = False
        For i = 1 To glbgraph.Axes.GetUpperBound(0)
            found = False
            For j = 0 To glbgraph.SerThm.GetUpperBound(0)
                If glbgraph.SerThm(j).YAxisID = i - 1 Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then 'Axes has no items
                glbgraph.Axes(i).calcUnits = "*"
            End If
        Next

        For j = 0 To glbgraph.SerThm.GetUpperBound(0)
            If glbgraph.SerThm(j).YAxisID = -1 Then
                For i = 1 To glbgraph.Axes.GetUpperBound(0) 'Look for an existing axis with the same units
                    If glbgraph.Axes(i).calcUnits = glbgraph.SerThm(j).Units Then
                        glbgraph.SerThm(j).YAxisID = i - 1
                        Exit For
                    ElseIf glbgraph.Axes(i).calcUnits = "*" Then
                        glbgraph.SerThm(j).YAxisID = i - 1
                        glbgraph.Axes(i).calcUnits = glbgraph.SerThm(j).Units
                        Exit For
                    End If
                Next
                If glbgraph.SerThm(j).YAxisID = -1 Then 'Add an axis
                    ReDim Preserve glbgraph.Axes(glbgraph.Axes.GetUpperBound(0) + 1)
                    glbgraph.Axes(glbgraph.Axes.GetUpperBound(0)) = New clsAxis
                    SetAxisDefaults(glbgraph.Axes(glbgraph.Axes.GetUpperBound(0)), glbgraph.Axes.GetUpperBound(0))
                    glbgraph.Axes(glbgraph.Axes.GetUpperBound(0)).calcUnits = glbgraph.SerThm(j).Units
                    glbgraph.SerThm(j).YAxisID = glbgraph.Axes.GetUpperBound(0) - 1
                End If
                ' A new series still on "Line0" gets the line style named after its axis number,
                ' so a series on YAxisID 1 uses "Line2".
                If glbgraph.SerThm(j).LineType = "Line0" Then 'give it a different line type if it is 0
                    glbgraph.SerThm(j).LineType = "Line" & (glbgraph.SerThm(j).YAxisID + 1).ToString("0")
                    glbgraph.SerThm(j).LineTypeID = LookupLineStyleID(glbgraph.SerThm(j).LineType)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Recomputes calcUnits. Axes(0) takes the X column's units, or "RECORDID" without one. Each Y
    ''' axis is cleared and takes its first series' units, or "*n*" when series on it disagree: m
    ''' and ft on YAxisID 0 give "*0*". That marker differs from the bare "*" RemoveUnusedYAxis
    ''' looks for, so a mixed axis is kept. Y axes without series end as "", and series whose
    ''' YAxisID has no axis are ignored.
    ''' </summary>
    Friend Sub CalcUnits(ByRef glbgraph As clsGraph)
        'Scan through Y series and calc units for all Y axis
        With glbgraph
            If .XAxisColID = -1 Then
                .Axes(0).calcUnits = "RECORDID"
            Else
                .Axes(0).calcUnits = AppInfo(.AppTypeID).Col(.XAxisColID).units
            End If
            Dim i As Integer
            For i = 1 To .Axes.GetUpperBound(0)
                .Axes(i).calcUnits = ""
            Next
            For i = 0 To .SerThm.GetUpperBound(0) 'Set units for all used axis
                With .SerThm(i)
                    If .YAxisID > -1 And .YAxisID < glbgraph.Axes.GetUpperBound(0) Then
                        If glbgraph.Axes(.YAxisID + 1).calcUnits = "" Then
                            glbgraph.Axes(.YAxisID + 1).calcUnits = .Units
                        ElseIf glbgraph.Axes(.YAxisID + 1).calcUnits <> .Units Then
                            glbgraph.Axes(.YAxisID + 1).calcUnits = "*" & .YAxisID.ToString("0") & "*"
                        End If
                    End If
                End With
            Next
        End With

    End Sub

    ''' <summary>
    ''' Resets an axis to default style names and zero scale limits, with ScaleDivisorCalc 1 and
    ''' ScaleDivisorUser 0. Its title is made of the axis' own fields: axis 0 gets "[XSeries]
    ''' [XUnit]", axis 2 "[Y2Series] [Y2Unit]". It ends by resolving the names to indexes, which
    ''' gives 0 for any name not yet loaded.
    ''' </summary>
    Friend Sub SetAxisDefaults(ByVal axis As clsAxis, ByVal axisid As Integer)

        With axis
            .OverrideScale = 0
            .ScaleColour = "Text"
            .ScaleFont = "Scale"
            .ScaleFormat = "" 'Default is ""
            .AxisSize = 500
            .GridOn = 0
            .GridColour = "Grid"
            .GridLineType = "Grid"
            .TicSizeLeft = 50
            .TicSizeRight = 50
            .TicLineType = "Tick"
            .TicColour = "Tick"
            .TicMinorLineType = "TickMinor"
            .TicMinorColour = "TickMinor"

            .TitleColour = "Text"
            .TitleFont = "AxisTitle"

            .calcUnits = "" : .calcName = "" : .ScaleDivisorDesc = ""
            .ScaleDivisorCalc = 1 : .ScaleDivisorUser = 0
            .GridZeroColour = "Grid" : .GridZeroLineType = "Grid"
            .inc = 0 : .max = 0 : .min = 0


            Dim t As String = "X"
            If axisid > 0 Then
                t = "Y" & axisid.ToString("0")
            End If
            .TitleText = "[" & t & "Series] [" & t & "Unit]" 'XY1 uses the first series
        End With
        LookupAxisIDs(axis)

    End Sub
    ''' <summary>
    ''' Turns the axis' style names into table indexes; a name not found maps to 0.
    ''' </summary>
    Friend Sub LookupAxisIDs(ByRef axis As clsAxis)
        'Set the ID for the named colours and lineStyles
        With axis
            .ScaleColourID = LookupColourID(.ScaleColour)
            .ScaleFontID = LookupFontID(.ScaleFont)
            .GridColourID = LookupColourID(.GridColour)
            .GridLineTypeID = LookupLineStyleID(.GridLineType)
            .TicLineTypeID = LookupLineStyleID(.TicLineType)
            .TicColourID = LookupColourID(.TicColour)
            .TicMinorColourID = LookupColourID(.TicMinorColour)
            .TicMinorLineTypeID = LookupLineStyleID(.TicMinorLineType)
            .TitleColourID = LookupColourID(.TitleColour)
            .TitleFontID = LookupFontID(.TitleFont)
            .ScaleColourID = LookupColourID(.ScaleColour)
            .ScaleFontID = LookupFontID(.ScaleFont)
            .GridZeroColourID = LookupColourID(.GridZeroColour)
            .GridZeroLineTypeID = LookupLineStyleID(.GridZeroLineType)
        End With
    End Sub
    ''' <summary>
    ''' Sets up a new series row. Bar graphs make it a Bar row when there is a theme column and a
    ''' Cluster row otherwise. Other graphs make a Series, with a line for a column or points for a
    ''' theme. s, the row's position, picks colour "Line" &amp; (s + 1) and shape 3 + 2^(s+2): s = 0
    ''' gives "Line1" and 7, s = 2 gives "Line3" and 19 (diamond). YAxisID stays -1 for SetYAxis,
    ''' and ThemeColID and YColID must be -1 or valid column indexes.
    ''' </summary>
    Friend Sub AddTheme(ByRef SerThm As clsSerThm, ByVal GraphType As eGraphType, ByVal AppTypeID As Integer, _
                        ByVal ThemeColID As Integer, ByVal YColID As Integer, ByVal s As Integer)

        'Adds a theme or column depending on the current graph
        ' ThemeColID = -1 if not defined
        'YcolID = -1 if not defined

        With SerThm
            .ThemeString = "" 'used by popup windows
            'Get Series Kind, Type and name
            .ThemeColID = ThemeColID
            If GraphType = eGraphType.BarSeries Then
                .SeriesType = eSeriesType.Bar Or eSeriesType.Visible
                If ThemeColID <> -1 Then
                    .SeriesKind = eSeriesKind.Bar
                    .NameWithFields = "[ThemeCol] = [ThemeStr]"
                Else
                    .SeriesKind = eSeriesKind.Cluster
                    .NameWithFields = "[ColName]"
                End If
            Else
                .SeriesKind = eSeriesKind.Series
                If ThemeColID = -1 Then
                    'Convert series to column type
                    .SeriesType = eSeriesType.Line Or eSeriesType.Visible
                    .NameWithFields = "[ColName]"
                    .ThemeColName = ""
                Else
                    'Convert column series to a theme
                    .SeriesType = eSeriesType.Point Or eSeriesType.Visible
                    .NameWithFields = "[ThemeStr]"
                    .ThemeColName = AppInfo(AppTypeID).Col(.ThemeColID).name
                End If

            End If

            'Get Column name from the graph 
            .YColID = YColID
            If .YColID = -1 Then
                .YColName = ""
                .Units = ""
            Else
                .YColName = AppInfo(AppTypeID).Col(.YColID).name
                .Units = AppInfo(AppTypeID).Col(.YColID).units
            End If
            .YAxisID = -1    'x = 1st, 2=2nd etc...(visible 1234, touch = 01234 = 1st, 12345 = 2nd)

            'Pick colours from colour selection based on column which is the series id.
            .LineType = "Line1" : .LineTypeID = LookupLineStyleID(.LineType)
            .Color = "Line" & (s + 1).ToString("0")
            .ColorID = LookupColourID(.Color)
            .ShapeFillColor = .Color
            .ShapeFillColorID = LookupColourID(.ShapeFillColor)
            .ShapeOutColor = "Black"
            .ShapeOutColorID = LookupColourID(.ShapeOutColor)

            .ShapeType = CType(CInt(3 + 2 ^ (s + 2)), eShape)
            .ShapeSize = 30

        End With

    End Sub
#End Region
#Region "Saving Routines"
    ''' <summary>
    ''' Writes the style tables in style-file layout: "*colours", "*fonts" and "*linetypes", each
    ''' followed by name-tab-value lines. The readers match headings ignoring case, so LoadStyles
    ''' reads them back. Without a graph, every entry is written. With one, each table gets use
    ''' counts from the graph's resolved IDs, which must therefore be valid indexes, and only used
    ''' entries are written. Index 0, the lookup fallback, is never written.
    ''' </summary>
    Friend Function txtStyles(Optional ByRef curGraph As clsGraph = Nothing) As String

        Dim tmp As String = ""
        Dim fn() As Integer = Nothing
        Dim ls() As Integer = Nothing
        Dim co() As Integer = Nothing
        Dim i As Integer, ser As Integer, k As Integer, n As Integer, m As Integer, ax As Integer
        ReDim fn(Fonts.GetUpperBound(0))
        ReDim ls(LineStyle.GetUpperBound(0))
        ReDim co(Colours.GetUpperBound(0))
        If curGraph IsNot Nothing Then
            'Clear out the fonts color and linestyles and select them for only those that are needed
            For i = 0 To fn.GetUpperBound(0) : fn(i) = 0 : Next
            For i = 0 To co.GetUpperBound(0) : co(i) = 0 : Next
            For i = 0 To ls.GetUpperBound(0) : ls(i) = 0 : Next


            ' Counts every style index the graph, its axes and its series refer to. The counts
            ' only decide what is written, so a style counted twice is still written once.
            With curGraph

                'Check Background BackgroundColour
                co(.BackgroundColourID) += 1
                'FrameColour
                co(.FrameColourID) += 1
                ls(.FrameLineTypeID) += 1
                'TitleFont
                co(.TitleColourID) += 1 : fn(.TitleFontID) += 1
                'Legend
                co(.LegendColourID) += 1 : fn(.LegendFontID) += 1
                'LegendTitle
                co(.LegendTitleColourID) += 1 : fn(.LegendTitleFontID) += 1
                'Axis
                For ax = 0 To .Axes.GetUpperBound(0)
                    With .Axes(ax)
                        'Scale
                        co(.ScaleColourID) += 1 : fn(.ScaleFontID) += 1
                        'Grid
                        co(.GridColourID) += 1 : ls(.GridLineTypeID) += 1
                        'Ticmajor
                        ls(.TicLineTypeID) += 1 : co(.TicColourID) += 1
                        'TicMinor
                        co(.TicMinorColourID) += 1 : ls(.TicMinorLineTypeID) += 1
                        'Title
                        co(.TitleColourID) += 1 : fn(.TitleFontID) += 1
                        'ScaleFont
                        co(.ScaleColourID) += 1 : fn(.ScaleFontID) += 1
                        'GridZero
                        co(.GridZeroColourID) += 1 : ls(.GridZeroLineTypeID) += 1
                    End With
                Next
                'Series
                For ser = 0 To .SerThm.GetUpperBound(0)
                    With .SerThm(ser)
                        ls(.LineTypeID) += 1
                        co(.ColorID) += 1 : co(.ShapeFillColorID) += 1 : co(.ShapeOutColorID) += 1
                    End With
                Next

            End With
        End If

        'Colours
        tmp &= "*colours" & vbCrLf
        For k = 1 To co.GetUpperBound(0)
            If co(k) > 0 Or curGraph Is Nothing Then
                tmp &= Colours(k).name
                ' InputCode "" means the colour was set without a code, so its current RGB is
                ' written as "#RRGGBB". "<>" writes the name alone, matching a one-field row. Any
                ' other code is written as it was read.
                If Colours(k).InputCode = "" Then
                    tmp &= ControlChars.Tab & "#" & RGBtoHex(Colours(k).colour.R, Colours(k).colour.G, Colours(k).colour.B)
                ElseIf Colours(k).InputCode <> "<>" Then
                    tmp &= ControlChars.Tab & Colours(k).InputCode
                End If
                tmp &= vbCrLf
            End If
        Next
        tmp &= vbCrLf


        'Fonts
        tmp &= "*fonts" & vbCrLf
        ' Fonts are written as "name\tfamily,size,letters", e.g. "Title\tArial,14,B", the same
        ' form AddFont parses.
        For n = 1 To fn.GetUpperBound(0)
            If fn(n) > 0 Or curGraph Is Nothing Then
                tmp &= Fonts(n).name & ControlChars.Tab
                tmp &= Fonts(n).fnt.Name & ","
                tmp &= Fonts(n).fnt.Size.ToString & ","
                If Fonts(n).fnt.Bold = True Then
                    tmp &= "B"
                End If
                If Fonts(n).fnt.Italic = True Then
                    tmp &= "I"
                End If
                If Fonts(n).fnt.Underline = True Then
                    tmp &= "U"
                End If
                If Fonts(n).fnt.Strikeout = True Then
                    tmp &= "S"
                End If
                tmp &= vbCrLf
            End If
        Next
        tmp &= vbCrLf
        'Linetypes
        tmp &= "*linetypes" & vbCrLf
        ' Line styles go out as "name\ttype,thickness", e.g. "Grid\tDash,20", which AddLineStyle
        ' reads back.
        For m = 1 To ls.GetUpperBound(0)
            If ls(m) > 0 Or curGraph Is Nothing Then
                tmp &= LineStyle(m).name & ControlChars.Tab
                tmp &= LineStyle(m).LineTypename & ","
                tmp &= LineStyle(m).Thickness.ToString & vbCrLf
            End If
        Next
        tmp &= vbCrLf

        Return tmp
    End Function
#End Region
#Region "Lookup Name to ID Routines"
    ''' <summary>
    ''' Resolves every stored name in a graph to an index: the app type, the graph styles, each axis
    ''' through LookupAxisIDs, and each series' columns and styles. Names not found give 0, except
    ''' the app type, which gives -1, and the theme column, which is -1 for a row with no theme name
    ''' or string. The style tables and the app type must already be loaded.
    ''' </summary>
    Friend Sub LookupGraphIDs(ByVal ID As Integer)
        Dim i As Integer, j As Integer

        With Graph(ID)
            .AppTypeID = LookupAppTypeID(.AppType)
            .BackgroundColourID = LookupColourID(.BackgroundColour)
            .FrameColourID = LookupColourID(.FrameColour)
            .FrameLineTypeID = LookupLineStyleID(.FrameLineType)

            .TitleColourID = LookupColourID(.TitleColour)
            .TitleFontID = LookupFontID(.TitleFont)
            .LegendColourID = LookupColourID(.LegendColour)
            .LegendFontID = LookupFontID(.LegendFont)
            .LegendTitleColourID = LookupColourID(.LegendTitleColour)
            .LegendTitleFontID = LookupFontID(.LegendTitleFont)
            For i = 0 To .Axes.GetUpperBound(0)
                LookupAxisIDs(.Axes(i))
            Next
            For j = 0 To .SerThm.GetUpperBound(0)
                With .SerThm(j)
                    ' Column names are matched within AppInfo(AppTypeID), so the graph's app type
                    ' has to be loaded before this runs.
                    .YColID = LookupColumnID(.YColName, Graph(ID).AppTypeID)
                    ' A row with neither theme column nor theme string is a plain column series.
                    .ThemeColID = If(.ThemeColName = "" AndAlso .ThemeString = "", -1, LookupColumnID(.ThemeColName, Graph(ID).AppTypeID))
                    .LineTypeID = LookupLineStyleID(.LineType)
                    .ColorID = LookupColourID(.Color)
                    .ShapeFillColorID = LookupColourID(.ShapeFillColor)
                    .ShapeOutColorID = LookupColourID(.ShapeOutColor)
                End With
            Next
        End With

    End Sub
    ''' <summary>
    ''' Returns the index of the first column whose name equals name, ignoring case by Option
    ''' Compare Text, or 0 when none does. An unknown name and the first column therefore give the
    ''' same result.
    ''' </summary>
    Friend Function LookupColumnID(ByVal name As String, ByVal AppID As Integer) As Integer 'Searches Column by name and returns ID
        LookupColumnID = 0
        For i As Integer = 0 To AppInfo(AppID).Col.GetUpperBound(0)
            If name = AppInfo(AppID).Col(i).name Then
                LookupColumnID = i
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' Same search as LookupColumnID over Fonts: the first match ignoring case, else 0.
    ''' </summary>
    Friend Function LookupFontID(ByVal name As String) As Integer

        LookupFontID = 0
        For i As Integer = 0 To Fonts.GetUpperBound(0)
            If name = Fonts(i).name Then
                LookupFontID = i
                Exit Function
            End If
        Next


    End Function
    ''' <summary>
    ''' Same search over LineStyle: the first match ignoring case, else 0.
    ''' </summary>
    Friend Function LookupLineStyleID(ByVal name As String) As Integer


        LookupLineStyleID = 0
        For i As Integer = 0 To LineStyle.GetUpperBound(0)
            If name = LineStyle(i).name Then
                LookupLineStyleID = i
                Exit Function
            End If
        Next

    End Function
    ''' <summary>
    ''' Same search over Colours: the first match ignoring case, else 0.
    ''' </summary>
    Friend Function LookupColourID(ByVal name As String) As Integer

        LookupColourID = 0

        For i As Integer = 0 To Colours.GetUpperBound(0)
            If name = Colours(i).name Then
                LookupColourID = i
                Exit Function
            End If
        Next

    End Function
    ''' <summary>
    ''' Asks where to save a graph template. The proposed file is the graph's folder, or the app
    ''' type's "graphs" folder under pathUser (created if needed). Its name is the cleaned graph
    ''' name or, when unnamed, the first title line with fields filled. On OK, ".grt" is added if
    ''' missing, and the folder and extensionless name become the graph's Path and Name before
    ''' SaveGraphTemplate writes it. Later saves then go straight to that file.
    ''' </summary>
    Friend Sub SaveAsGraphTemplate(ByRef curGraph As clsGraph)

        Dim DefPath As String = pathUser & AppInfo(curGraph.AppTypeID).AppType & "\graphs\"
        If Not IO.Directory.Exists(DefPath) Then
            IO.Directory.CreateDirectory(DefPath)
        End If

        Dim sfd As New SaveFileDialog
        sfd.Filter = "Graph Template (*.grt)|*.grt"
        sfd.FilterIndex = 0
        If curGraph.Path = "" Then
            sfd.FileName = DefPath
        Else
            sfd.FileName = curGraph.Path
        End If
        If curGraph.Name = "" Then
            Dim firstLine As String = curGraph.TitleText.Split(ControlChars.Cr)(0).Trim
            sfd.FileName &= FixFilename(UpdateGraphFields(firstLine.Replace("[DataSource]", "").Trim, curGraph))
        Else
            sfd.FileName &= FixFilename(curGraph.Name)
        End If
        sfd.Title = "Save Graph Template"
        If sfd.ShowDialog = DialogResult.OK Then
            If Not sfd.FileName.EndsWith(".grt") Then sfd.FileName &= ".grt"

            Dim file As String = System.IO.Path.GetFileName(sfd.FileName)
            Dim pat As String = System.IO.Path.GetFullPath(sfd.FileName)
            ' Cutting the file name's length off the full path leaves the folder with its trailing
            ' separator, the form SaveGraphTemplate joins directly with the name.
            pat = pat.Substring(0, pat.Length - file.Length)
            file = file.Remove(file.Length - 4, 4)
            curGraph.Name = file
            curGraph.Path = pat
            SaveGraphTemplate(curGraph)
        End If

        sfd.Dispose()

    End Sub
    ''' <summary>
    ''' Writes a data source in the layout LoadDataSource reads: *AppType, *Run, *Header, an
    ''' optional *ColID, then *Data. With SelectedColumns, only the graph's columns are written,
    ''' each once: the X column, each Series or Bar row's Y column, then each Series row's theme
    ''' column. For X 2, Y columns 5 and 5 and theme 7, *ColID is "2\t5\t7", which LoadDataSource
    ''' maps back through ColOrder. Otherwise all columns go out in app-type order without *ColID.
    ''' </summary>
    Friend Function txtSaveDataSource(ByRef curDataSource As clsDataSource, ByVal curgraph As clsGraph, ByVal SelectedColumns As Boolean) As String


        'Save Current Data Source
        Dim tmpStr As String = ""
        'Save Data Source
        tmpStr &= "*AppType" & vbCrLf
        tmpStr &= curgraph.AppType & vbCrLf
        tmpStr &= vbCrLf
        tmpStr &= vbCrLf

        tmpStr &= "*Run" & vbCrLf
        Dim i As Integer
        For i = 0 To curDataSource.RunInfo.GetUpperBound(0)
            tmpStr &= curDataSource.RunInfo(i) & vbCrLf
        Next
        tmpStr &= vbCrLf
        tmpStr &= vbCrLf


        tmpStr &= "*Header" & vbCrLf
        tmpStr &= curDataSource.Header
        tmpStr &= vbCrLf
        tmpStr &= vbCrLf

        Dim colIDs() As Integer = {}
        Dim PlotColAmt As Integer
        Dim n As Integer
        If SelectedColumns = True Then
            PlotColAmt = -1
            If curgraph.XAxisColID <> -1 Then 'Check for XColID
                PlotColAmt += 1
                ReDim Preserve colIDs(PlotColAmt)
                colIDs(PlotColAmt) = curgraph.XAxisColID
            End If

            'Find all columns used in graph
            Dim SerNum As Integer
            Dim match As Boolean
            For SerNum = 0 To curgraph.SerThm.GetUpperBound(0)
                If (curgraph.SerThm(SerNum).SeriesKind = eSeriesKind.Series Or curgraph.SerThm(SerNum).SeriesKind = eSeriesKind.Bar) _
                    AndAlso curgraph.SerThm(SerNum).YColID <> -1 Then
                    'Check if YColID is already part of serNum series' YColID
                    match = False
                    For n = 0 To PlotColAmt
                        If colIDs(n) = curgraph.SerThm(SerNum).YColID Then
                            match = True
                            Exit For
                        End If
                    Next
                    If Not match Then
                        'Add YColID to array
                        PlotColAmt += 1
                        ReDim Preserve colIDs(PlotColAmt)
                        colIDs(PlotColAmt) = curgraph.SerThm(SerNum).YColID
                    End If
                End If

                'Check ThemeColID
                If curgraph.SerThm(SerNum).SeriesKind = eSeriesKind.Series AndAlso curgraph.SerThm(SerNum).ThemeColID <> -1 Then
                    'Check if ThemeColID is already part of serNum series' ThemeColID
                    match = False
                    For n = 0 To PlotColAmt
                        If colIDs(n) = curgraph.SerThm(SerNum).ThemeColID Then
                            match = True
                            Exit For
                        End If
                    Next
                    If Not match Then
                        'Add ThemeColID to array
                        PlotColAmt += 1
                        ReDim Preserve colIDs(PlotColAmt)
                        colIDs(PlotColAmt) = curgraph.SerThm(SerNum).ThemeColID
                    End If
                End If

            Next


            tmpStr &= "*ColID" & vbCrLf
            For i = 0 To PlotColAmt
                tmpStr &= colIDs(i).ToString
                If i <> PlotColAmt Then
                    tmpStr &= ControlChars.Tab
                End If
            Next
            tmpStr &= vbCrLf
        Else
            'Save all columns in order
            PlotColAmt = curDataSource.Data.GetUpperBound(0)
            ReDim colIDs(PlotColAmt)
            For n = 0 To PlotColAmt
                colIDs(n) = n
            Next

        End If

        tmpStr &= "*Data" & vbCrLf
        Dim row As Integer
        Dim col As Integer
        For row = 0 To curDataSource.Data.GetUpperBound(1)
            For col = 0 To PlotColAmt
                ' Numeric cells are written as numbers, BADVAL included, which reloads equal to
                ' BADVAL and so stays the missing-value marker. Word cells are written as their
                ' word, looked up by the stored index.
                If AppInfo(curDataSource.AppTypeID).Lookup(colIDs(col)).Words.GetUpperBound(0) = -1 Then 'Numeric column
                    tmpStr &= curDataSource.Data(colIDs(col), row).ToString
                Else 'Word lookup item
                    tmpStr &= AppInfo(curDataSource.AppTypeID).Lookup(colIDs(col)).Words(CInt(curDataSource.Data(colIDs(col), row)))
                End If
                If col <> PlotColAmt Then
                    tmpStr &= ControlChars.Tab
                End If
            Next
            tmpStr &= vbCrLf
        Next


        Return tmpStr

    End Function
    ''' <summary>
    ''' Serialises a graph in the layout LoadGraphTemplate reads: a *Graph block of name-tab-value
    ''' lines, a *Series block with one 14-field row per series, an *Axis block per axis in index
    ''' order, then the styles the graph uses. Line breaks and tabs in titles become "|" and "{tab}"
    ''' so a title fits on one line. Loading reverses this, so a literal "|" in a title comes back
    ''' as a line break.
    ''' </summary>
    Friend Function txtGraphTemplate(ByRef curGraph As clsGraph) As String

        Dim tmpStr As String = ""

        Dim i As Integer

        With curGraph
            'Save Graph
            tmpStr &= "*Graph" & vbCrLf
            If .ViewName <> "" Then tmpStr &= "ViewName" & ControlChars.Tab & .ViewName & vbCrLf
            If .ViewName <> "" Then tmpStr &= "ViewColStr" & ControlChars.Tab & .ViewColStr & vbCrLf
            ' AppType is written before YAxisColumn and ThemeColumn because the loader resolves
            ' those column IDs through the app type.
            tmpStr &= "AppType" & ControlChars.Tab & .AppType & vbCrLf
            tmpStr &= "GraphType" & ControlChars.Tab & CInt(.GraphType).ToString("0") & vbCrLf
            tmpStr &= "Name" & ControlChars.Tab & .Name & vbCrLf ' This is the name of the current view

            'Graph Options
            tmpStr &= "Background" & ControlChars.Tab & .BackgroundColour & vbCrLf
            tmpStr &= "Frame" & ControlChars.Tab & .FrameColour & ControlChars.Tab & .FrameLineType & vbCrLf
            tmpStr &= "TitleFont" & ControlChars.Tab
            tmpStr &= .TitleColour & ControlChars.Tab
            tmpStr &= .TitleFont & vbCrLf
            tmpStr &= "TitleSize" & ControlChars.Tab & .TitleSize.ToString("0") & vbCrLf
            tmpStr &= "Title" & ControlChars.Tab & .TitleText.Replace(vbCrLf, "|").Replace(ControlChars.Tab, "{tab}") & vbCrLf

            tmpStr &= "Legend" & ControlChars.Tab & .LegendColour & ControlChars.Tab & .LegendFont & vbCrLf
            tmpStr &= "LegendTitle" & ControlChars.Tab & .LegendTitleColour & ControlChars.Tab & .LegendTitleFont & vbCrLf
            tmpStr &= "XAxisColumn" & ControlChars.Tab & .XAxisColID.ToString("0") & ControlChars.Tab & .XAxisColname & vbCrLf
            tmpStr &= "YAxisColumn" & ControlChars.Tab & .defYAxisColID.ToString("0") & vbCrLf
            tmpStr &= "ThemeColumn" & ControlChars.Tab & .defThemeColID.ToString("0") & vbCrLf

            'Save All Series and Themes
            tmpStr &= vbCrLf & "*Series" & vbCrLf
            For i = 0 To .SerThm.GetUpperBound(0)
                With .SerThm(i)
                    Select Case .SeriesKind
                        ' Row fields in order: kind, name template, series type number, units, Y
                        ' column name, YAxisID, theme column name, theme string, colour, line
                        ' type, shape number, fill colour, outline colour, size.
                        ' LoadGraphTemplate's current-format branch reads fld(1) to fld(13) in
                        ' this order.
                        Case eSeriesKind.Series : tmpStr &= "Series" & ControlChars.Tab
                        Case eSeriesKind.Bar : tmpStr &= "Bar" & ControlChars.Tab
                        Case eSeriesKind.Cluster : tmpStr &= "Cluster" & ControlChars.Tab
                    End Select
                    tmpStr &= .NameWithFields & ControlChars.Tab
                    tmpStr &= CInt(.SeriesType).ToString("0") & ControlChars.Tab
                    tmpStr &= .Units & ControlChars.Tab
                    tmpStr &= .YColName & ControlChars.Tab
                    tmpStr &= .YAxisID.ToString("0") & ControlChars.Tab
                    tmpStr &= .ThemeColName & ControlChars.Tab
                    tmpStr &= .ThemeString & ControlChars.Tab
                    tmpStr &= .Color & ControlChars.Tab
                    tmpStr &= .LineType & ControlChars.Tab
                    tmpStr &= CInt(.ShapeType).ToString("0") & ControlChars.Tab
                    tmpStr &= .ShapeFillColor & ControlChars.Tab
                    tmpStr &= .ShapeOutColor & ControlChars.Tab
                    tmpStr &= .ShapeSize.ToString("0") & vbCrLf
                End With
            Next

            'Save Axis
            For i = 0 To .Axes.GetUpperBound(0)
                With .Axes(i)
                    tmpStr &= vbCrLf & "*Axis" & vbCrLf
                    ' Each block starts with its index, so the loader can check that axes come
                    ' back in the same order.
                    tmpStr &= "ID" & ControlChars.Tab & i.ToString("0") & vbCrLf
                    tmpStr &= "Scale" & ControlChars.Tab & .AxisSize.ToString("0") & ControlChars.Tab _
                                     & .ScaleColour & ControlChars.Tab _
                                     & .ScaleFont & ControlChars.Tab _
                                     & .ScaleFormat & ControlChars.Tab _
                                     & .ScaleDivisorUser.ToString & vbCrLf
                    tmpStr &= "TitleFont" & ControlChars.Tab & .TitleColour & ControlChars.Tab & .TitleFont & vbCrLf
                    tmpStr &= "Title" & ControlChars.Tab & .TitleText.Replace(vbCrLf, "|").Replace(ControlChars.Tab, "{tab}") & vbCrLf
                    tmpStr &= "TitleSize" & ControlChars.Tab & .TitleSize.ToString("0") & vbCrLf
                    tmpStr &= "Tick" & ControlChars.Tab & .TicSizeLeft.ToString("0") & ControlChars.Tab _
                                & .TicSizeRight.ToString("0") & ControlChars.Tab _
                                & .TicColour & ControlChars.Tab & .TicLineType & vbCrLf
                    tmpStr &= "TickMinor" & ControlChars.Tab & .TicMinor.ToString("0") & ControlChars.Tab _
                                & .TicMinorSizeLeft.ToString("0") & ControlChars.Tab _
                                & .TicMinorSizeRight.ToString("0") & ControlChars.Tab _
                                & .TicMinorColour & ControlChars.Tab & .TicMinorLineType & vbCrLf

                    ' Override holds the manual-scale flag, min, max, increment and LockXAxis.
                    ' Grid holds the on flag, colour and line type.
                    tmpStr &= "Override" & ControlChars.Tab & .OverrideScale.ToString("0") & ControlChars.Tab & _
                               .min.ToString & ControlChars.Tab & _
                               .max.ToString & ControlChars.Tab & _
                             .inc.ToString & ControlChars.Tab & _
                             .LockXAxis.ToString("0") & _
                               vbCrLf & _
                               "Grid" & ControlChars.Tab & _
                               .GridOn.ToString("0") & ControlChars.Tab & _
                               .GridColour & ControlChars.Tab & _
                               .GridLineType & vbCrLf
                End With
            Next


        End With
        'Save Styles
        tmpStr &= vbCrLf & txtStyles(curGraph)

        Return tmpStr

    End Function

    ''' <summary>
    ''' Writes the template to Path &amp; Name &amp; ".grt", replacing any existing file. A graph
    ''' with no Path goes through SaveAsGraphTemplate, which sets Path and Name and calls back here.
    ''' </summary>
    Friend Sub SaveGraphTemplate(ByRef curGraph As clsGraph)

        If curGraph.Path = "" Then SaveAsGraphTemplate(curGraph) : Exit Sub

        System.IO.File.WriteAllText(curGraph.Path & curGraph.Name & ".grt", txtGraphTemplate(curGraph))


    End Sub
    ''' <summary>
    ''' Keeps up to nine recent template names in registry values "1" to "9" under the current
    ''' user's key, opened or created by CreateSubKey. The new name goes to "1", and older ones move
    ''' down one place until the old copy of the same name is met; entries after it keep their
    ''' place. [A, B, C] plus B gives [B, A, C], plus D gives [D, A, B, C], and an entry pushed to
    ''' 10 is dropped.
    ''' </summary>
    Friend Sub AddFileToRecent(ByVal filename As String)

        'Add graph template name to the recent list in the registry
        Dim rec(9) As String
        Dim i As Integer
        Dim j As Integer = 1
        Dim rKey As Microsoft.Win32.RegistryKey
        rKey = My.Computer.Registry.CurrentUser.CreateSubKey(PlotsyCurUserKey & "\Recent Graph Templates")
        For i = 1 To 9
            rec(i) = rKey.GetValue(i.ToString, "").ToString
        Next
        rKey.SetValue("1", filename)
        For i = 1 To 9
            If filename = rec(i) Then
                j = 0
            Else
                Dim k As Integer = i + j
                If k < 10 AndAlso rec(i) <> "" Then rKey.SetValue(k.ToString, rec(i))
            End If
        Next
        rKey.Close()
    End Sub

#End Region
#Region "Loading Graph Templates"

    ''' <summary>
    ''' Returns the new template's index in Graph, or colFileNotAvailable when the AppType file
    ''' cannot be found.
    ''' </summary>
    Friend Function LoadGraphTemplate(ByVal path As String, ByVal filename As String) As Integer

        ' Reads a .grt file into a new Graph element and returns its index. The element is
        ' appended before parsing and every field given a default. The AppType line loads the
        ' type's columns, and LookupGraphIDs turns the style and column names read into indexes at
        ' the end. Unlike the other readers, lines are not trimmed, so headings must start in the
        ' first column.
        Dim file() As String = ReadAllLines(path & filename)
        Dim eTopic As eFileTopic = eFileTopic.none
        Dim line As String
        Dim itm As Integer = -1
        Dim tmp As String = ""
        Dim i As Integer

        ReDim Preserve Graph(Graph.GetUpperBound(0) + 1)
        Graph(Graph.GetUpperBound(0)) = New clsGraph
        ' Loading the AppType below can auto-load more templates after this one.
        Dim id As Integer = Graph.GetUpperBound(0)

        With Graph(id)
            .GraphType = eGraphType.RecordID
            .Axes = New clsAxis() {}
            .FileName = filename
            .Path = path
            ' Name defaults to the file name without its extension; a non-empty Name line in
            ' *Graph replaces it.
            .Name = filename.Substring(0, .FileName.Length - 4)
            .ViewName = ""
            .ViewColStr = ""
            .AppType = ""
            .BackgroundColour = ""
            .SavedOn = GetLastWriteTime(path & filename)
            .FrameColour = "" : .FrameLineType = ""
            .HeadFoot = New clsHeadFoot() {}
            .LegendColour = "" : .LegendFont = "" : .LegendTitleColour = "" : .LegendTitleFont = ""
            .SerThm = New clsSerThm() {}
            .TitleColour = "" : .TitleFont = "" : .TitleSize = 500 : .TitleText = ""
            .XAxisColID = -1
            .defYAxisColID = -1
            .defThemeColID = -1
            .XAxisColname = ""

            For i = 0 To file.GetUpperBound(0)
                line = file(i)
                If line <> "" Then
                    Select Case line.Substring(0, 1)
                        Case "'"
                        Case "*"
                            'Switch to a new subject area
                            Select Case line
                                Case "*Graph" : eTopic = eFileTopic.grpGraph
                                Case "*Series" : eTopic = eFileTopic.grpSeries
                                Case "*HeadFoot" : eTopic = eFileTopic.grpHeadFoot
                                ' Each *Axis heading appends a fresh axis that the following lines
                                ' fill. The axis does not get SetAxisDefaults, so settings absent
                                ' from the file keep the class's zero and Nothing values.
                                Case "*Axis"
                                    ReDim Preserve .Axes(.Axes.GetUpperBound(0) + 1)
                                    .Axes(.Axes.GetUpperBound(0)) = New clsAxis
                                    itm = .Axes.GetUpperBound(0)
                                    eTopic = eFileTopic.grpAxis
                                Case "*Notes" : eTopic = eFileTopic.grpNotes
                                ' Data-file headings mean an older file with data in it; topic
                                ' none skips their lines.
                                Case "*AppType", "*Run", "*Header", "*Data", "*ColID"
                                    'Force to stop loading since this is an old file
                                    eTopic = eFileTopic.none
                                Case "*colours", "*fonts", "*linetypes"
                                    eTopic = eFileTopic.none
                                Case Else
                                    tmp &= "TOPIC not found:" & line & vbCrLf
                                    eTopic = eFileTopic.none
                            End Select
                        Case Else
                            'Parse the item
                            Dim fld() As String = (line & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)).Split(ControlChars.Tab)
                            ' The line was padded with ten tabs, so fld has at least eleven
                            ' entries, and fields up to fld(10) can be read from short lines
                            ' without a range check.
                            Select Case eTopic
                                Case eFileTopic.grpGraph
                                    Select Case fld(0).Trim
                                        Case "GraphType" : If IsNumeric(fld(1)) Then .GraphType = CType(CInt(fld(1)), eGraphType)
                                        Case "XAxisColumn"
                                            If IsNumeric(fld(1).Trim) Then .XAxisColID = CInt(fld(1).Trim)
                                            .XAxisColname = fld(2).Trim
                                        Case "YAxisColumn"
                                            ' These lines look the column name up through
                                            ' AppInfo(AppTypeID), so they depend on the AppType
                                            ' line coming earlier in *Graph, as txtGraphTemplate
                                            ' writes it.
                                            If IsNumeric(fld(1).Trim) Then .defYAxisColID = CInt(fld(1).Trim)
                                            If .defYAxisColID <> -1 Then .defYAxisColname = AppInfo(.AppTypeID).Col(.defYAxisColID).name
                                        Case "ThemeColumn"
                                            If IsNumeric(fld(1).Trim) Then .defThemeColID = CInt(fld(1).Trim)
                                            If .defThemeColID <> -1 Then .defThemeColname = AppInfo(.AppTypeID).Col(.defThemeColID).name

                                        Case "ViewName" : .ViewName = fld(1).Trim
                                        Case "ViewColStr" : .ViewColStr = fld(1).Trim

                                        ' For a new app type, LoadColumns also auto-loads that
                                        ' type's templates, appending more graphs after this one;
                                        ' this is why id was captured when the element was added.
                                        ' On failure, the last Graph element is removed and
                                        ' colFileNotAvailable is returned.
                                        Case "AppType"
                                            .AppTypeID = LoadColumns(path, fld(1))
                                            If .AppTypeID < 0 Then
                                                ReDim Preserve Graph(Graph.GetUpperBound(0) - 1)
                                                MessageBox.Show("AppType file could not be found: " & line)
                                                Return eErrorCodes.colFileNotAvailable
                                            End If
                                            .AppType = AppInfo(.AppTypeID).AppType

                                        Case "Name" : If fld(1).Trim <> "" Then .Name = fld(1).Trim
                                        Case "TitleFont" : .TitleColour = fld(1).Trim : .TitleFont = fld(2).Trim
                                        Case "TitleSize" : If IsNumeric(fld(1).Trim) Then .TitleSize = CInt(fld(1).Trim)
                                        ' Reverses txtGraphTemplate's title encoding: "|" becomes
                                        ' a line break and "{tab}" a tab.
                                        Case "Title" : .TitleText = fld(1).Replace("|", vbCrLf).Replace("{tab}", ControlChars.Tab)
                                        Case "Legend" : .LegendColour = fld(1).Trim : .LegendFont = fld(2).Trim
                                        Case "LegendTitle" : .LegendTitleColour = fld(1).Trim : .LegendTitleFont = fld(2).Trim

                                        Case "Background" : .BackgroundColour = fld(1).Trim
                                        Case "Frame" : .FrameColour = fld(1).Trim : .FrameLineType = fld(2).Trim

                                        Case Else
                                            tmp &= "*GRAPH - Subitem not found: " & line & vbCrLf

                                    End Select

                                    'Series
                                Case eFileTopic.grpSeries
                                    ' The first field names the row kind. Column and Theme are the
                                    ' older row formats, and Series, Bar and Cluster the current
                                    ' one; any other word is reported and the row skipped.
                                    Dim sKind As eSeriesKind = eSeriesKind.none
                                    Select Case fld(0)
                                        Case "Series" : sKind = eSeriesKind.Series
                                        Case "Bar" : sKind = eSeriesKind.Bar
                                        Case "Cluster" : sKind = eSeriesKind.Cluster
                                        Case "Column" : sKind = eSeriesKind.oldColumnID
                                        Case "Theme" : sKind = eSeriesKind.oldThemeID
                                        Case Else : tmp &= "*SERIES - Subitem not found: " & line & vbCrLf
                                    End Select
                                    ' Older rows use a different field order: fld(3) series type,
                                    ' and fld(4) the axis for a column row or the theme string for
                                    ' a theme row. Then come fld(5) Y column name, colour, line
                                    ' type, shape, fill, outline and size. For bar graphs they
                                    ' become Cluster or Bar rows; elsewhere they keep the old
                                    ' kinds. Theme rows get YAxisID -1, which SetYAxis treats as
                                    ' unassigned.
                                    If sKind = eSeriesKind.oldColumnID Or sKind = eSeriesKind.oldThemeID Then 'old version
                                        ReDim Preserve .SerThm(.SerThm.GetUpperBound(0) + 1)
                                        .SerThm(.SerThm.GetUpperBound(0)) = New clsSerThm
                                        If .GraphType = eGraphType.BarSeries Then
                                            If sKind = eSeriesKind.oldColumnID Then
                                                sKind = eSeriesKind.Cluster
                                            Else
                                                sKind = eSeriesKind.Bar
                                            End If
                                        End If
                                        With .SerThm(.SerThm.GetUpperBound(0))
                                            .SeriesKind = sKind
                                            .NameWithFields = fld(1).Trim
                                            .Units = fld(2).Trim

                                            If IsNumeric(fld(3).Trim) Then .SeriesType = CType(CInt(fld(3).Trim), eSeriesType)
                                            If sKind = eSeriesKind.oldColumnID Or sKind = eSeriesKind.Cluster Then
                                                If IsNumeric(fld(4).Trim) Then .YAxisID = CInt(fld(4).Trim)
                                                .ThemeString = ""
                                            Else
                                                .YAxisID = -1
                                                .ThemeString = fld(4).Trim
                                            End If
                                            .YColName = fld(5).Trim : .YColID = LookupColumnID(.YColName, Graph(Graph.GetUpperBound(0)).AppTypeID)
                                            .Color = fld(6).Trim
                                            .LineType = fld(7).Trim
                                            If IsNumeric(fld(8).Trim) Then .ShapeType = CType(CInt(fld(8).Trim), eShape)
                                            .ShapeFillColor = fld(9).Trim
                                            .ShapeOutColor = fld(10).Trim
                                            If IsNumeric(fld(11).Trim) Then .ShapeSize = CInt(fld(11).Trim)
                                        End With
                                    ElseIf sKind <> eSeriesKind.none Then
                                        'new version
                                        ReDim Preserve .SerThm(.SerThm.GetUpperBound(0) + 1)
                                        ' Current rows follow txtGraphTemplate's field order
                                        ' exactly, fld(1) to fld(13).
                                        .SerThm(.SerThm.GetUpperBound(0)) = New clsSerThm
                                        With .SerThm(.SerThm.GetUpperBound(0))
                                            .SeriesKind = sKind
                                            .NameWithFields = fld(1).Trim
                                            If IsNumeric(fld(2).Trim) Then .SeriesType = CType(CInt(fld(2).Trim), eSeriesType)
                                            .Units = fld(3).Trim
                                            .YColName = fld(4).Trim : .YColID = LookupColumnID(.YColName, Graph(Graph.GetUpperBound(0)).AppTypeID)
                                            If IsNumeric(fld(5).Trim) Then .YAxisID = CInt(fld(5).Trim)
                                            .ThemeColName = fld(6).Trim
                                            .ThemeString = fld(7).Trim
                                            .Color = fld(8).Trim
                                            .LineType = fld(9).Trim
                                            If IsNumeric(fld(10).Trim) Then .ShapeType = CType(CInt(fld(10).Trim), eShape)
                                            .ShapeFillColor = fld(11).Trim
                                            .ShapeOutColor = fld(12).Trim
                                            If IsNumeric(fld(13).Trim) Then .ShapeSize = CInt(fld(13).Trim)
                                        End With
                                    End If

                                ' Header and notes lines are only reported.
                                Case eFileTopic.grpHeadFoot
                                    tmp &= "*HEADER - not implemented: " & line & vbCrLf

                                Case eFileTopic.grpNotes
                                    tmp &= "*FOOTER - not implemented: " & line & vbCrLf

                                    'Axis
                                Case eFileTopic.grpAxis

                                    ' itm is the axis appended by the last *Axis heading.
                                    With .Axes(itm)
                                        Select Case fld(0)
                                            Case "ID"
                                                ' The ID line must equal the block's position. A
                                                ' mismatch is reported, but the values still go to
                                                ' the axis at this position.
                                                If itm <> CInt(fld(1).Trim) Then MessageBox.Show("Error Axis is wrong order!")
                                            Case "Scale"
                                                If IsNumeric(fld(1).Trim) Then .AxisSize = CInt(fld(1).Trim)
                                                .ScaleColour = fld(2).Trim
                                                .ScaleFont = fld(3).Trim
                                                .ScaleFormat = fld(4).Trim
                                                If IsNumeric(fld(5).Trim) Then .ScaleDivisorUser = CSng(fld(5).Trim)
                                            Case "TitleFont" : .TitleColour = fld(1).Trim : .TitleFont = fld(2).Trim
                                            Case "Title" : .TitleText = fld(1).Replace("|", vbCrLf).Replace("{tab}", ControlChars.Tab)
                                            Case "TitleSize"
                                                If IsNumeric(fld(1).Trim) Then .TitleSize = CInt(fld(1))
                                            Case "Tick"
                                                If IsNumeric(fld(1).Trim) Then .TicSizeLeft = CInt(fld(1).Trim)
                                                If IsNumeric(fld(2).Trim) Then .TicSizeRight = CInt(fld(2).Trim)
                                                .TicColour = fld(3).Trim
                                                .TicLineType = fld(4).Trim
                                            Case "TickMinor"
                                                If IsNumeric(fld(1).Trim) Then .TicMinor = CInt(fld(1).Trim)
                                                If IsNumeric(fld(2).Trim) Then .TicMinorSizeLeft = CInt(fld(2).Trim)
                                                If IsNumeric(fld(3).Trim) Then .TicMinorSizeRight = CInt(fld(3).Trim)
                                                .TicMinorColour = fld(4).Trim
                                                .TicMinorLineType = fld(5).Trim
                                            Case "Override"
                                                If IsNumeric(fld(1).Trim) Then .OverrideScale = CInt(fld(1).Trim)
                                                .min = CSng(fld(2).Trim)
                                                .max = CSng(fld(3).Trim)
                                                .inc = CSng(fld(4).Trim)
                                                If IsNumeric(fld(5).Trim) Then .LockXAxis = CInt(fld(5).Trim)
                                            Case "Grid"
                                                If IsNumeric(fld(1).Trim) Then .GridOn = CInt(fld(1).Trim)
                                                .GridColour = fld(2).Trim
                                                .GridLineType = fld(3).Trim
                                            Case Else
                                                tmp &= "*AXIS - Subitem not found: " & line & vbCrLf
                                        End Select
                                    End With
                            End Select
                    End Select
                End If
            Next

            'Current Graph is set all else null
            Select Case .GraphType
                ' Bar graphs do not keep a view column string.
                Case eGraphType.BarSeries
                    .ViewColStr = ""
            End Select

        End With
        If tmp <> "" Then
            MessageBox.Show("The following errors occured opening the Graph: " _
                            & vbCrLf & path & filename & vbCrLf & vbCrLf & tmp, "Error Opening Graph", _
                            MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If

        Call LookupGraphIDs(id)

        Return id

    End Function
#End Region

    ''' <summary>
    ''' Graph and DataSource hold every loaded template and data source; this module only grows or
    ''' shrinks them at their ends. glbGraphID is an index into Graph, -1 for none.
    ''' </summary>
    Friend curDataSource() As clsDataSource = {}
    Friend Graph() As clsGraph = {}
    Friend glbGraphID As Integer = -1
    Friend GraphTemplateUseCount As Integer = 1
    Friend DataSource() As clsDataSource = {}
    ''' <summary>
    ''' Appends an empty graph for an app type and returns its index. ReDim Axes(2) creates three
    ''' empty slots for X, Y1 and Y2, which SetGraphDefaults fills with axis objects. With curAppID
    ''' -1 the function returns 0, the Integer default, without adding anything.
    ''' </summary>
    Friend Function NewGraph(ByVal ViewColStr As String, ByVal curAppID As Integer) As Integer
        If curAppID = -1 Then Exit Function

        ReDim Preserve Graph(Graph.GetUpperBound(0) + 1)
        NewGraph = Graph.GetUpperBound(0)
        Graph(NewGraph) = New clsGraph
        With Graph(NewGraph)
            ReDim .HeadFoot(-1)
            ReDim .SerThm(-1)
            ReDim .Axes(2)
            .Path = "" : .FileName = "" : .Name = ""
            .ViewName = ""
            .ViewColStr = ViewColStr
            .AppType = AppInfo(curAppID).AppType : .AppTypeID = curAppID
            .SavedOn = Now
        End With

    End Function
#Region "List Controls"
    ''' <summary>
    ''' Owner-draw handler for a font list. The item index is used directly as the Fonts index, so
    ''' the list must hold the fonts in table order. A sample "ABCD" in the font goes in a 50-pixel
    ''' box and the name, in the list's own font, 50 pixels in; both are white when selected and
    ''' black otherwise.
    ''' </summary>
    Friend Sub DrawItemFont(ByVal e As System.Windows.Forms.DrawItemEventArgs)

        e.DrawBackground()
        If e.Index = -1 Then Exit Sub

        Dim id As Integer = e.Index

        'If item is selected then draw white
        If CBool(e.State And DrawItemState.Selected) Then
            Dim font As Font = Fonts(id).fnt
            Dim label As String = "ABCD"
            e.Graphics.DrawString(label, font, Brushes.White, _
                                New RectangleF(e.Bounds.X, e.Bounds.Y, 50, e.Bounds.Height))
            e.Graphics.DrawString(Fonts(id).name, e.Font, Brushes.White, _
                                 New RectangleF(e.Bounds.X + DefaultRowInc, e.Bounds.Y + 5, e.Bounds.Width, e.Bounds.Height))
            e.DrawFocusRectangle()
        Else 'Draw item normal
            Dim font As Font = Fonts(id).fnt
            Dim label As String = "ABCD"
            e.Graphics.DrawString(label, font, Brushes.Black, _
                                    New RectangleF(e.Bounds.X, e.Bounds.Y, 50, e.Bounds.Height))
            e.Graphics.DrawString(Fonts(id).name, e.Font, Brushes.Black, _
                                  New RectangleF(e.Bounds.X + DefaultRowInc, e.Bounds.Y + 5, e.Bounds.Width, e.Bounds.Height))
            e.DrawFocusRectangle()
        End If
    End Sub
    ''' <summary>
    ''' Owner-draw handler for a colour list indexed like Colours. It draws a 47-pixel swatch with
    ''' an outline, then the name 50 pixels in. The swatch brush is disposed after use; the stock
    ''' pens and brushes are not.
    ''' </summary>
    Friend Sub DrawItemColour(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        e.DrawBackground()
        If e.Index = -1 Then Exit Sub

        Dim br As Brush
        Dim pn As Pen
        Dim id As Integer = e.Index

        If CBool(e.State And DrawItemState.Selected) Then
            pn = Pens.White : br = Brushes.White
        Else
            pn = Pens.Black : br = Brushes.Black
        End If
        'Draw Colour shape
        Dim rec As New Rectangle(e.Bounds.X + 1, e.Bounds.Y + 1, 47, e.Bounds.Height - 3)
        Using swatch As New SolidBrush(Colours(id).colour)
            e.Graphics.FillRectangle(swatch, rec)
        End Using
        e.Graphics.DrawRectangle(pn, rec)
        e.Graphics.DrawString(Colours(id).name, e.Font, br, _
                              New RectangleF(e.Bounds.X + DefaultRowInc, e.Bounds.Y, e.Bounds.Width - DefaultRowInc, e.Bounds.Height))
        e.DrawFocusRectangle()

    End Sub
    ''' <summary>
    ''' Owner-draw handler for a line style list indexed like LineStyle. It draws a sample line
    ''' through the middle of the item in the style's dash pattern, with width Thickness \ 10
    ''' (integer division, so 30 gives 3 and 5 gives 0), then the name 50 pixels in.
    ''' </summary>
    Friend Sub DrawItemLineStyle(ByVal e As System.Windows.Forms.DrawItemEventArgs)


        Dim br As Brush
        Dim pn As Pen
        Dim id As Integer
        Dim rect As Rectangle
        Dim y As Single

        pn = New Pen(Color.Black)
        e.DrawBackground()
        If e.Index = -1 Then Exit Sub

        id = e.Index

        If CBool(e.State And DrawItemState.Selected) Then
            br = Brushes.White
        Else
            br = Brushes.Black
        End If

        rect = New Rectangle(e.Bounds.X + 1, e.Bounds.Y + 1, 47, e.Bounds.Height - 3)
        y = Convert.ToSingle(e.Bounds.Y + (e.Bounds.Height / 2))

        pn.Width = LineStyle(id).Thickness \ 10
        pn.DashStyle = CType(LineStyle(id).LineTypeID, System.Drawing.Drawing2D.DashStyle)
        e.Graphics.DrawLine(pn, e.Bounds.X + 1, y, 47, y)

        e.Graphics.DrawString(LineStyle(id).name, e.Font, br, _
                      New RectangleF(e.Bounds.X + DefaultRowInc, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

        e.DrawFocusRectangle()
        pn.Dispose()
    End Sub
#End Region
#Region "Misc. functions"
    ''' <summary>
    ''' Fills pnt with polygon points centred on 0,0 for a shape code. The outline and filled bits
    ''' are cleared by subtraction, so 11 becomes 8 (square). Square, diamond and triangle are built
    ''' from ±radius, with the triangle's apex at -radius. Stars are walked as 2n edges of length
    ''' radius turning alternately, then shifted so the average of the points is the origin. Any
    ''' other shape, such as circle, leaves pnt as passed.
    ''' </summary>
    Friend Sub MakeShape(ByVal radius As Single, ByVal ShapeID As eShape, ByRef pnt() As System.Drawing.PointF)

        'Pass without the outline and fill flags
        Dim shp As eShape = ShapeID
        If (shp And eShape.outline) = eShape.outline Then shp = CType(shp - 1, eShape)
        If (shp And eShape.filled) = eShape.filled Then shp = CType(shp - 2, eShape)

        Select Case shp
            Case eShape.square
                ReDim pnt(3)
                pnt(0).X = -radius : pnt(1).X = radius : pnt(2).X = radius : pnt(3).X = -radius
                pnt(0).Y = radius : pnt(1).Y = radius : pnt(2).Y = -radius : pnt(3).Y = -radius
            Case eShape.diamond
                ReDim pnt(3)
                pnt(0).X = 0 : pnt(1).X = radius : pnt(2).X = 0 : pnt(3).X = -radius
                pnt(0).Y = radius : pnt(1).Y = 0 : pnt(2).Y = -radius : pnt(3).Y = 0
            Case eShape.triangle
                ReDim pnt(2)
                pnt(0).X = 0 : pnt(1).X = radius : pnt(2).X = -radius
                pnt(0).Y = -radius : pnt(1).Y = radius : pnt(2).Y = radius
            Case eShape.star4, eShape.star5, eShape.star6, eShape.star8
                Dim inAng As Single
                Dim outAng As Single
                Dim nstar As Integer
                Select Case shp
                    ' Each star's turn angles satisfy n × (outAng - inAng) = 360: 4 × 90, 5 × 72,
                    ' 6 × 60 and 8 × 45. The heading therefore turns a full circle over the n
                    ' point pairs, bringing the walk back to its start.
                    Case eShape.star4 : nstar = 4 : inAng = 40 : outAng = 130
                    Case eShape.star5 : nstar = 5 : inAng = 36 : outAng = 108
                    Case eShape.star6 : nstar = 6 : inAng = 60 : outAng = 120
                    Case eShape.star8 : nstar = 8 : inAng = 95 : outAng = 140
                End Select
                ReDim pnt(0 To ((2 * nstar - 1))) 'Create array of points starting at 0,0
                pnt(0).X = 0 : pnt(0).Y = 0
                Dim i As Integer
                ' Start heading: for star5, 90 - 36 / 2 = 72 degrees. After odd steps the heading
                ' drops by inAng and after even steps it rises by outAng, giving the alternating
                ' inner and outer points.
                Dim ang As Single = 90 - (inAng / 2)
                For i = 1 To pnt.GetUpperBound(0)
                    pnt(i).X = pnt(i - 1).X + CSng(Math.Sin(ang / 180 * Math.PI) * radius)
                    pnt(i).Y = pnt(i - 1).Y + CSng(Math.Cos(ang / 180 * Math.PI) * radius)
                    If i Mod 2 = 1 Then ang -= inAng Else ang += outAng

                Next
                Dim xavg As Single = 0
                Dim yavg As Single = 0
                For i = 0 To pnt.GetUpperBound(0)
                    xavg += pnt(i).X
                    yavg += pnt(i).Y
                Next
                xavg = xavg / pnt.Length
                yavg = yavg / pnt.Length
                For i = 0 To pnt.GetUpperBound(0)
                    pnt(i).X -= xavg
                    pnt(i).Y -= yavg
                Next
        End Select
    End Sub
#End Region
    ''' <summary>
    ''' Lets the user choose theme words for the default theme column. Rows that are not themes are
    ''' set aside: Cluster rows for bar graphs, column series otherwise. The current theme strings
    ''' are listed. On OK, the series list becomes the set-aside rows followed by one row per chosen
    ''' word in list order. Each reuses a Series row with that theme string or is made by AddTheme,
    ''' and SetYAxis places new rows. RemoveUnusedYAxis runs whether or not OK was pressed.
    ''' </summary>
    Friend Sub SelectThemeRow(ByVal glbGraph As clsGraph)

        If glbGraph.defThemeColID = -1 Then Exit Sub
        Dim frmcol As New frmColumns
        Dim i As Integer
        Dim j As Integer
        Dim savSub() As clsSerThm = {}
        Dim found As Integer
        Dim NewSub() As clsSerThm = {}
        With frmcol
            .colGraph = glbGraph
            .SelMode = eSelMode.theme

            .chkSort.Checked = False
            .cmbGroup.Visible = False
            .lblGroup.Visible = False
            .chkSort.Visible = False
            .Text = "Add or Remove Themes"
            .lblSelected.Text = "Selected Themes: (" & glbGraph.defThemeColname & ")"
            .lblUnSelected.Text = "Themes: (" & glbGraph.defThemeColname & ")"

            'Save Cluster and only Theme rows.  Themes are saved to use the format later
            ReDim savSub(-1)
            If glbGraph.GraphType = eGraphType.BarSeries Then
                For i = 0 To glbGraph.SerThm.GetUpperBound(0)
                    If glbGraph.SerThm(i).SeriesKind = eSeriesKind.Cluster Then
                        ReDim Preserve savSub(savSub.GetUpperBound(0) + 1)
                        savSub(savSub.GetUpperBound(0)) = glbGraph.SerThm(i)
                    ElseIf glbGraph.SerThm(i).SeriesKind = eSeriesKind.Bar Then
                        .lstSelected.Items.Add(glbGraph.SerThm(i).ThemeString)
                    End If
                Next
            Else
                For i = 0 To glbGraph.SerThm.GetUpperBound(0)
                    If glbGraph.SerThm(i).ThemeColID = -1 Then
                        ReDim Preserve savSub(savSub.GetUpperBound(0) + 1)
                        savSub(savSub.GetUpperBound(0)) = glbGraph.SerThm(i)
                    Else
                        .lstSelected.Items.Add(glbGraph.SerThm(i).ThemeString)
                    End If
                Next
            End If

            .showTheme()

            If .ShowDialog = DialogResult.OK Then

                ' Choosing themes clears the new-words warning on the graph at glbGraphID.
                Graph(glbGraphID).NewThemeWordsAdded = False

                'Put all data in themes into NewSub() preserving the series settings
                Dim n As Integer
                ReDim NewSub(.lstSelected.Items.Count - 1)
                For i = 0 To .lstSelected.Items.Count - 1
                    'find the ID of the series that matches
                    found = -1
                    For j = 0 To glbGraph.SerThm.GetUpperBound(0)
                        If glbGraph.SerThm(j).SeriesKind = eSeriesKind.Series AndAlso glbGraph.SerThm(j).ThemeString = .lstSelected.Items(i).ToString Then
                            found = j
                            Exit For
                        End If
                    Next
                    If found >= 0 Then
                        NewSub(i) = glbGraph.SerThm(found)
                    Else
                        NewSub(i) = New clsSerThm
                        AddTheme(NewSub(i), glbGraph.GraphType, glbGraph.AppTypeID, glbGraph.defThemeColID, glbGraph.defYAxisColID, i)
                        NewSub(i).ThemeString = .lstSelected.Items(i).ToString
                    End If
                Next

                n = -1
                ' The array is sized to hold both the set-aside rows, which go first, and the
                ' chosen themes after them.
                ReDim Preserve glbGraph.SerThm(savSub.GetUpperBound(0) + .lstSelected.Items.Count)
                For j = 0 To savSub.GetUpperBound(0)
                    n += 1
                    glbGraph.SerThm(n) = savSub(j)
                Next
                For i = 0 To .lstSelected.Items.Count - 1
                    n += 1
                    glbGraph.SerThm(n) = NewSub(i)
                Next
                Call SetYAxis(glbGraph)

            End If
            RemoveUnusedYAxis(glbGraph)
            .Dispose()
        End With

    End Sub
    ''' <summary>
    ''' Lets the user choose the Y columns of Series rows. The dialog lists each Series row's
    ''' column, and rows of other kinds are set aside. On OK, the list becomes the chosen columns in
    ''' order, each reusing the Series row whose YColID equals the column's id or made by AddTheme,
    ''' followed by the set-aside rows. SetYAxis then places the new rows, and RemoveUnusedYAxis
    ''' runs either way.
    ''' </summary>
    Friend Sub SelectSeries(ByVal glbGraph As clsGraph)

        Dim frmcol As New frmColumns
        Dim i As Integer, j As Integer
        Dim savSub() As clsSerThm = {}
        Dim found As Integer
        Dim NewSub() As clsSerThm = {}
        With frmcol

            .SelMode = eSelMode.column
            .colGraph = glbGraph

            ReDim savSub(-1)
            For i = 0 To glbGraph.SerThm.GetUpperBound(0)
                With glbGraph.SerThm(i)
                    If .SeriesKind = eSeriesKind.Series Then
                        ' Items are typCol values, shown through their ToString name and read back
                        ' by CType after the dialog.
                        frmcol.lstSelected.Items.Add(AppInfo(glbGraph.AppTypeID).Col(.YColID))
                    Else 'always saves cluster and theme rows but not series
                        ReDim Preserve savSub(savSub.GetUpperBound(0) + 1)
                        savSub(savSub.GetUpperBound(0)) = glbGraph.SerThm(i)
                    End If
                End With
            Next

            .cmbGroup.DataSource = AppInfo(glbGraph.AppTypeID).ColGroup

            Dim col As typCol
            If .ShowDialog = DialogResult.OK Then

                Dim n As Integer
                ReDim NewSub(.lstSelected.Items.Count - 1)

                For i = 0 To .lstSelected.Items.Count - 1
                    'find the ID of the series that matches
                    found = -1
                    col = CType(.lstSelected.Items(i), typCol)
                    For j = 0 To glbGraph.SerThm.GetUpperBound(0)
                        If glbGraph.SerThm(j).SeriesKind = eSeriesKind.Series AndAlso glbGraph.SerThm(j).YColID = col.id Then
                            found = j
                            Exit For
                        End If
                    Next
                    If found >= 0 Then
                        NewSub(i) = glbGraph.SerThm(found)
                    Else
                        NewSub(i) = New clsSerThm
                        AddTheme(NewSub(i), glbGraph.GraphType, glbGraph.AppTypeID, -1, col.id, i)
                    End If
                Next

                n = -1
                ' The first ReDim drops the old rows; the ReDim Preserve after the loop makes room
                ' for the set-aside rows behind the chosen ones.
                ReDim glbGraph.SerThm(.lstSelected.Items.Count - 1)
                For i = 0 To .lstSelected.Items.Count - 1
                    n += 1
                    glbGraph.SerThm(n) = NewSub(i)
                Next
                ReDim Preserve glbGraph.SerThm(glbGraph.SerThm.GetUpperBound(0) + savSub.GetUpperBound(0) + 1)
                For j = 0 To savSub.GetUpperBound(0)
                    n += 1
                    glbGraph.SerThm(n) = savSub(j)
                Next
                ' SetYAxis runs with the set-aside rows appended, so the axes they use are kept.
                Call SetYAxis(glbGraph)

            End If
            RemoveUnusedYAxis(glbGraph)
            .Dispose()

        End With
    End Sub
    ''' <summary>
    ''' Drops every Y axis marked "*" and closes the gaps. ax maps old axis index to new, -1 for a
    ''' dropped one, and j counts drops so far, so a kept axis i moves to i - j and its title's Y
    ''' numbers are renumbered. With X, Y1 "*" and Y2 "m", Y2 moves to index 1, "[Y2Series]
    ''' [Y2Unit]" becomes "[Y1Series] [Y1Unit]", and a series with YAxisID 1 gets ax(2) - 1 = 0.
    ''' </summary>
    Friend Sub RemoveUnusedYAxis(ByVal glbGraph As clsGraph)

        With glbGraph
            Dim j As Integer = 0
            'Renumber the Y axes that remain and point each series at the new ID of its axis
            Dim ax(glbGraph.Axes.GetUpperBound(0)) As Integer 'item contains the new ID
            Dim i As Integer
            For i = 1 To .Axes.GetUpperBound(0) '0=X, 1=Y1 ...i.e. series 1 is Y!
                If glbGraph.Axes(i).calcUnits = "*" Then
                    ax(i) = -1
                    j += 1
                Else
                    ax(i) = i - j
                    If j > 0 Then
                        .Axes(i - j) = .Axes(i)
                        ' Only "[Yi" is rewritten, which covers both the Series and the Unit field
                        ' of that axis.
                        .Axes(i - j).TitleText = .Axes(i - j).TitleText.Replace("[Y" & i.ToString, "[Y" & (i - j).ToString)
                    End If
                End If
            Next
            If j > 0 Then
                ' ReDim Preserve drops the last j slots, whose axes have already been copied down.
                ReDim Preserve .Axes(.Axes.GetUpperBound(0) - j)
            End If
            'Set all axisID = remove items with NULL axis
            For i = 0 To glbGraph.SerThm.GetUpperBound(0)
                ' Adding 1 turns the series' Y-axis number into an Axes index, and subtracting 1
                ' turns the new index back. ax(0) stays 0, so a series with YAxisID -1 keeps -1.
                glbGraph.SerThm(i).YAxisID = ax(glbGraph.SerThm(i).YAxisID + 1) - 1 'add 1 to convert X=0 to x=1 
            Next
        End With


    End Sub
#Region "Print Functions"
    ''' <summary>
    ''' Splits the graph pane CL.grp, which must be set before the call. A title band of TitleSize
    ''' sits at the top and the X axis band of Axes(0).AxisSize at the bottom. Y1 and Y2 bands sit
    ''' left and right, 500 wide when the axis is missing, so both are always reserved, with the
    ''' drawing area between. With grp (0, 0, 10000, 8000) and all sizes 500, drw is (500, 500,
    ''' 9000, 7000) and ay2 starts at x 9500.
    ''' </summary>
    Friend Sub CalcGraphLayout(ByVal LayoutID As Integer, ByVal curGraphID As Integer, ByVal GraphOnly As Boolean, Optional ByVal mode As eMode = eMode.screen)
        If LayoutID = -1 Then Exit Sub
        If curGraphID = -1 Then Exit Sub 'no graph to draw then leave

        With Graph(curGraphID)
            If .AppTypeID = -1 Then Exit Sub
            CL.GraphOnly = GraphOnly


            Select Case mode
                Case eMode.screen
                    frmPLOTSY.SetupScreen()
                Case eMode.printer
                    CL.scale = 1
                    CL.txtscl = 1
                Case eMode.emf
                    CL.scale = 10
                    CL.txtscl = 10
            End Select


            ' The title band starts as a copy of the whole pane, so it keeps the pane's position
            ' and width and only its height changes.
            CL.title = CL.grp
            CL.title.ht = .TitleSize

            CL.ax.ht = .Axes(0).AxisSize
            CL.ax.y = CL.grp.y + CL.grp.ht - CL.ax.ht


            'Calculate Position of Y Axes
            CL.ay1.y = CL.grp.y + CL.title.ht
            CL.ay1.wd = 500
            If .Axes.GetUpperBound(0) >= 1 Then CL.ay1.wd = .Axes(1).AxisSize
            CL.ay1.x = CL.grp.x
            CL.ay1.ht = CL.grp.ht - CL.title.ht - CL.ax.ht
            CL.ay2.wd = 500
            If .Axes.GetUpperBound(0) >= 2 Then CL.ay2.wd = .Axes(2).AxisSize
            CL.ay2.y = CL.grp.y + CL.title.ht
            CL.ay2.ht = CL.ay1.ht
            CL.ay2.x = CL.grp.x + CL.grp.wd - CL.ay2.wd


            'Calculate new position for X Axes
            CL.ax.x = CL.grp.x + CL.ay1.wd
            CL.ax.wd = CL.grp.wd - CL.ay1.wd - CL.ay2.wd

            'Draw Area
            CL.drw.x = CL.ax.x
            CL.drw.y = CL.ay1.y
            CL.drw.wd = CL.ax.wd
            CL.drw.ht = CL.ay1.ht

        End With


    End Sub
#End Region

    ''' <summary>
    ''' Makes a string usable as a file name. Separators and wildcard characters become "-", quotes
    ''' and angle brackets are removed, superscript two becomes 2, and tabs and line breaks become
    ''' spaces, which are then trimmed and collapsed. a/b:c?"d gives "a-b-c-d". CrLf is listed
    ''' before lone CR and LF, so a two-character line break becomes one space, not two.
    ''' </summary>
    Friend Function FixFilename(ByVal filename As String) As String

        Dim badChars() As String, replacements() As String
        badChars = {"\", "/", ":", "*", "?", Chr(34), "<", ">", "|", "²", "3", Chr(9), Chr(13) & Chr(10), Chr(13), Chr(10)}
        replacements = {"-", "-", "-", "-", "-", "", "", "", "-", "2", "3", " ", " ", " ", " "}
        Dim k As Integer
        For k = 0 To badChars.GetUpperBound(0)
            filename = filename.Replace(badChars(k), replacements(k))
        Next
        filename = Trim(filename)
        ' Sometimes if one of the replacement letters is a space, double spaces can result
        Do While filename.Contains("  ")
            filename = filename.Replace("  ", " ")
        Loop

        Return filename

    End Function

#Region "Export"
    ''' <summary>
    ''' Exports a data source as delimited text after the export dialog: tab, comma, space or a
    ''' typed delimiter, with a matching file filter. The optional header block, run lines and a
    ''' column header row come first. Only columns with ColImported above 0 are written, headed
    ''' "name (units)" or just the name. Word columns write their words, BADVAL cells "--", and
    ''' other cells the number.
    ''' </summary>
    Friend Sub ExportASCII(ByVal curDataSource As clsDataSource)

        Dim fmExp As New frmExport
        With fmExp
            If .ShowDialog = DialogResult.OK Then
                Dim dtitle As String = ""
                Dim i As Integer
                Dim k As Integer
                Dim delim As String = ""
                Select Case True
                    Case .optDelTab.Checked : delim = vbTab : dtitle = "Tab delimited text (TXT)|*.txt"
                    Case .optDelComma.Checked : delim = "," : dtitle = "Comma Seperated Values (CSV)|*.csv"
                    Case .optDelSpace.Checked : delim = " " : dtitle = "Text File (TXT)|*.txt"
                    Case .optDelOther.Checked : delim = .txtDelOther.Text : dtitle = "Text File (TXT)|*.txt"
                End Select

                Dim sd As New SaveFileDialog
                Dim tmp As String = ""
                sd.Filter = dtitle
                sd.FilterIndex = 1
                sd.FileName = pathUser & FixFilename(curDataSource.ToString)
                sd.Title = "Export Data Source Data"
                If sd.ShowDialog = DialogResult.OK Then

                    If .chkHeader.Checked = True Then
                        tmp &= curDataSource.Header & vbCrLf
                    End If

                    If .chkRunInfo.Checked = True Then
                        For i = 0 To curDataSource.RunInfo.GetUpperBound(0)
                            tmp &= curDataSource.RunInfo(i) & vbCrLf
                        Next
                        tmp &= vbCrLf
                    End If
                    Dim j As Integer
                    If .chkColumnHeaders.Checked = True Then
                        j = -1
                        For i = 0 To curDataSource.Data.GetUpperBound(0)
                            If curDataSource.ColImported(i) <> 0 Then
                                j += 1
                                If j <> 0 Then tmp &= delim
                                tmp &= AppInfo(curDataSource.AppTypeID).Col(i).name
                                If AppInfo(curDataSource.AppTypeID).Col(i).units <> "" Then
                                    tmp &= " (" & AppInfo(curDataSource.AppTypeID).Col(i).units & ")"
                                End If
                            End If
                        Next
                        tmp &= vbCrLf
                    End If

                    For i = 0 To curDataSource.Data.GetUpperBound(1)
                        j = -1
                        For k = 0 To curDataSource.Data.GetUpperBound(0)
                            If curDataSource.ColImported(k) > 0 Then
                                j += 1
                                If j <> 0 Then tmp &= delim
                                If AppInfo(curDataSource.AppTypeID).Lookup(k).Words.GetUpperBound(0) > -1 Then
                                    tmp &= AppInfo(curDataSource.AppTypeID).Lookup(k).Words(CInt(curDataSource.Data(k, i)))
                                ElseIf curDataSource.Data(k, i) = BADVAL Then
                                    tmp &= "--"
                                Else
                                    tmp &= curDataSource.Data(k, i).ToString
                                End If
                            End If
                        Next
                        tmp &= vbCrLf
                    Next

                    System.IO.File.WriteAllText(sd.FileName, tmp)

                End If

            End If
            .Dispose()
        End With

    End Sub
    ''' <summary>
    ''' Copies only the app type from one graph to the other.
    ''' </summary>
    Friend Sub CopyGraphTemplate(ByRef Source As clsGraph, ByRef Dest As clsGraph)

        Dest.AppType = Source.AppType
    End Sub
#End Region
    ''' <summary>
    ''' Loads every .grt file in the AutoLoad folder for an app type under the program, user and
    ''' temp folders, in that order. It returns how many load calls were made, and a file that fails
    ''' to load still counts. Each load appends to Graph, and templates for this same type get the
    ''' already-registered AppInfo entry.
    ''' </summary>
    Friend Function AutoLoadGraphTemplates(ByVal AppType As String) As Integer

        AutoLoadGraphTemplates = 0

        Dim folders() As String = {pathProg & "AutoLoad\" & AppType & "\", _
                                pathUser & "AutoLoad\" & AppType & "\", _
                                pathTemp & "AutoLoad\" & AppType & "\"}

        Dim j As Integer
        Dim s As String

        For j = 0 To folders.GetUpperBound(0)
            If Directory.Exists(folders(j)) Then
                For Each s In Directory.GetFiles(folders(j), "*.grt")
                    ' Just the file name: under Mono GetFiles gives "folder\/name", so it is cut at
                    ' either separator.
                    LoadGraphTemplate(folders(j), Path.GetFileName(s))
                    AutoLoadGraphTemplates += 1
                Next
            End If
        Next

    End Function

End Module
