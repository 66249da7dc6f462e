' Draws a graph's axes, grid lines and bar-series rectangles onto a supplied Graphics, using the
' template in Graph selected by the first data source's curGraphTemplateID and the layout
' rectangles held in CL. DrawAxis renders an axis title and its major and minor ticks with labels,
' DrawGrid draws one grid line per major tick, and DrawGraphSeriesBar lays out bars for every data
' source, bar series and cluster series. SetBrush and SetPen pick colours and line styles from the
' overlay mode in cmbOverlayMode and the data-source index, so overlaid sources can be told apart.
' DrawAxis leaves the Graphics scaled by 1/CL.scale, and DrawGraphSeriesBar clips to the drawing
' area and then removes the clip.
Option Compare Text

Imports Plotsy.modPLOTSY
Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one axis (0 = X, 1 = Y1, 2 = Y2): first the title, then ticks and labels stepping from
    ''' calcMin to calcMax by calcInc. It returns early when there is no template, no app type, no
    ''' such axis, or no computed scale. On return, the transform has been reset and rescaled by
    ''' 1/CL.scale, and every font, brush, pen and StringFormat created here has been disposed.
    ''' </summary>
    Private Sub DrawAxis(ByRef gr As Graphics, ByVal AxisID As Integer, ByVal curDataSource() As clsDataSource, Optional ByVal ClearArea As Boolean = False)
        'Parameters:
        'GR:graphics object to draw to
        'AxisID: 0 - X axis, 1 - Y Axis, 2 - Y1 Axis (second Y axis)
        If curDataSource(0).curGraphTemplateID = -1 Then Exit Sub
        With Graph(curDataSource(0).curGraphTemplateID)
            If .AppTypeID = -1 Then Exit Sub
            If (AxisID > .Axes.GetUpperBound(0)) Then Exit Sub
            With .Axes(AxisID)
                ' A zero calcScale means the axis has no usable scale; every pixel position below
                ' is calcScale times a value, so without this exit they would all collapse onto
                ' the axis start.
                If .calcScale = 0 Then Exit Sub

                ' Optionally repaints the axis band before drawing, so labels drawn earlier do not
                ' show through; an AxisID outside 0 to 2 leaves r empty and fills nothing.
                If (ClearArea) Then
                    Dim r As New RectangleF
                    Select Case AxisID
                        Case 0
                            PosToRectF(CL.ax, r)
                        Case 1
                            PosToRectF(CL.ay1, r)
                        Case 2
                            PosToRectF(CL.ay2, r)
                    End Select
                    gr.FillRectangle(Brushes.WhiteSmoke, r)
                End If

                'Set up the font for the axis title
                Dim titleFont As Font
                Dim titleBrush As SolidBrush

                'make title font
                Dim sf As New StringFormat
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                ' The title font copies the stored font but scales its size by CL.txtscl; it is a
                ' new object, so it is disposed once the title has been drawn.
                titleFont = New Font(Fonts(.TitleFontID).fnt.FontFamily, Fonts(.TitleFontID).fnt.Size * CL.txtscl, Fonts(.TitleFontID).fnt.Style)
                titleBrush = New SolidBrush(Colours(.TitleColourID).colour)

                'Print the main title
                Dim strTitle As String
                strTitle = ""
                ' Bar-series graphs whose Y1 title, after field substitution, contains a backslash
                ' carry two unit names in one title. For example, "Count \ Region" gives "Region"
                ' on the X axis and "Count" on the Y1 axis, while the Y2 axis gets the whole
                ' string.
                If Graph(curDataSource(0).curGraphTemplateID).GraphType = eGraphType.BarSeries AndAlso _
                    Graph(curDataSource(0).curGraphTemplateID).Axes.GetUpperBound(0) >= 1 AndAlso _
                    UpdateGraphFields(Graph(curDataSource(0).curGraphTemplateID).Axes(1).TitleText, Graph(curDataSource(0).curGraphTemplateID)).Contains("\") Then
                    '2 y units display in different axis titles
                    strTitle = UpdateGraphFields(Graph(curDataSource(0).curGraphTemplateID).Axes(1).TitleText.Replace("[Y1Unit]", ""), Graph(curDataSource(0).curGraphTemplateID))
                    If AxisID = 0 Then
                        strTitle = strTitle.Split("\")(1).Trim
                    ElseIf AxisID = 1 Then
                        strTitle = strTitle.Split("\")(0).Trim
                    End If
                Else
                    strTitle = .TitleText
                    strTitle = UpdateGraphFields(strTitle, Graph(curDataSource(0).curGraphTemplateID))
                End If

                'calculate middle position for x,y1,y2 titles
                Dim location As Single
                ' Pixel distance from the axis start to its midpoint, used to centre the title;
                ' for example, calcMin 0, calcMax 100 and calcScale 4 give 200.
                location = CSng(((.calcMax - .calcMin) / 2) * .calcScale)

                Select Case AxisID
                    Case 0
                        ' The X title is centred horizontally and placed three quarters of the way
                        ' down the X axis band.
                        gr.DrawString(strTitle, titleFont, titleBrush, CL.ax.x + location, CL.ax.y + (CL.ax.ht * 0.75), sf)
                    Case 1
                        ' Y titles are drawn by moving the origin to the title centre and rotating
                        ' by -90 degrees, so the text reads bottom to top; location is subtracted
                        ' from the band's bottom because screen y grows downward.
                        gr.TranslateTransform(CL.ay1.x + (CL.ay1.wd * 0.25), CL.ay1.y + CL.ay1.ht - location)
                        gr.RotateTransform(-90)
                        gr.DrawString(strTitle, titleFont, titleBrush, 0, 0, sf)
                    Case 2
                        gr.TranslateTransform(CL.ay2.x + (CL.ay2.wd * 0.75), CL.ay2.y + CL.ay2.ht - location)
                        gr.RotateTransform(-90)

                        gr.DrawString(strTitle, titleFont, titleBrush, 0, 0, sf)
                End Select
                titleFont.Dispose()
                titleBrush.Dispose()
                ' Clears the title rotation so the ticks are drawn unrotated, then reapplies the
                ' 1/CL.scale scaling that the tick and label coordinates below are drawn under.
                gr.ResetTransform()
                gr.ScaleTransform(1 / CL.scale, 1 / CL.scale)

                'Store line-types in a pen object
                Dim curPen As Pen
                curPen = New Pen(Colours(.TicColourID).colour, LineStyle(.TicLineTypeID).Thickness)
                ' The line style's LineTypeID is cast directly to DashStyle, so stored values must
                ' match the DashStyle enumeration.
                curPen.DashStyle = CType(LineStyle(.TicLineTypeID).LineTypeID, Drawing2D.DashStyle)
                Dim minorPen As Pen
                minorPen = New Pen(Colours(.TicMinorColourID).colour, LineStyle(.TicMinorLineTypeID).Thickness)
                minorPen.DashStyle = CType(LineStyle(.TicMinorLineTypeID).LineTypeID, Drawing2D.DashStyle)

                Dim scaleFont As Font
                scaleFont = New Font(Fonts(.ScaleFontID).fnt.FontFamily, Fonts(.ScaleFontID).fnt.Size * CL.txtscl, Fonts(.ScaleFontID).fnt.Style)
                Dim scaleBrush As SolidBrush
                scaleBrush = New SolidBrush(Colours(.ScaleColourID).colour)

                Dim DataFormat As String = .calcFmt

                ' t0 and t1 are the ends of a major tick across the axis line, t0m0 and t0m1 the
                ' ends of a minor tick at half length, and txtY is the label offset across the
                ' axis (an x coordinate for the Y axes). For example, on the X axis with ax.y 300,
                ' TicSizeLeft 6 and TicSizeRight 4: t0 306, t1 296, t0m0 303, t0m1 298, txtY 326.
                Dim t1, t0, t0m0, t0m1, txtY As Single
                Select Case AxisID
                    Case 0
                        'Axis line
                        t0 = CL.ax.y + .TicSizeLeft
                        t1 = t0 - .TicSizeRight - .TicSizeLeft
                        t0m0 = CL.ax.y + (.TicSizeLeft / 2)
                        t0m1 = t0m0 - .TicSizeLeft / 2 - (.TicSizeRight / 2)
                        txtY = t0 + 20
                        sf.LineAlignment = StringAlignment.Near
                        sf.Alignment = StringAlignment.Center
                    Case 1
                        'Axis line
                        t0 = CL.ay1.x + CL.ay1.wd - .TicSizeLeft
                        t1 = t0 + .TicSizeLeft + .TicSizeRight
                        t0m0 = CL.ay1.x + CL.ay1.wd - (.TicSizeLeft / 2)
                        t0m1 = t0m0 + (.TicSizeLeft / 2) + (.TicSizeRight / 2)
                        ' Y1 labels sit 20 units left of the tick and use Far alignment, so the
                        ' text ends there; Y2 labels sit 20 units right of the tick end and use
                        ' Near alignment.
                        txtY = t0 - 20
                        sf.LineAlignment = StringAlignment.Center
                        sf.Alignment = StringAlignment.Far
                    Case 2
                        'Axis line
                        sf.LineAlignment = StringAlignment.Center
                        sf.Alignment = StringAlignment.Near
                        t0 = CL.ay2.x - .TicSizeLeft
                        t1 = t0 + .TicSizeLeft + .TicSizeRight
                        t0m0 = CL.ay2.x - .TicSizeLeft / 2
                        t0m1 = t0m0 + .TicSizeLeft / 2 + .TicSizeRight / 2
                        txtY = t1 + 20
                End Select

                'Set the scale legend strings
                If .ScaleFormat <> "" Then
                    DataFormat = .ScaleFormat
                End If
                Try
                    Dim stest As String = 1.1.ToString(DataFormat)
                Catch ex As Exception
                    DataFormat = ""
                End Try

                Dim curTick As Double
                curTick = .calcMin

                'Loop between the min and max, printing ticks and labels
                Dim MinorTickStep As Double = 0
                ' Ticks are only drawn for a positive increment, because the loop advances by
                ' calcInc and would never reach calcMax otherwise.
                If .calcInc > 0 Then
                    While curTick <= .calcMax
                        If (AxisID = 0) Then
                            'scale
                            gr.DrawLine(curPen, Convert.ToSingle(CL.drw.x + (.calcScale * (curTick - .calcMin))), t0, Convert.ToSingle(CL.drw.x + (.calcScale * (curTick - .calcMin))), t1)
                            ' On record-ID graphs each label is centred between two ticks (curTick
                            ' + calcInc/2). Because of that, the last tick gets no label, and
                            ' labels are only drawn for ticks that are valid row indices in Data,
                            ' whose second dimension is the row.
                            If (Graph(curDataSource(0).curGraphTemplateID).GraphType = eGraphType.RecordID) Then
                                If (curTick <= .calcMax - .calcInc) Then
                                    If (curTick <= curDataSource(0).Data.GetUpperBound(1)) Then
                                        ' With no X column set, the label is the record number
                                        ' itself; otherwise it is that column's value at row
                                        ' curTick.
                                        If Graph(curDataSource(0).curGraphTemplateID).XAxisColID = -1 Then
                                            gr.DrawString(Convert.ToInt32(curTick).ToString(DataFormat), scaleFont, scaleBrush, Convert.ToSingle(CL.drw.x + (.calcScale * ((curTick + (.calcInc / 2)) - .calcMin))), txtY, sf)
                                        Else
                                            gr.DrawString(curDataSource(0).Data(Graph(curDataSource(0).curGraphTemplateID).XAxisColID, Convert.ToInt32(curTick)).ToString(DataFormat), scaleFont, scaleBrush, Convert.ToSingle(CL.drw.x + (.calcScale * ((curTick + (.calcInc / 2)) - .calcMin))), txtY, sf)

                                        End If
                                    End If
                                End If
                            ElseIf (Graph(curDataSource(0).curGraphTemplateID).GraphType = eGraphType.BarSeries) Then
                                'special case on x axis labels for bar charts
                                'get series name instead
                                'replace with the y1 unit name so it's not repeated more than once
                                Dim curSeries As Integer
                                curSeries = -1
                                If Graph(curDataSource(0).curGraphTemplateID).Axes.GetUpperBound(0) >= 1 Then
                                    Dim strY1Unit As String
                                    strY1Unit = UpdateGraphFields(Graph(curDataSource(0).curGraphTemplateID).Axes(1).TitleText.Replace("[Y1Unit]", ""), Graph(curDataSource(0).curGraphTemplateID))
                                    For SerThmID As Integer = 0 To Graph(curDataSource(0).curGraphTemplateID).SerThm.GetUpperBound(0)
                                        If Graph(curDataSource(0).curGraphTemplateID).SerThm(SerThmID).SeriesKind = eSeriesKind.Cluster Then
                                            If (Graph(curDataSource(0).curGraphTemplateID).SerThm(SerThmID).SeriesType And eSeriesType.Visible) = eSeriesType.Visible Then
                                                'series has to be visible to count for position on graph
                                                curSeries += 1

                                                If curSeries = curTick Then
                                                    Dim strSeries As String = ""
                                                    strSeries = UpdateSeriesName(Graph(curDataSource(0).curGraphTemplateID), Graph(curDataSource(0).curGraphTemplateID).SerThm(SerThmID), 0)
                                                    strSeries = strSeries.Replace(strY1Unit, "")
                                                    gr.DrawString(strSeries, scaleFont, scaleBrush, Convert.ToSingle(CL.drw.x + (.calcScale * ((curTick + (.calcInc / 2)) - .calcMin))), txtY, sf)
                                                    Exit For
                                                End If
                                            End If
                                        End If

                                    Next SerThmID
                                End If
                            Else
                                ' Labels on other graph types show the tick value divided by
                                ' ScaleDivisorCalc, placed at the tick itself rather than between
                                ' ticks.
                                gr.DrawString((curTick / .ScaleDivisorCalc).ToString(DataFormat), scaleFont, scaleBrush, Convert.ToSingle(CL.drw.x + (.calcScale * (curTick - .calcMin))), txtY, sf)
                            End If

                        Else
                            'scale
                            gr.DrawLine(curPen, t0, Convert.ToSingle(CL.drw.y + CL.drw.ht - (.calcScale * (curTick - .calcMin))), t1, Convert.ToSingle(CL.drw.y + CL.drw.ht - (.calcScale * (curTick - .calcMin))))
                            'labels
                            gr.DrawString((curTick / .ScaleDivisorCalc).ToString(DataFormat), scaleFont, scaleBrush, txtY, Convert.ToSingle(CL.drw.y + CL.drw.ht - (.calcScale * (curTick - .calcMin))), sf)
                        End If

                        ' TicMinor is the number of subdivisions per major step, so TicMinor - 1
                        ' minor ticks are drawn between majors, and any past calcMax are skipped.
                        ' For example, calcInc 10 and TicMinor 5 give a step of 2 and minor ticks
                        ' at +2, +4, +6 and +8.
                        If (.TicMinor > 0) Then
                            Dim minortick As Double
                            MinorTickStep = .calcInc / .TicMinor
                            For i As Integer = 1 To .TicMinor - 1
                                minortick = curTick + (i * MinorTickStep)
                                If minortick <= .calcMax Then
                                    If (AxisID = 0) Then
                                        'scale
                                        gr.DrawLine(minorPen, Convert.ToSingle(CL.drw.x + (.calcScale * (minortick - .calcMin))), t0m0, Convert.ToSingle(CL.drw.x + (.calcScale * (minortick - .calcMin))), t0m1)
                                    Else
                                        'scale
                                        gr.DrawLine(minorPen, t0m0, Convert.ToSingle(CL.drw.y + CL.drw.ht - (.calcScale * (minortick - .calcMin))), t0m1, Convert.ToSingle(CL.drw.y + CL.drw.ht - (.calcScale * (minortick - .calcMin))))
                                    End If
                                End If
                            Next
                        End If
                        curTick += .calcInc
                    End While
                End If
                scaleFont.Dispose()
                curPen.Dispose()
                minorPen.Dispose()
                scaleBrush.Dispose()
                sf.Dispose()

            End With
        End With


    End Sub

    ''' <summary>
    ''' Draws one grid line at each major tick of the given axis, only when GridOn is 1 and the
    ''' increment is positive; the pen is built from the axis grid colour and line style and
    ''' disposed at the end.
    ''' </summary>
    Private Sub DrawGrid(ByRef gr As Graphics, ByVal curGraph As clsGraph, ByVal AxisID As Integer)
        With curGraph
            If .AppTypeID = -1 Then Exit Sub
            If (AxisID > .Axes.GetUpperBound(0)) Then Exit Sub
            With .Axes(AxisID)
                'Store line-types in a pen object
                Dim curPen As New Pen(Colours(.GridColourID).colour)
                curPen.Width = LineStyle(.GridLineTypeID).Thickness
                curPen.DashStyle = CType(LineStyle(.GridLineTypeID).LineTypeID, Drawing2D.DashStyle)
                If (.calcInc > 0 AndAlso .GridOn = 1) Then

                    Dim curTick As Double
                    Dim vx As Single = 0
                    Dim vy As Single = 0
                    Dim v1x As Single = 0
                    Dim v1y As Single = 0
                    curTick = .calcMin
                    While curTick <= .calcMax
                        If (AxisID = 0) Then
                            'scale
                            vx = Convert.ToSingle(CL.drw.x + (.calcScale * (curTick - .calcMin)))
                            ' Vertical grid lines run up from the bottom of the drawing area but
                            ' no higher than its width allows, and never above its top. For
                            ' example, drw.y 50, ht 400 and wd 300 give max(150, 50) = 150, so the
                            ' lines span y 450 to 150.
                            vy = System.Math.Max(CL.drw.y + CL.drw.ht - CL.drw.wd, CL.drw.y)
                            v1x = vx
                            v1y = CL.drw.y + CL.drw.ht
                        Else
                            'scale
                            vx = CL.drw.x
                            vy = Convert.ToSingle(CL.drw.y + CL.drw.ht - (.calcScale * (curTick - .calcMin)))
                            ' Horizontal grid lines span the pixel length of the X axis range.
                            ' Axes(0) exists here because AxisID passed the upper-bound check with
                            ' a value above 0.
                            v1x = vx + Convert.ToSingle(curGraph.Axes(0).calcScale * (curGraph.Axes(0).calcMax - curGraph.Axes(0).calcMin))
                            v1y = vy
                        End If

                        gr.DrawLine(curPen, vx, vy, v1x, v1y)
                        curTick += .calcInc
                    End While

                End If

                curPen.Dispose()
            End With
        End With

    End Sub

    ''' <summary>
    ''' Replaces the caller's brush (ByRef): the old brush is disposed, so the caller must pass a
    ''' live brush and keep using the returned one. The brush starts from the template colour.
    ''' </summary>
    Private Sub SetBrush(ByVal ColorID As Integer, ByVal OverlayMethod As Integer, ByVal DataSourceID As Integer, ByRef br As SolidBrush)
        br.Dispose()
        br = New SolidBrush(Colours(ColorID).colour)

        ' With the overlay selector disabled, every source is treated as mode 0.
        If cmbOverlayMode.Enabled = False Then OverlayMethod = 0
        Select Case OverlayMethod
            Case 1
                ' Mode 1 colours each data source from the named colour "Line1", "Line2" and so
                ' on, numbered from 1, so source 0 uses "Line1".
                br.Color = Colours(LookupColourID("Line" & (DataSourceID + 1).ToString("0"))).colour
            ' Mode 2 keeps the template colour for every source.
            Case 2

            Case Else
                If DataSourceID <> 0 Then
                    ' Default mode keeps the first source's colour and washes out the others by
                    ' mapping each channel c to c\4 + 192. For example, R 0 becomes 192 and R 255
                    ' becomes 255.
                    br.Color = Color.FromArgb(255, br.Color.R \ 4 + 192, br.Color.G \ 4 + 192, br.Color.B \ 4 + 192)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Alters the given pen in place instead of replacing it. LineTypeID -2 requests a fixed solid
    ''' outline of width 10 that ignores ColorID; any other value takes colour, width and dash from
    ''' the template and then applies the overlay mode.
    ''' </summary>
    Private Sub SetPen(ByVal ColorID As Integer, ByVal LineTypeID As Integer, ByVal OverlayMethod As Integer, ByVal DataSourceID As Integer, ByRef curpen As Pen)
        If cmbOverlayMode.Enabled = False Then OverlayMethod = 0
        If (LineTypeID = -2) Then
            curpen.Width = 10
            curpen.DashStyle = Drawing2D.DashStyle.Solid
            ' In mode 0, outlines of sources after the first are light grey, so overlays read as
            ' background; all other cases get black.
            If (OverlayMethod = 0 And DataSourceID <> 0) Then
                curpen.Color = Color.LightGray
            Else
                curpen.Color = Color.Black
            End If
        Else
            curpen.Color = Colours(ColorID).colour
            curpen.Width = LineStyle(LineTypeID).Thickness
            curpen.DashStyle = CType(LineStyle(LineTypeID).LineTypeID, Drawing2D.DashStyle)

            Select Case OverlayMethod
                Case 1
                    curpen.Color = Colours(LookupColourID("Line" & (DataSourceID + 1).ToString("0"))).colour
                Case 2
                    ' Mode 2 separates sources by line style: width and dash come from the named
                    ' style "Line{n}", numbered from 1, while the template colour is kept.
                    Dim LineType = LookupLineStyleID("Line" & (DataSourceID + 1).ToString("0"))
                    curpen.Width = LineStyle(LineType).Thickness
                    curpen.DashStyle = CType(LineStyle(LineType).LineTypeID, Drawing2D.DashStyle)

                Case Else
                    If DataSourceID <> 0 Then
                        ' Same wash-out as in SetBrush: each channel c becomes c\4 + 192 for every
                        ' source except the first.
                        curpen.Color = Color.FromArgb(255, curpen.Color.R \ 4 + 192, curpen.Color.G \ 4 + 192, curpen.Color.B \ 4 + 192)
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Draws a rectangle for each data source, bar series and cluster series combination, using the
    ''' first source's template; drawing is clipped to the plot rectangle, and the clip is removed
    ''' at the end.
    ''' </summary>
    Private Sub DrawGraphSeriesBar(ByRef gr As Graphics, ByVal curDataSource() As clsDataSource)
        'bar
        If curDataSource.GetUpperBound(0) = -1 Then Exit Sub
        If curDataSource(0).curGraphTemplateID = -1 Then Exit Sub

        With Graph(curDataSource(0).curGraphTemplateID)
            'initialise pen and brush
            Dim curbrush As SolidBrush

            curbrush = New SolidBrush(Drawing.Color.Beige)
            Dim BlackPen As New Pen(Drawing.Color.Black)

            Dim r As New RectangleF()
            PosToRectF(CL.drw, r)
            Dim reg As New Region(r)
            gr.Clip = reg


            ' Splits the template's series indices into Cluster and Bar lists. An empty list is
            ' replaced by a single -1 entry, so the nested loops below still run once and -1 marks
            ' "no such series".
            Dim SeriesIDClustered() As Integer = {}
            Dim SeriesIDBar() As Integer = {}

            For curSeries As Integer = 0 To .SerThm.GetUpperBound(0)
                If .SerThm(curSeries).SeriesKind = eSeriesKind.Cluster Then
                    ReDim Preserve SeriesIDClustered(SeriesIDClustered.GetUpperBound(0) + 1)
                    SeriesIDClustered(SeriesIDClustered.GetUpperBound(0)) = curSeries
                ElseIf .SerThm(curSeries).SeriesKind = eSeriesKind.Bar Then
                    ReDim Preserve SeriesIDBar(SeriesIDBar.GetUpperBound(0) + 1)
                    SeriesIDBar(SeriesIDBar.GetUpperBound(0)) = curSeries
                End If
            Next
            If SeriesIDClustered.GetUpperBound(0) = -1 Then
                ReDim SeriesIDClustered(0)
                SeriesIDClustered(0) = -1
            End If

            If SeriesIDBar.GetUpperBound(0) = -1 Then
                ReDim SeriesIDBar(0)
                SeriesIDBar(0) = -1
            End If
            ' MaxSeries counts the Bar entries, including a -1 placeholder, and is multiplied by
            ' the number of data sources, because bars sit side by side for each source. Each bar
            ' then gets 80% of one X unit divided among them; for example, calcScale 100 with 2
            ' bar series and 3 sources gives a width of 80/6, about 13.3.
            Dim width As Single = 0
            Dim MaxSeries As Integer = 0
            For x As Integer = 0 To SeriesIDBar.GetUpperBound(0)
                MaxSeries += 1
            Next

            If MaxSeries > 0 Then
                MaxSeries *= (curDataSource.GetUpperBound(0) + 1) 'bars are adjacent for each datasource plotted and conditionally by the group series.

                width = CSng(.Axes(0).calcScale * 0.8 / MaxSeries)
            End If

            For JSourceID As Integer = 0 To curDataSource.GetUpperBound(0)
                Dim curThemeIDBar As Integer = -1
                Dim curThemeIDBarVals() As Double = {}
                For j As Integer = 0 To SeriesIDBar.GetUpperBound(0)

                    Dim curThemeIDClustered As Integer = -1
                    For i As Integer = 0 To SeriesIDClustered.GetUpperBound(0)

                        ' The theme classification is reset for each cluster pass, so values from
                        ' the previous combination never carry over.
                        ReDim curThemeIDBarVals(-1)
                        curThemeIDBar = -1
                        '------------- track off theme bar ----------------------------
                        Dim iBar As Integer
                        ' The bar series ThemeString is classified: "a to b" gives code 1 with
                        ' both bounds (code -2 or -3 if a bound is not numeric), a plain number
                        ' gives code 2, and otherwise code 3 with matched lookup-word indices, or
                        ' -3 if nothing matched. For example, "10 to 20" gives values {10, 20}.
                        If SeriesIDBar(j) <> -1 Then
                            iBar = SeriesIDBar(j)
                            If .SerThm(iBar).ThemeString.Contains(" to ") Then
                                ReDim curThemeIDBarVals(1)
                                curThemeIDBar = 1
                                Dim vs() As String = .SerThm(iBar).ThemeString.Replace(" to ", "|").Split("|")
                                If IsNumeric(vs(0)) Then
                                    curThemeIDBarVals(0) = vs(0)
                                Else
                                    curThemeIDBar = -2
                                End If
                                If IsNumeric(vs(1)) Then
                                    curThemeIDBarVals(1) = vs(1)
                                Else
                                    curThemeIDBar = -3
                                End If
                            ElseIf IsNumeric(.SerThm(iBar).ThemeString) Then
                                'numeric values only
                                ReDim curThemeIDBarVals(0)
                                curThemeIDBar = 2
                                Try
                                    curThemeIDBarVals(0) = CDbl(.SerThm(iBar).ThemeString)
                                Catch ex As Exception
                                    curThemeIDBarVals(0) = 0
                                End Try
                            Else
                                curThemeIDBar = -3
                                ' Words are split on commas, semicolons and colons, and each word
                                ' found in the app's lookup list for defThemeColID appends that
                                ' word's index.
                                Dim themeWords() As String = .SerThm(iBar).ThemeString.Split(","c, ";"c, ":"c)
                                If .defThemeColID <> -1 Then
                                    For Each ss As String In themeWords
                                        For i2 As Integer = 0 To AppInfo(curDataSource(JSourceID).AppTypeID).Lookup(.defThemeColID).Words.GetUpperBound(0)
                                            If AppInfo(curDataSource(JSourceID).AppTypeID).Lookup(.defThemeColID).Words(i2) = ss Then
                                                ReDim Preserve curThemeIDBarVals(curThemeIDBarVals.GetUpperBound(0) + 1)
                                                curThemeIDBarVals(curThemeIDBarVals.GetUpperBound(0)) = i2
                                                curThemeIDBar = 3
                                                Exit For
                                            End If
                                        Next i2
                                    Next
                                End If

                            End If
                        Else
                            ' With no bar series, the cluster series index stands in, so clusters
                            ' are still processed.
                            iBar = SeriesIDClustered(i)
                        End If
                        '------------------------------------------------
                        '------------- track off clustered ----------------------------
                        If (iBar <> -1) Then
                            'clustered series has themed data
                            If SeriesIDClustered(i) <> -1 Then
                                ' A cluster is skipped when its Y axis (YAxisID + 1, since Axes(0)
                                ' is X) does not exist, has no scale, or has a non-positive range.
                                If (.SerThm(SeriesIDClustered(i)).YAxisID < 0) OrElse (.SerThm(SeriesIDClustered(i)).YAxisID + 1 > .Axes.GetUpperBound(0)) OrElse _
                                    (.Axes(.SerThm(SeriesIDClustered(i)).YAxisID + 1).calcScale = 0) OrElse _
                                    (.Axes(.SerThm(SeriesIDClustered(i)).YAxisID + 1).calcMax - .Axes(.SerThm(SeriesIDClustered(i)).YAxisID + 1).calcMin <= 0) Then
                                    'dont plot
                                    Continue For
                                End If
                            End If

                            If .GraphType = eGraphType.BarSeries AndAlso SeriesIDBar(j) <> -1 AndAlso SeriesIDClustered(i) <> -1 Then

                                ' Screen y of value zero on the cluster's Y axis, used as each
                                ' bar's base; for example, drw.y 50, ht 400, calcScale 2 and
                                ' calcMin -10 give 450 - 20 = 430.
                                Dim yb1 As Single = CL.drw.y + CL.drw.ht - CSng(.Axes(.SerThm(SeriesIDClustered(i)).YAxisID + 1).calcScale * (0 - .Axes(.SerThm(SeriesIDClustered(i)).YAxisID + 1).calcMin))

                                Dim idx As Integer = -1
                                'ie. series is fixed against fixed column in record e.g. ThemeString = Age, Col = Age, ThemeID=1
                                For JRowId As Integer = 0 To curDataSource(JSourceID).Data.GetUpperBound(1)
                                    If IsNumeric(.SerThm(SeriesIDBar(j)).ThemeString) AndAlso curDataSource(JSourceID).Data(.SerThm(SeriesIDBar(j)).ThemeColID, JRowId) = .SerThm(SeriesIDBar(j)).ThemeString Then
                                        idx = JRowId
                                        Exit For

                                    End If
                                Next
                                ' A bar is drawn only when a matching row was found and the
                                ' cluster names a Y column to read the height from.
                                If idx <> -1 And .SerThm(SeriesIDClustered(i)).YColID <> -1 Then
                                    SetBrush(.SerThm(SeriesIDBar(j)).ColorID, cmbOverlayMode.SelectedIndex, JSourceID, curbrush)
                                    SetPen(.SerThm(SeriesIDBar(j)).ShapeOutColorID, -2, cmbOverlayMode.SelectedIndex, JSourceID, BlackPen)

                                    'record sets, divide each point by 2, and shift by 1/4 total appropriately for each series as stacked.
                                    'data source set then requires same shift

                                    'bar size
                                    Dim xb As Double = i
                                    Dim xb1 As Double = curDataSource(JSourceID).Data(.SerThm(SeriesIDClustered(i)).YColID, idx)

                                    Dim r1 As New RectangleF
                                    'calc position for the record and series 
                                    r1.X = CL.drw.x + CSng((.Axes(0).calcScale * (xb - .Axes(0).calcMin)) + (.Axes(0).calcScale * 0.1))

                                    ' Height is the cell value times the Y scale, and the top is
                                    ' the zero baseline minus that height.
                                    r1.Height = CSng(.Axes(.SerThm(SeriesIDClustered(i)).YAxisID + 1).calcScale * curDataSource(JSourceID).Data(.SerThm(SeriesIDClustered(i)).YColID, idx))
                                    r1.Y = yb1 - r1.Height
                                    r1.Width = width
                                    ' Bars are then offset by the cluster index times the number
                                    ' of sources, by j bar widths, and by one block of bar-count
                                    ' widths per data source. For example, i 1, 2 sources, j 1,
                                    ' width 10, JSourceID 1 and 2 bar series give +2, +10 and +20.
                                    r1.X += (i * curDataSource.GetLength(0)) + (j * r1.Width)
                                    r1.X += (JSourceID * (SeriesIDBar.GetUpperBound(0) + 1)) * width
                                    ' Each bar is filled with the overlay-adjusted brush and then
                                    ' outlined with the overlay-adjusted pen.
                                    gr.FillRectangle(curbrush, r1)
                                    gr.DrawRectangle(BlackPen, r1.X, r1.Y, r1.Width, r1.Height)
                                End If
                            End If
                        End If
                    Next i
                Next j
            Next JSourceID
            ' The clip is removed so that later drawing on the same Graphics, such as axes, is not
            ' limited to the plot area.
            gr.ResetClip()
            reg.Dispose()
            BlackPen.Dispose()
            curbrush.Dispose()
        End With
    End Sub

End Class
