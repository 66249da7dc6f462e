' Renders the chart area, the legend and the on-screen panel layout for the form's graph display.
' DrawGraph walks the data sources from last to first. For each series it reads the graph
' template's theme string to choose which records to keep, maps them through the axis scales into
' the plot rectangle CL.drw, and draws lines, bars and point symbols clipped to that rectangle.
' DrawLegend lists one entry per series inside CL.lgd, wrapping into a new column when one fills,
' and uses the same SetPen, SetBrush and MakeShape helpers so its swatches match the plot.
' SetupScreen sets CL.scale and CL.txtscl (the legend fonts scale by the latter) and rebuilds the
' Bitmap and Graphics of each visible pc panel. Option Compare Text makes "=" string tests in this
' file case-insensitive.
Option Compare Text

Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws every series of every data source onto gr. An empty curDataSource array returns before
    ''' any pen, brush or clip region is created.
    ''' </summary>
    Private Sub DrawGraph(ByRef gr As Graphics, ByVal curDataSource() As clsDataSource)

        Dim i, s, t As Integer
        Dim fndVal As Boolean

        ' begin sub

        Dim xAxisValue As Double
        Dim yAxisValue As Double

        Dim uniqBarSrs As Integer
        Dim brs As Integer
        Dim dp As Integer
        Dim pp, p As Integer

        Dim barWidth As Single

        'setup

        If curDataSource.GetUpperBound(0) = -1 Then Exit Sub
        ' tc is the index of the last filled slot in pnt, so -1 means no point has been kept yet;
        ' it is reset for each series.
        Dim tc As Integer = -1
        ' These four drawing objects are shared by all series and recoloured through SetPen and
        ' SetBrush before each use, then disposed at the end of the sub.
        Dim linePen As New Pen(Color.Beige)
        Dim fillBrush As New SolidBrush(Color.Beige)

        Dim symbolBrush As New SolidBrush(Color.Beige)
        Dim outlinePen As New Pen(Color.Black)

        'setup default drawing region
        Dim drw As RectangleF
        ' drw is the plot rectangle taken from CL.drw; using it as the clip keeps lines, bars and
        ' symbols that fall outside the axis ranges from spilling over the rest of the page.
        PosToRectF(CL.drw, drw)

        'set up clipping area
        Dim clipRegion As Region
        clipRegion = New Region(drw)
        gr.Clip = clipRegion

        'set up to draw bars
        Dim numberOfBarSeries As Integer = 0
        Dim curValueType As Integer
        Dim curValue() As Double
        Dim fndCnt As Integer

        'calculate the amount of series to draw
        For s = curDataSource.GetUpperBound(0) To 0 Step -1
            ' Counts bar series across the templates of all sources, whichever data source they
            ' belong to, so bars from every source share one x slot.
            For i = 0 To Graph(curDataSource(s).curGraphTemplateID).SerThm.GetUpperBound(0)
                If (Graph(curDataSource(s).curGraphTemplateID).SerThm(i).SeriesType And eSeriesType.Bar) = eSeriesType.Bar Then numberOfBarSeries = numberOfBarSeries + 1
            Next i
        Next s
        ' Each x unit is calcScale drawing units wide; 80% of it is split evenly among the bar
        ' series. With calcScale 50 and 2 bar series, each bar is 50*0.8/2 = 20 wide. Only the x
        ' axis of the first source's template is used.
        barWidth = Convert.ToSingle(Graph(curDataSource(0).curGraphTemplateID).Axes(0).calcScale * 0.8 / numberOfBarSeries)

        'set up theme variables
        ReDim curValue(-1)

        'setup loop
        uniqBarSrs = numberOfBarSeries

        'start of the cycle of serie creation
        For s = curDataSource.GetUpperBound(0) To 0 Step -1

            'set loop to the currently selected run
            With Graph(curDataSource(s).curGraphTemplateID)
                'chart created
                If .AppTypeID <> -1 Then
                    'run throu each series
                    For i = 0 To .SerThm.GetUpperBound(0)
                        'make sure the series is not a cluster
                        If .SerThm(i).SeriesKind = eSeriesKind.Series Then
                            'check series a) for a static value b) a range of values or c) for a specific value 
                            If .SerThm(i).ThemeString = "" Then
                                ' curValueType records how the theme filters points: -1 no filter,
                                ' 1 inclusive range, 2 single value, 3 list of lookup indices; -2
                                ' and -3 mean the theme could not be used, and such series keep no
                                ' points on a linear x axis.
                                curValueType = -1
                            ' Contains is an ordinal, case-sensitive test for the exact text " to
                            ' ", whatever Option Compare says.
                            ElseIf .SerThm(i).ThemeString.Contains(" to ") = True Then
                                ReDim curValue(1)
                                curValueType = 1
                                Dim tsa As String
                                Dim da() As String
                                ' "10 to 20" becomes "10|20", giving curValue = {10, 20}. The
                                ' Contains test guarantees Split returns at least two parts.
                                tsa = .SerThm(i).ThemeString.Replace(" to ", "|")
                                da = tsa.Split("|"c)
                                If IsNumeric(da(0)) = True Then
                                    curValue(0) = Convert.ToDouble(da(0))
                                Else
                                    ' A bad upper bound below overwrites this with -3; either code
                                    ' ends in Case Else when filtering.
                                    curValueType = -2
                                End If
                                If IsNumeric(da(1)) = True Then
                                    curValue(1) = Convert.ToDouble(da(1))
                                Else
                                    curValueType = -3
                                End If
                            ElseIf IsNumeric(.SerThm(i).ThemeString) = True Then
                                ' A plain number such as "5" keeps only records whose theme column
                                ' equals exactly 5.
                                ReDim curValue(0)
                                curValueType = 2
                                Try
                                    curValue(0) = Convert.ToDouble(.SerThm(i).ThemeString)
                                Catch ex As Exception
                                    curValue(0) = 0
                                End Try
                            Else
                                ' Any other text is read as a list of words separated by comma,
                                ' semicolon or colon. Each trimmed word is matched
                                ' case-insensitively against the lookup words of the theme column,
                                ' and the matching index is stored. With words {Blue, Green, Red},
                                ' "Red; Blue" gives curValue = {2, 0}. If nothing matches, the
                                ' type stays -3.
                                ReDim curValue(-1)
                                curValueType = -3
                                Dim ta() As String
                                Dim sep(2) As Char
                                sep(0) = ","c : sep(1) = ";"c : sep(2) = ":"c
                                ta = .SerThm(i).ThemeString.Split(sep)
                                For Each te As String In ta
                                    Dim teTrim As String = te.Trim
                                    For t = 0 To AppInfo(curDataSource(s).AppTypeID).Lookup(.SerThm(i).ThemeColID).Words.GetUpperBound(0)
                                        If String.Equals(AppInfo(curDataSource(s).AppTypeID).Lookup(.SerThm(i).ThemeColID).Words(t), teTrim, StringComparison.OrdinalIgnoreCase) Then
                                            ReDim Preserve curValue(curValue.GetUpperBound(0) + 1)
                                            curValue(curValue.GetUpperBound(0)) = t
                                            curValueType = 3
                                            ' Only the first matching lookup entry is taken for
                                            ' each word.
                                            Exit For
                                        End If
                                    Next t
                                Next te
                            End If
                        End If

                        'check if the y axis is not blank, that it is within range
                        If i <> -1 Then
                            ' Axes(0) is the x axis, so the zero-based y axis k lives at Axes(k +
                            ' 1). Series with no y axis, or one past the array, are not drawn.
                            If .SerThm(i).YAxisID <> -1 Then
                                ' A zero scale or an empty or inverted min-max range would make
                                ' the mapping meaningless, so such series are skipped through
                                ' Continue For to the next i.
                                If .SerThm(i).YAxisID + 1 <= .Axes.GetUpperBound(0) Then
                                    'make sure there is a value to scale by
                                    If .Axes(.SerThm(i).YAxisID + 1).calcScale = 0 Then Continue For

                                    'check that the y axis min and max dont cancel themselfs out
                                    If .Axes(.SerThm(i).YAxisID + 1).calcMax - .Axes(.SerThm(i).YAxisID + 1).calcMin <= 0 Then Continue For

                                    'set the series pen
                                    SetPen(.SerThm(i).ColorID, .SerThm(i).LineTypeID, cmbOverlayMode.SelectedIndex, s, linePen)

                                    'setup a point array for the series
                                    Dim pnt() As PointF
                                    ' pnt gets one slot per record (second dimension of Data); it
                                    ' is trimmed to the kept points after the loop.
                                    ReDim pnt(curDataSource(s).Data.GetUpperBound(1))
                                    Dim validX As Boolean = False
                                    tc = -1

                                    'cycle though the selected run and plot datapoints
                                    For dp = 0 To curDataSource(s).Data.GetUpperBound(1)
                                        ' RecordID graphs plot every record with no theme
                                        ' filtering; LinearXAxis graphs apply the filter chosen
                                        ' above and may skip records.
                                        Select Case .GraphType
                                            Case eGraphType.RecordID
                                                ' The record index is offset by half a unit so each
                                                ' point sits in the middle of its slot: record 0
                                                ' plots at x = 0.5.
                                                xAxisValue = dp + 0.5
                                                If .SerThm(i).YColID <> -1 Then
                                                    yAxisValue = curDataSource(s).Data(.SerThm(i).YColID, dp)
                                                End If
                                            Case eGraphType.LinearXAxis
                                                'for each datapoint plot
                                                Select Case curValueType
                                                    ' No filter: every record falls through to the
                                                    ' coordinate lookup.
                                                    Case -1
                                                    Case 1
                                                        'check that the value is not beyond the upper bounds
                                                        If .SerThm(i).ThemeColID = -1 Then
                                                            Continue For
                                                        ElseIf curDataSource(s).Data(.SerThm(i).ThemeColID, dp) < curValue(0) Then
                                                            Continue For
                                                        ElseIf curDataSource(s).Data(.SerThm(i).ThemeColID, dp) > curValue(1) Then
                                                            Continue For
                                                        End If
                                                    Case 2
                                                        If .SerThm(i).ThemeColID = -1 Then
                                                            Continue For
                                                        ElseIf curDataSource(s).Data(.SerThm(i).ThemeColID, dp) <> curValue(0) Then
                                                            Continue For
                                                        End If
                                                    Case 3
                                                        If .SerThm(i).ThemeColID = -1 Then
                                                            Continue For
                                                        End If
                                                        ' Membership test: the record is kept if its theme
                                                        ' column holds any of the lookup indices collected
                                                        ' above.
                                                        fndVal = False
                                                        For fndCnt = 0 To curValue.GetUpperBound(0)
                                                            If curValue(fndCnt) = curDataSource(s).Data(.SerThm(i).ThemeColID, dp) Then
                                                                fndVal = True
                                                            End If
                                                        Next fndCnt
                                                        If fndVal = False Then Continue For
                                                    ' Codes 0, -2 and -3 skip every record, so the
                                                    ' series draws nothing.
                                                    Case 0
                                                        Continue For
                                                    Case Else
                                                        Continue For
                                                End Select

                                                ' XAxisColID -1 plots against the record index. Any
                                                ' value other than -1 and -2 names the data column
                                                ' that supplies x.
                                                If .XAxisColID = -1 Then
                                                    xAxisValue = dp
                                                ElseIf .XAxisColID <> -2 Then
                                                    xAxisValue = curDataSource(s).Data(.XAxisColID, dp)
                                                End If

                                                If .SerThm(i).YColID <> -1 Then
                                                    yAxisValue = curDataSource(s).Data(.SerThm(i).YColID, dp)
                                                End If
                                        End Select

                                        ' Points whose y equals BADVAL are left out and take no
                                        ' slot in pnt, so a line joins the points on either side
                                        ' of them.
                                        If yAxisValue <> BADVAL Then
                                            'add the point to the graph
                                            tc = tc + 1
                                            ' Maps data to drawing units: x grows right from
                                            ' drw.x, while y is flipped because screen y grows
                                            ' downward. With drw.y 100, drw.ht 400, scale 10, min
                                            ' 0 and y = 5, the point lands at 100 + 400 - 50 =
                                            ' 450.
                                            pnt(tc).X = CL.drw.x + Convert.ToSingle(.Axes(0).calcScale * _
                                            (xAxisValue - .Axes(0).calcMin))
                                            pnt(tc).Y = CL.drw.y + CL.drw.ht - Convert.ToSingle(.Axes(.SerThm(i).YAxisID + 1).calcScale * _
                                            (yAxisValue - .Axes(.SerThm(i).YAxisID + 1).calcMin))
                                        End If
                                    Next dp

                                    'resize the point array
                                    ReDim Preserve pnt(tc)
                                    'points for line or bar seires
                                    If (.SerThm(i).SeriesType And eSeriesType.Line) = eSeriesType.Line AndAlso tc >= 1 Then
                                        ' pnt now holds exactly tc + 1 points (empty when tc is
                                        ' -1); DrawLines needs at least two, hence the tc >= 1
                                        ' guard.
                                        gr.DrawLines(linePen, pnt)
                                    End If

                                    'points for bar chart series
                                    If (.SerThm(i).SeriesType And eSeriesType.Bar) = eSeriesType.Bar AndAlso .GraphType = eGraphType.RecordID Then
                                        ' uniqBarSrs counts down from the total bar series, giving
                                        ' each drawn bar series its own slot inside the unit. With
                                        ' 2 bar series, the first drawn is offset by 1 bar width
                                        ' and the second by 0. Since sources run from last to
                                        ' first, the later sources take the right-hand slots. Bars
                                        ' are drawn only on RecordID graphs.
                                        uniqBarSrs = uniqBarSrs - 1
                                        If .SerThm(i).YColID <> -1 Then
                                            SetBrush(.SerThm(i).ColorID, cmbOverlayMode.SelectedIndex, s, fillBrush)
                                            SetPen(.SerThm(i).ShapeOutColorID, -2, cmbOverlayMode.SelectedIndex, s, outlinePen)

                                            'set up the inital possition of the chart
                                            Dim dr As RectangleF
                                            ' by is the drawing y of value 0 on this series' y
                                            ' axis, the baseline the bars rise from.
                                            Dim by As Single = CL.drw.y + CL.drw.ht - Convert.ToSingle(.Axes(.SerThm(i).YAxisID + 1).calcScale * _
                                                (0 - .Axes(.SerThm(i).YAxisID + 1).calcMin))
                                            'cycle though the selected run and plot datapoints
                                            For brs = 0 To curDataSource(s).Data.GetUpperBound(1)
                                                ' Bars use the raw record index and read every
                                                ' record directly instead of the filtered pnt array.
                                                xAxisValue = brs
                                                yAxisValue = curDataSource(s).Data(.SerThm(i).YColID, brs)

                                                'create the graphics path
                                                dr.X = CL.drw.x + Convert.ToSingle(.Axes(0).calcScale * (xAxisValue - .Axes(0).calcMin) + _
                                                    .Axes(0).calcScale * 0.1)
                                                ' Height is the value times the y scale, and the top
                                                ' edge is that far above the baseline.
                                                dr.Height = Convert.ToSingle(.Axes(.SerThm(i).YAxisID + 1).calcScale * yAxisValue)
                                                dr.Y = by - dr.Height
                                                dr.Width = barWidth
                                                ' Worked example: record 3, calcMin 0, calcScale 50,
                                                ' drw.x 100 gives 100 + 150 + 5 = 255. A bar width
                                                ' of 20 with uniqBarSrs 1 moves it to 275, so all
                                                ' bars together span 0.1 to 0.9 of the unit.
                                                dr.X = dr.X + (uniqBarSrs * dr.Width)

                                                'draws the chart onto the graphics object
                                                gr.FillRectangle(fillBrush, dr)
                                                gr.DrawRectangle(outlinePen, dr.X, dr.Y, dr.Width, dr.Height)
                                            Next brs
                                        End If
                                    End If

                                    'points for point series
                                    If (.SerThm(i).SeriesType And eSeriesType.Point) = eSeriesType.Point AndAlso .SerThm(i).ShapeType <> 0 Then
                                        ' SetBrush and SetPen are called only for shapes without
                                        ' the font flag.
                                        If (.SerThm(i).ShapeType And eShape.font) <> eShape.font Then
                                            SetBrush(.SerThm(i).ColorID, cmbOverlayMode.SelectedIndex, s, symbolBrush)
                                            SetPen(.SerThm(i).ShapeOutColorID, -2, cmbOverlayMode.SelectedIndex, s, outlinePen)
                                        End If
                                        ' ShapeSize acts as a radius: a circle gets a 2*shp box
                                        ' centred on the point. With shp 30 at (200, 300), the box
                                        ' is (170, 270, 60, 60).
                                        Dim shp As Single = .SerThm(i).ShapeSize
                                        ' The filled and outline flags are independent, so a
                                        ' symbol can be filled, outlined, both, or neither.
                                        If (.SerThm(i).ShapeType And eShape.circle) = eShape.circle Then
                                            For pp = 0 To pnt.GetUpperBound(0)
                                                If (.SerThm(i).ShapeType And eShape.filled) = eShape.filled Then
                                                    gr.FillEllipse(symbolBrush, pnt(pp).X - shp, _
                                                        pnt(pp).Y - shp, shp * 2, shp * 2)
                                                End If
                                                If (.SerThm(i).ShapeType And eShape.outline) = eShape.outline Then
                                                    gr.DrawEllipse(outlinePen, pnt(pp).X - shp, _
                                                        pnt(pp).Y - shp, shp * 2, shp * 2)
                                                End If
                                            Next pp
                                        Else
                                            Dim tpnt() As PointF
                                            ReDim tpnt(-1)
                                            ' MakeShape fills tpnt with the symbol's corners
                                            ' relative to its centre. They are shifted onto each
                                            ' kept point, and an empty result leaves d empty so
                                            ' nothing is drawn.
                                            MakeShape(shp, .SerThm(i).ShapeType, tpnt)
                                            Dim d() As PointF
                                            ReDim d(tpnt.GetUpperBound(0))
                                            For pp = 0 To pnt.GetUpperBound(0)
                                                For p = 0 To d.GetUpperBound(0)
                                                    d(p).X = pnt(pp).X + tpnt(p).X
                                                    d(p).Y = pnt(pp).Y + tpnt(p).Y
                                                Next p
                                                If d.Length > 0 Then
                                                    If (.SerThm(i).ShapeType And eShape.filled) = eShape.filled Then
                                                        gr.FillPolygon(symbolBrush, d)
                                                    End If
                                                    If (.SerThm(i).ShapeType And eShape.outline) = eShape.outline Then
                                                        gr.DrawPolygon(outlinePen, d)
                                                    End If
                                                End If
                                            Next pp
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next i
                End If
            End With

        Next s

        ' Clearing the clip lets later drawing on the same Graphics, such as the legend, reach
        ' outside the plot area.
        gr.ResetClip()
        clipRegion.Dispose()
        linePen.Dispose()
        outlinePen.Dispose()
        fillBrush.Dispose()
        symbolBrush.Dispose()

    End Sub

    ''' <summary>
    ''' Fonts, colour and the early exit come from the first run's template, while each run's
    ''' entries use that run's own template.
    ''' </summary>
    Private Sub DrawLegend(ByRef gr As Graphics, ByVal CurRuns() As clsDataSource)
        Dim s, ser, p As Integer
        Dim ht As Single

        Dim InfFont As Font
        Dim InfTitleFont As Font
        Dim InfBrs As SolidBrush

        Dim sf As StringFormat

        Dim st As eShape
        Dim tsng As Single

        Dim ln As String

        Dim lyr As Single
        Dim lyc As Single

        ' Returning here comes before any font, brush or pen is created.
        With Graph(CurRuns(0).curGraphTemplateID)

            'cancel if not application type
            If .AppTypeID = -1 Then Exit Sub

            'create the brushes and pens
            Dim fillBrush As New SolidBrush(Color.Beige)
            Dim outlinePen As New Pen(Color.Beige)
            Dim linePen As New Pen(Color.Beige)
            Dim symbolBrush As New SolidBrush(Color.Beige)

            'set up font and brushes
            InfFont = New Font(Fonts(.LegendFontID).fnt.FontFamily, Fonts(.LegendFontID).fnt.Size * CL.txtscl, Fonts(.LegendFontID).fnt.Style)
            InfTitleFont = New Font(Fonts(.LegendTitleFontID).fnt.FontFamily, Fonts(.LegendTitleFontID).fnt.Size * CL.txtscl, Fonts(.LegendTitleFontID).fnt.Style)
            InfBrs = New SolidBrush(Colours(.LegendColourID).colour)

            'set up stringformats
            sf = New StringFormat
            sf.Alignment = StringAlignment.Near
            sf.LineAlignment = StringAlignment.Center

            ' The height of "A" in the entry font becomes the row step ht used for all spacing.
            Dim MsrInf As SizeF = gr.MeasureString("A", InfFont)
            ht = MsrInf.Height
            ' lyr is the vertical centre of the current row and lyc the left edge of the current
            ' column.
            lyr = CL.lgd.y + ht
            lyc = CL.lgd.x + 100

            For s = 0 To CurRuns.GetUpperBound(0)
                With Graph(CurRuns(s).curGraphTemplateID)
                    'display collum and row info
                    For ser = 0 To .SerThm.GetUpperBound(0)

                        ' Each run's first series adds a row, which leaves room for the title
                        ' drawn one row above at lyr - ht.
                        If ser = 0 Then
                            lyr = lyr + ht
                        End If

                        ' When the next row would pass the legend bottom, entries restart two rows
                        ' below the top in a new column 2500 units right. With lgd.y 0, lgd.ht
                        ' 1000 and ht 100, lyr 950 wraps to 200.
                        If lyr + ht > CL.lgd.y + CL.lgd.ht Then
                            lyr = CL.lgd.y + ht + ht
                            lyc = lyc + 2500

                        End If

                        If ser = 0 Then
                            ' A single run gets the heading "Legend"; with several runs each
                            ' heading is the run's ToString.
                            If CurRuns.GetUpperBound(0) = 0 Then
                                gr.DrawString("Legend", InfTitleFont, InfBrs, lyc, lyr - ht, sf)
                            Else
                                gr.DrawString(CurRuns(s).ToString, InfTitleFont, InfBrs, lyc, lyr - ht, sf)
                            End If
                            ' The heading takes an extra 100 units before the first entry.
                            lyr = lyr + 100
                        End If

                        ' On BarSeries graphs only non-cluster bar series get entries. A skipped
                        ' first series still has its heading drawn.
                        If .SerThm(ser).SeriesKind = eSeriesKind.Cluster And _
                            .GraphType = eGraphType.BarSeries Then Continue For
                        If (.SerThm(ser).SeriesType And eSeriesType.Bar) <> eSeriesType.Bar And _
                            .GraphType = eGraphType.BarSeries Then Continue For

                        'display line series
                        If (.SerThm(ser).SeriesType And eSeriesType.Line) = eSeriesType.Line Then
                            SetPen(.SerThm(ser).ColorID, .SerThm(ser).LineTypeID, cmbOverlayMode.SelectedIndex, s, linePen)
                            ' The line swatch spans lyc + 100 to lyc + 350 on the row centre.
                            gr.DrawLine(linePen, lyc + 100, lyr, lyc + 350, lyr)
                        End If
                        'display bar chart
                        If (.SerThm(ser).SeriesType And eSeriesType.Bar) = eSeriesType.Bar Then
                            SetBrush(.SerThm(ser).ColorID, cmbOverlayMode.SelectedIndex, s, fillBrush)
                            SetPen(.SerThm(ser).ShapeOutColorID, -2, cmbOverlayMode.SelectedIndex, s, outlinePen)

                            Dim dr As New RectangleF
                            Dim dt As Rectangle

                            ' The bar swatch is 150 wide from lyc + 150 and 80% of the row height,
                            ' centred on the row.
                            dr.X = lyc + 150
                            dr.Y = lyr - ht * 0.4F
                            dr.Width = 150
                            dr.Height = ht * 0.8F

                            gr.FillRectangle(fillBrush, dr)
                            ' The outline uses a rectangle rounded to whole units, while the fill
                            ' keeps the Single position.
                            dt = New Rectangle(Convert.ToInt32(dr.Location.X), _
                                Convert.ToInt32(dr.Location.Y), _
                                Convert.ToInt32(dr.Size.Width), _
                                Convert.ToInt32(dr.Size.Height))

                            gr.DrawRectangle(outlinePen, dt)
                        End If

                        'display point series
                        If (.SerThm(ser).SeriesType And eSeriesType.Point) = eSeriesType.Point Then

                            SetBrush(.SerThm(ser).ColorID, cmbOverlayMode.SelectedIndex, s, symbolBrush)
                            SetPen(.SerThm(ser).ShapeOutColorID, -2, cmbOverlayMode.SelectedIndex, s, outlinePen)
                            tsng = .SerThm(ser).ShapeSize
                            st = .SerThm(ser).ShapeType
                            If (st And eShape.circle) = eShape.circle Then
                                If (st And eShape.filled) = eShape.filled Then
                                    ' Symbols centre at lyc + 225, the midpoint of the line
                                    ' swatch, so the point sits on the line for series that are
                                    ' both.
                                    gr.FillEllipse(symbolBrush, lyc + 225 - tsng, lyr - tsng, tsng * 2, tsng * 2)
                                End If
                                If (st And eShape.outline) = eShape.outline Then
                                    gr.DrawEllipse(outlinePen, lyc + 225 - tsng, lyr - tsng, tsng * 2, tsng * 2)
                                End If
                            Else
                                Dim tpnt() As PointF
                                ReDim tpnt(-1)
                                MakeShape(tsng, st, tpnt)
                                Dim d() As PointF
                                ReDim d(tpnt.GetUpperBound(0))
                                For p = 0 To d.GetUpperBound(0)
                                    d(p).X = lyc + 225 + tpnt(p).X
                                    d(p).Y = lyr + tpnt(p).Y
                                Next p
                                If d.Length > 0 Then
                                    If (st And eShape.filled) = eShape.filled Then
                                        gr.FillPolygon(symbolBrush, d)
                                    End If
                                    If (st And eShape.outline) = eShape.outline Then gr.DrawPolygon(outlinePen, d)
                                End If
                            End If
                        End If

                        ' The label starts at lyc + 400, right of every swatch, and each entry
                        ' advances one row.
                        ln = UpdateSeriesName(Graph(CurRuns(s).curGraphTemplateID), .SerThm(ser), s)
                        gr.DrawString(ln, InfFont, InfBrs, lyc + 400, lyr, sf)
                        lyr = lyr + ht
                    Next ser
                    ' A blank row separates one run's entries from the next.
                    lyr = lyr + ht
                End With

            Next s
            sf.Dispose()
            InfFont.Dispose()
            InfTitleFont.Dispose()
            InfBrs.Dispose()
            linePen.Dispose()
            outlinePen.Dispose()
            fillBrush.Dispose()
            symbolBrush.Dispose()
        End With

    End Sub

    ''' <summary>
    ''' Lays out up to four panels pc(0) to pc(3) inside picGraph with a 5-unit margin and gap, then
    ''' sizes each visible panel's bitmap.
    ''' </summary>
    Friend Sub SetupScreen()

        Dim sep As Integer = 5
        Dim stw As Integer
        Dim sth As Integer

        Dim w, h As Single

        stw = picGraph.Width
        sth = picGraph.Height

        ' w and h are the space left inside the outer margins for one panel.
        w = stw - sep - sep
        h = sth - sep - sep

        Select Case curDisplayMode
            ' Full, Overlay and UpDown use one panel of the whole area. Horizontal stacks two,
            ' Vertical puts two side by side, Four makes a 2x2 grid. For a 1000x800 picGraph in
            ' Four mode: w = (990-5)/2 = 492.5 and h = 392.5.
            Case eDisplayMode.Full, eDisplayMode.Overlay, eDisplayMode.UpDown
            Case eDisplayMode.Horizontal
                h = (h - sep) / 2
            Case eDisplayMode.Vertical
                w = (w - sep) / 2
            Case eDisplayMode.Four
                w = (w - sep) / 2
                h = (h - sep) / 2
        End Select

        ' All panels are shown first, then hidden by mode: pc(1) is visible only in Horizontal,
        ' Vertical and Four, and pc(2) and pc(3) only in Four.
        pc(0).Visible = True : pc(1).Visible = True : pc(2).Visible = True : pc(3).Visible = True

        'set visible properties
        If Not (curDisplayMode = eDisplayMode.Horizontal) And Not (curDisplayMode = eDisplayMode.Vertical) And Not (curDisplayMode = eDisplayMode.Four) Then pc(1).Visible = False
        If Not (curDisplayMode = eDisplayMode.Four) Then pc(2).Visible = False : pc(3).Visible = False

        ' The larger ratio becomes the scale so the whole graph, or the whole paper, fits in the
        ' cell with its aspect kept. Paper 2100x2970 in a 492.5x392.5 cell gives ratios 4.26 and
        ' 7.57, so scale is 7.57 and the panel is 277x392.
        If CL.GraphOnly = True Then
            If CL.grp.wd / w > CL.grp.ht / h Then
                CL.scale = CL.grp.wd / w
            Else
                CL.scale = CL.grp.ht / h
            End If

            pc(0).Width = Convert.ToInt32(CL.grp.wd / CL.scale)
            pc(0).Height = Convert.ToInt32(CL.grp.ht / CL.scale)

            ' In graph-only mode the graph origin moves to 0,0 so it starts at the panel's corner.
            CL.grp.x = 0
            CL.grp.y = 0
        Else
            If CL.paperWd / w > CL.paperHT / h Then
                CL.scale = CL.paperWd / w
            Else
                CL.scale = CL.paperHT / h
            End If

            pc(0).Width = Convert.ToInt32(CL.paperWd / CL.scale)
            pc(0).Height = Convert.ToInt32(CL.paperHT / CL.scale)

        End If

        CL.txtscl = 10

        If curDisplayMode = eDisplayMode.Horizontal Then
            ' The two stacked panels are centred as a pair, and the second starts just past the
            ' middle of picGraph, (sth + sep) \ 2.
            pc(0).Left = (stw - pc(0).Width) \ 2
            pc(0).Top = (sth - pc(0).Height - pc(0).Height - sep) \ 2

            pc(1).Left = pc(0).Left : pc(1).Top = ((sth + sep) \ 2) : pc(1).Width = pc(0).Width : pc(1).Height = pc(0).Height
        ElseIf curDisplayMode = eDisplayMode.Vertical Then
            pc(0).Left = (stw - pc(0).Width - pc(0).Width - sep) \ 2
            pc(0).Top = (sth - pc(0).Height) \ 2
            pc(1).Left = ((stw + sep) \ 2) : pc(1).Top = pc(0).Top : pc(1).Width = pc(0).Width : pc(1).Height = pc(0).Height
        ElseIf curDisplayMode = eDisplayMode.Four Then
            ' The grid is centred as a whole: pc(1) copies pc(0)'s top, pc(2) its left, pc(3)
            ' pc(1)'s left and pc(2)'s top, and all share pc(0)'s size.
            pc(0).Left = (stw - pc(0).Width - pc(0).Width - sep) \ 2
            pc(0).Top = (sth - pc(0).Height - pc(0).Height - sep) \ 2

            pc(1).Left = ((stw + sep) \ 2) : pc(1).Top = pc(0).Top : pc(1).Width = pc(0).Width : pc(1).Height = pc(0).Height
            pc(2).Left = pc(0).Left : pc(2).Top = ((sth + sep) \ 2) : pc(2).Width = pc(0).Width : pc(2).Height = pc(0).Height
            pc(3).Left = pc(1).Left : pc(3).Top = pc(2).Top : pc(3).Width = pc(0).Width : pc(3).Height = pc(0).Height
        Else
            pc(0).Left = (stw - pc(0).Width) \ 2
            pc(0).Top = (sth - pc(0).Height) \ 2
        End If

        ' Only visible panels get a fresh Graphics. Each existing bitmap is reused when its size
        ' still matches and replaced otherwise, and the old Graphics is disposed before a new one
        ' is taken from the bitmap.
        For i As Integer = 0 To 3
            If pc(i).Visible = True Then
                If pc(i).gr IsNot Nothing Then pc(i).gr.Dispose()
                If pc(i).bt Is Nothing Then
                    pc(i).bt = New Bitmap(pc(i).Width, pc(i).Height)
                End If

                If pc(i).bt.Width <> pc(i).Width Or pc(i).bt.Height <> pc(i).Height Then
                    pc(i).bt.Dispose()
                    pc(i).bt = New Bitmap(pc(i).Width, pc(i).Height)
                End If

                pc(i).gr = Graphics.FromImage(pc(i).bt)
            End If
        Next i

    End Sub

End Class
