' Sets up and drives the template editor's graph, title and axis pages. Setup fills the colour,
' font and line-style combo arrays from the Colours, Fonts and LineStyle tables, and loads the
' symbol, graph-type and series-type choices; it must run before EditGraph so the lists exist when
' stored names are looked up. EditGraph copies edtGraph into the controls, and EditAxes does the
' same for the axis chosen in cmbAxes. Change handlers write back to edtGraph only while
' tbsEditGraph is visible, so EditAxes hides it while loading, and each write is followed by a
' partial or full redraw. Option Compare Text makes the string equality tests here ignore case.
Option Compare Text
Partial Public Class frmEditTemplate
    Inherits System.Windows.Forms.Form

    Friend Sub Setup()
        ' cmbColor, cmbFont and cmbLineStyles group the combos that share one source table, so
        ' each Update routine can refill every combo of a kind in one loop. A new combo needs a
        ' larger ReDim bound here and an entry in the matching DrawItem Handles list.
        ReDim cmbColor(4)
        cmbColor(0) = cmbColorTitle
        cmbColor(1) = cmbColorAG
        cmbColor(2) = cmbColorAS
        cmbColor(3) = cmbColorAT
        cmbColor(4) = cmbSeriesColor

        ReDim cmbFont(2)
        cmbFont(0) = cmbFontAS
        cmbFont(1) = cmbFontAT
        cmbFont(2) = cmbFontTitle

        ReDim cmbLineStyles(1)
        cmbLineStyles(0) = cmbLineStyleAG
        cmbLineStyles(1) = cmbSeriesLineStyle

        'set up symbol combo
        cmbSymbol.Items.Clear()
        'set of ellipse symbols centred at 0,0
        cmbSymbol.Items.Add(eShape.outline Or eShape.filled Or eShape.circle)
        cmbSymbol.Items.Add(eShape.outline Or eShape.filled Or eShape.square)
        cmbSymbol.Items.Add(eShape.outline Or eShape.filled Or eShape.diamond)
        cmbSymbol.Items.Add(eShape.outline Or eShape.filled Or eShape.triangle)
        cmbSymbol.Items.Add(eShape.outline Or eShape.filled Or eShape.star4)
        cmbSymbol.Items.Add(eShape.outline Or eShape.filled Or eShape.star5)
        cmbSymbol.Items.Add(eShape.outline Or eShape.filled Or eShape.star6)
        cmbSymbol.Items.Add(eShape.outline Or eShape.filled Or eShape.star8)

        'set of 8 point outline shapes in the lower half of a square
        cmbSymbol.Items.Add(eShape.outline Or eShape.circle)
        ' Each item combines outline, filled or both with one shape. This group keeps outline and
        ' drops filled.
        cmbSymbol.Items.Add(eShape.outline Or eShape.square)
        cmbSymbol.Items.Add(eShape.outline Or eShape.diamond)
        cmbSymbol.Items.Add(eShape.outline Or eShape.triangle)
        cmbSymbol.Items.Add(eShape.outline Or eShape.star4)
        cmbSymbol.Items.Add(eShape.outline Or eShape.star5)
        cmbSymbol.Items.Add(eShape.outline Or eShape.star6)
        cmbSymbol.Items.Add(eShape.outline Or eShape.star8)

        'set of 8 point filled shapes in the lower half of a square
        cmbSymbol.Items.Add(eShape.filled Or eShape.circle)
        ' This group keeps filled and drops outline.
        cmbSymbol.Items.Add(eShape.filled Or eShape.square)
        cmbSymbol.Items.Add(eShape.filled Or eShape.diamond)
        cmbSymbol.Items.Add(eShape.filled Or eShape.triangle)
        cmbSymbol.Items.Add(eShape.filled Or eShape.star4)
        cmbSymbol.Items.Add(eShape.filled Or eShape.star5)
        cmbSymbol.Items.Add(eShape.filled Or eShape.star6)
        cmbSymbol.Items.Add(eShape.filled Or eShape.star8)

        'setup graph template types
        ReDim GraphType(2)
        ' Each entry sits at the index equal to its eGraphType value, because EditGraph selects
        ' lstGraphTemplateType by setting SelectedIndex to .GraphType; reordering these entries
        ' would select the wrong name.
        GraphType(0).eType = eGraphType.RecordID
        GraphType(0).name = "Record ID"
        GraphType(1).eType = eGraphType.LinearXAxis
        GraphType(1).name = "Linear X"
        GraphType(2).eType = eGraphType.BarSeries
        GraphType(2).name = "Bar"
        lstGraphTemplateType.DataSource = GraphType

        ReDim SeriesTypes(4)
        SeriesTypes(0).name = "none"
        SeriesTypes(1).name = "Point"
        SeriesTypes(2).name = "Line"
        SeriesTypes(3).name = "Line + Point"
        SeriesTypes(4).name = "Bar"
        ' Entry 0 has no flags, so it lacks Visible, and lstSeries_DrawItem draws only a red cross
        ' for a series of that type.
        SeriesTypes(0).eType = 0
        SeriesTypes(1).eType = eSeriesType.Visible Or eSeriesType.Point
        SeriesTypes(2).eType = eSeriesType.Visible Or eSeriesType.Line
        SeriesTypes(3).eType = eSeriesType.Visible Or eSeriesType.Point Or eSeriesType.Line
        SeriesTypes(4).eType = eSeriesType.Visible Or eSeriesType.Bar
        cmbSeriesType.DataSource = SeriesTypes

        ' These run after the arrays above are built, because they walk cmbLineStyles, cmbFont and
        ' cmbColor.
        UpdateLineStyles()
        UpdateFonts()
        UpdateColors()
    End Sub

    ''' <summary>
    ''' Overwrites existing items in place and appends the rest, so it can be called again after
    ''' LineStyle changes. With 3 items and 5 styles, items 0 to 2 are replaced and 3 and 4 are
    ''' added. Items past the table's length are not removed.
    ''' </summary>
    Private Sub UpdateLineStyles()
        Dim l As Integer
        Dim ls As Integer
        For ls = 0 To cmbLineStyles.GetUpperBound(0)
            For l = 0 To LineStyle.GetUpperBound(0)
                If cmbLineStyles(ls).Items.Count > l Then
                    cmbLineStyles(ls).Items.Item(l) = LineStyle(l)
                Else
                    cmbLineStyles(ls).Items.Add(LineStyle(l))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same replace-then-append pattern as UpdateLineStyles, applied to the three font combos from
    ''' Fonts.
    ''' </summary>
    Private Sub UpdateFonts()
        Dim f As Integer
        Dim fs As Integer
        For fs = 0 To cmbFont.GetUpperBound(0)
            For f = 0 To Fonts.GetUpperBound(0)
                If cmbFont(fs).Items.Count > f Then
                    cmbFont(fs).Items.Item(f) = Fonts(f)
                Else
                    cmbFont(fs).Items.Add(Fonts(f))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same replace-then-append pattern, applied to the five colour combos from Colours. As a
    ''' result, a combo's index matches the Colours index.
    ''' </summary>
    Private Sub UpdateColors()
        Dim c As Integer
        Dim cm As Integer
        For cm = 0 To cmbColor.GetUpperBound(0)
            For c = 0 To Colours.GetUpperBound(0)
                If cmbColor(cm).Items.Count > c Then
                    cmbColor(cm).Items.Item(c) = Colours(c)
                Else
                    cmbColor(cm).Items.Add(Colours(c))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Owner-draws one series row. A 40-pixel sample box on the left holds a cross, bars, a line
    ''' and/or a symbol, chosen by flags. Next comes a 75-pixel label column with the axis or kind,
    ''' then the series name. The row's data is read from edtGraph.SerThm by e.Index, not from the
    ''' list item itself.
    ''' </summary>
    Private Sub lstSeries_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstSeries.DrawItem
        Dim scl As Integer
        Dim scl2 As Integer
        Dim boxwidth As Integer = 40
        Dim boxhalf As Integer = boxwidth \ 2
        Dim symsize As Integer
        Dim symhalf As Integer
        Dim symPen As System.Drawing.Pen
        Dim myBrush As System.Drawing.Brush
        scl = lstSeries.ItemHeight
        scl2 = lstSeries.ItemHeight \ 2
        ' symsize is the text row height, 13 scaled by modPLOTSY.scl, and symhalf centres it
        ' vertically. Example: ItemHeight 20 and scl 1 give symsize 13 and symhalf (20-13)\2 = 3.
        symsize = Convert.ToInt32(13 * modPLOTSY.scl)
        symhalf = (scl - symsize) \ 2
        ' The background is painted before the index check, so a call with index -1 still clears
        ' its area.
        e.DrawBackground()
        If e.Index = -1 Then Exit Sub
        Dim SerThmItem As clsSerThm = edtGraph.SerThm(e.Index)
        'simulate a highlighted item.
        If Convert.ToBoolean(e.State And DrawItemState.Selected) Then
            symPen = Pens.White
            myBrush = System.Drawing.Brushes.White
        Else
            symPen = Pens.Black
            myBrush = System.Drawing.Brushes.Black
        End If
        ' A series without the Visible flag shows only a red cross across the sample box. No bar,
        ' line or symbol is drawn for it.
        If (SerThmItem.SeriesType And eSeriesType.Visible) <> eSeriesType.Visible Then
            Dim invisPen As New Pen(System.Drawing.Color.Red)
            e.Graphics.DrawLine(invisPen, e.Bounds.X + 1, e.Bounds.Y + 1, e.Bounds.X + boxwidth - 1, e.Bounds.Y + scl - 2)
            e.Graphics.DrawLine(invisPen, e.Bounds.X + 1, e.Bounds.Y + scl - 2, e.Bounds.X + boxwidth - 1, e.Bounds.Y + 1)
            invisPen.Dispose()
        Else
            ' Bar series graphs always show four fixed-height, 5-pixel-wide bars starting half a
            ' row height in. Cluster series fill them from Colours entries 7 to 10, one per bar.
            ' Bar series use their own ColorID. Other kinds get black outlines only.
            Dim barheight() As Integer = {12, 8, 17, 14}
            Dim barrect As System.Drawing.Rectangle
            Dim i As Integer
            If edtGraph.GraphType = eGraphType.BarSeries Then 'fixed bar
                For i = 0 To 3
                    barrect.X = e.Bounds.X + scl2 + i * 5
                    ' Subtracting each height from the row bottom gives all four bars a common
                    ' baseline one pixel above the row's lower edge.
                    barrect.Y = e.Bounds.Y + scl - 1 - barheight(i)
                    barrect.Width = 5
                    barrect.Height = barheight(i)
                    If SerThmItem.SeriesKind = eSeriesKind.Cluster Then
                        Dim barbr As New System.Drawing.SolidBrush(Colours(7 + i).colour) 'draw coloured rectangle
                        e.Graphics.FillRectangle(barbr, barrect)
                        barbr.Dispose()
                    ElseIf SerThmItem.SeriesKind = eSeriesKind.Bar Then
                        Dim barbr As New System.Drawing.SolidBrush(Colours(SerThmItem.ColorID).colour) 'draw coloured rectangle
                        e.Graphics.FillRectangle(barbr, barrect)
                        barbr.Dispose()
                    End If
                    e.Graphics.DrawRectangle(Pens.Black, barrect)
                Next
            ElseIf (SerThmItem.SeriesType And eSeriesType.Bar) = eSeriesType.Bar Then 'user bars
                Dim barbr As New System.Drawing.SolidBrush(Colours(SerThmItem.ColorID).colour) 'draw coloured rectangle
                barrect.X = e.Bounds.X + boxhalf \ 2
                barrect.Y = e.Bounds.Y + 1
                barrect.Width = boxhalf
                barrect.Height = scl - 2
                e.Graphics.FillRectangle(barbr, barrect)
                e.Graphics.DrawRectangle(Pens.Black, barrect)
                barbr.Dispose()
                ' On graphs other than Record ID, the bar is also crossed out in red.
                If edtGraph.GraphType <> eGraphType.RecordID Then
                    Dim barPen As New Pen(System.Drawing.Color.Red)
                    e.Graphics.DrawLine(barPen, e.Bounds.X + 1, e.Bounds.Y + 1, e.Bounds.X + boxwidth - 1, e.Bounds.Y + scl - 2)
                    e.Graphics.DrawLine(barPen, e.Bounds.X + 1, e.Bounds.Y + scl - 2, e.Bounds.X + boxwidth - 1, e.Bounds.Y + 1)
                    barPen.Dispose()
                End If
            End If
            ' Line and Point are tested independently, so a Line + Point series draws the line
            ' first and the symbol over it.
            If (SerThmItem.SeriesType And eSeriesType.Line) = eSeriesType.Line Then
                Dim LinePen As New Pen(Colours(SerThmItem.ColorID).colour)
                ' Thickness goes through integer division by 10, so 15 gives width 1 and values
                ' under 10 give 0.
                LinePen.Width = LineStyle(SerThmItem.LineTypeID).Thickness \ 10
                LinePen.DashStyle = LineStyle(SerThmItem.LineTypeID).LineTypeID
                e.Graphics.DrawLine(LinePen, e.Bounds.X + 1, e.Bounds.Y + scl2, e.Bounds.X + boxwidth - 2, e.Bounds.Y + scl2)
                LinePen.Dispose()
            End If
            If (SerThmItem.SeriesType And eSeriesType.Point) = eSeriesType.Point Then
                ' ShapeSize / 10 is the symbol's half-size about the box centre. For example,
                ' ShapeSize 40 gives a circle 8 pixels across.
                Dim symbolsize As Single = Convert.ToSingle(SerThmItem.ShapeSize) / 10
                Dim st As eShape
                st = SerThmItem.ShapeType
                Dim symbolBrush As New System.Drawing.SolidBrush(Colours(SerThmItem.ColorID).colour)
                ' The circle bit selects an ellipse; any other shape is built as a polygon by
                ' MakeShape. Filled and outline are tested separately, so an item with both is
                ' filled in the series colour and then outlined with symPen.
                If (st And eShape.circle) = eShape.circle Then
                    If (st And eShape.filled) = eShape.filled Then e.Graphics.FillEllipse(symbolBrush, e.Bounds.X + boxhalf - symbolsize, e.Bounds.Y + scl2 - symbolsize, symbolsize * 2, symbolsize * 2)
                    If (st And eShape.outline) = eShape.outline Then e.Graphics.DrawEllipse(symPen, e.Bounds.X + boxhalf - symbolsize, e.Bounds.Y + scl2 - symbolsize, symbolsize * 2, symbolsize * 2)
                Else
                    Dim fromorg() As System.Drawing.PointF
                    Dim fromcentred() As System.Drawing.PointF
                    ' fromorg starts as an empty array for MakeShape to fill with offsets, which
                    ' are then shifted to the box centre. The Length check skips drawing when no
                    ' points come back.
                    ReDim fromorg(-1)
                    MakeShape(symbolsize, st, fromorg)
                    ReDim fromcentred(fromorg.GetUpperBound(0))
                    Dim Kpt As Integer
                    For Kpt = 0 To fromcentred.GetUpperBound(0)
                        fromcentred(Kpt).X = e.Bounds.X + boxhalf + fromorg(Kpt).X
                        fromcentred(Kpt).Y = e.Bounds.Y + scl2 + fromorg(Kpt).Y
                    Next
                    If fromcentred.Length > 0 Then
                        If (st And eShape.filled) = eShape.filled Then e.Graphics.FillPolygon(symbolBrush, fromcentred)
                        If (st And eShape.outline) = eShape.outline Then e.Graphics.DrawPolygon(symPen, fromcentred)
                    End If
                End If
                symbolBrush.Dispose()
            End If
        End If
        ' Axes(0) is the X axis, so YAxisID 0 maps to Axes(1) and shows Y1 with that axis's units.
        ' When YAxisID + 1 is past the last axis, Y? is shown instead. With Axes bounds 0 to 2,
        ' YAxisID 1 shows Y2 and YAxisID 2 shows Y?.
        If SerThmItem.SeriesKind = eSeriesKind.Series Then
            If SerThmItem.YAxisID + 1 > edtGraph.Axes.GetUpperBound(0) Then
                e.Graphics.DrawString("Y?", Font, myBrush, New System.Drawing.RectangleF(e.Bounds.X + boxwidth, e.Bounds.Y + symhalf, 75, symsize))
            Else
                e.Graphics.DrawString("Y" & (SerThmItem.YAxisID + 1).ToString("0"), Font, myBrush, New System.Drawing.RectangleF(e.Bounds.X + boxwidth, e.Bounds.Y + symhalf, 25, symsize))
                e.Graphics.DrawString(edtGraph.Axes(SerThmItem.YAxisID + 1).calcUnits, Font, myBrush, New System.Drawing.RectangleF(e.Bounds.X + boxwidth + 25, e.Bounds.Y + symhalf, 50, symsize))
            End If
        ElseIf SerThmItem.SeriesKind = eSeriesKind.Cluster Then
            e.Graphics.DrawString("Cluster", Font, myBrush, New System.Drawing.RectangleF(e.Bounds.X + boxwidth, e.Bounds.Y + symhalf, 75, symsize))
        Else
            e.Graphics.DrawString("Bar", Font, myBrush, New System.Drawing.RectangleF(e.Bounds.X + boxwidth, e.Bounds.Y + symhalf, 75, symsize))
        End If
        ' The name text comes from UpdateSeriesName for this SerThm entry and is drawn after the
        ' sample box and the 75-pixel label column.
        e.Graphics.DrawString(UpdateSeriesName(edtGraph, edtGraph.SerThm(e.Index), -1), Font, myBrush, New System.Drawing.RectangleF(e.Bounds.X + boxwidth + 75, e.Bounds.Y + symhalf, e.Bounds.Width - boxwidth - 65, symsize))
        e.DrawFocusRectangle()
        SerThmItem = Nothing
    End Sub

    ''' <summary>
    ''' All five colour combos share one renderer; DrawItem is raised only for combos set to
    ''' owner-draw.
    ''' </summary>
    Private Sub cmbColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbColorTitle.DrawItem, cmbColorAS.DrawItem, cmbColorAG.DrawItem, cmbColorAT.DrawItem, cmbSeriesColor.DrawItem
        modPLOTSY.DrawItemColour(e)
    End Sub

    Private Sub cmbFont_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbFontTitle.DrawItem, cmbFontAS.DrawItem, cmbFontAT.DrawItem
        DrawItemFont(e)
    End Sub

    Private Sub cmbLineStyles_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLineStyleAG.DrawItem, cmbSeriesLineStyle.DrawItem
        DrawItemLineStyle(e)
    End Sub

    ''' <summary>
    ''' Rebuilds lstSeries from edtGraph.SerThm. Clearing the items leaves no selection, so
    ''' grpSeriesTheme is hidden as well.
    ''' </summary>
    Private Sub RefreshSeries()
        Dim st As Integer
        Dim s As Integer
        lstSeries.Items.Clear()
        ' Series are grouped by SeriesKind Series, Bar and Cluster in that order; a series of any
        ' other kind is not listed.
        For st = eSeriesKind.Series To eSeriesKind.Cluster
            For s = 0 To edtGraph.SerThm.GetUpperBound(0)
                If edtGraph.SerThm(s).SeriesKind = st Then lstSeries.Items.Add(edtGraph.SerThm(s))
            Next
        Next
        grpSeriesTheme.Visible = False
    End Sub

    ''' <summary>
    ''' After SelectSeries changes edtGraph's series, the list is rebuilt and all visible pages are
    ''' fully redrawn.
    ''' </summary>
    Private Sub cmdSelectColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectColumns.Click
        SelectSeries(edtGraph)
        RefreshSeries()
        RefreshPagesVisible(False, eRedraw.All)
    End Sub

    ''' <summary>
    ''' Bar series graphs hide the X column picker. The theme buttons are enabled for bar series, or
    ''' when defThemeColID is not -1. Record ID graphs relabel the pickers as X Label and Bars.
    ''' </summary>
    Private Sub EditGraphType()
        cmbXPos.Visible = Not (edtGraph.GraphType = eGraphType.BarSeries)
        lblxpos.Visible = Not (edtGraph.GraphType = eGraphType.BarSeries)
        cmdThemeAdd.Enabled = (edtGraph.GraphType = eGraphType.BarSeries) Or edtGraph.defThemeColID <> -1
        cmdThemeSelect.Enabled = (edtGraph.GraphType = eGraphType.BarSeries) Or edtGraph.defThemeColID <> -1
        If edtGraph.GraphType = eGraphType.RecordID Then
            lblxpos.Text = "X Label:"
        Else
            lblxpos.Text = "X Axis:"
        End If
        If edtGraph.GraphType = eGraphType.RecordID Then
            lbltheme.Text = "Bars:"
        Else
            lbltheme.Text = "Theme:"
        End If
    End Sub

    ''' <summary>
    ''' Fills the graph page from edtGraph and returns without changes when AppTypeID is -1. The
    ''' column names of AppInfo(.AppTypeID) fill the X, Y and theme pickers.
    ''' </summary>
    Friend Sub EditGraph()
        Dim Row As Integer
        Dim AxisID As Integer
        Dim axtext As String
        With edtGraph
            If .AppTypeID = -1 Then Exit Sub
            ' Relies on each list position equalling its eGraphType value, as arranged in Setup.
            lstGraphTemplateType.SelectedIndex = .GraphType

            EditGraphType()

            cmbXPos.Items.Clear()
            cmbYPos.Items.Clear()
            cmbTheme.Items.Clear()
            cmbXPos.Items.Add("- Row Number -")
            For Row = 0 To AppInfo(.AppTypeID).Col.GetUpperBound(0)
                cmbXPos.Items.Add(AppInfo(.AppTypeID).Col(Row).name)
                cmbYPos.Items.Add(AppInfo(.AppTypeID).Col(Row).name)
                cmbTheme.Items.Add(AppInfo(.AppTypeID).Col(Row).name)
            Next
            ' cmbXPos has an extra first entry, so its index is XAxisColID + 1: -1 selects Row
            ' Number and 0 selects the first column.
            cmbXPos.SelectedIndex = .XAxisColID + 1

            txtGraphName.Text = .Name
            lblGraphAppType.Text = .AppType
            ' An empty Path marks an unsaved graph, so the saved date, path and file name labels
            ' all show NOT SAVED.
            If .Path = "" Then
                lblSavedOn.Text = "NOT SAVED"
                lblpath.Text = "NOT SAVED"
                lblFilename.Text = "NOT SAVED"
            Else
                lblSavedOn.Text = .SavedOn.ToShortDateString & "  " & .SavedOn.ToShortTimeString
                lblpath.Text = .Path
                lblFilename.Text = .FileName
            End If

            txtGraphTitle.Text = .TitleText
            ' Stored names are matched against the item text. If a name is not in the list,
            ' FindStringExact returns -1 and the selection is cleared.
            cmbColorTitle.SelectedIndex = cmbColorTitle.FindStringExact(.TitleColour)
            cmbFontTitle.SelectedIndex = cmbFontTitle.FindStringExact(.TitleFont)
            ' Sizes are stored as integers 1000 times the shown value, so TitleSize 4500 shows
            ' 4.5. The handlers multiply by 1000 on the way back.
            numTitleHeight.Value = .TitleSize / 1000

            cmbAxes.Items.Clear()
            ' Axis 0 is labelled X and the rest Y1, Y2 and so on. Each combo index therefore
            ' equals the Axes index and can be used directly as curAxisID.
            For AxisID = 0 To .Axes.GetUpperBound(0)
                axtext = "Y" & AxisID.ToString("0")
                If AxisID = 0 Then
                    axtext = "X"
                End If
                cmbAxes.Items.Add(axtext)
            Next
            ' When nothing is selected, choosing index 0 raises SelectedIndexChanged, which loads
            ' the X axis through EditAxes.
            If cmbAxes.SelectedIndex = -1 Then cmbAxes.SelectedIndex = 0

            RefreshSeries()

        End With
        ' Shown last, so later control changes reach the handlers, which act only while
        ' tbsEditGraph is visible.
        tbsEditGraph.Visible = True
    End Sub

    ''' <summary>
    ''' Loads one axis into the axis page. The page is hidden while the controls are set, so the
    ''' change handlers ignore these assignments, and shown again at the end. An early exit for
    ''' AppTypeID -1 or AxisID -1 leaves the page as it was.
    ''' </summary>
    Private Sub EditAxes(ByVal edtGraph As clsGraph, ByVal AxisID As Integer)
        If edtGraph.AppTypeID = -1 Then Exit Sub
        If AxisID = -1 Then Exit Sub
        tbsEditGraph.Visible = False
        If AxisID = 0 Then
            lblAxisSize.Text = "Height:"
        Else
            lblAxisSize.Text = "Width:"
        End If
        lblAxesUnits.Text = edtGraph.Axes(AxisID).calcUnits
        ' The label, title, size and grid groups show only for Axes indices 0 to 2, that is X, Y1
        ' and Y2. The scale group is hidden for bar series graphs.
        grpAxislabels.Visible = AxisID <= 2
        grpAxisTitle.Visible = AxisID <= 2
        grpAxisSize.Visible = AxisID <= 2
        grpAxisGrid.Visible = AxisID <= 2
        grpAxisScale.Visible = Not (edtGraph.GraphType = eGraphType.BarSeries)
        ' butPromote1 needs an axis above Y1; butPromote2 needs Y1 or an axis above Y2. With Axes
        ' bounds 0 to 3, AxisID 3 enables both, AxisID 1 only butPromote2 and AxisID 2 only
        ' butPromote1.
        butPromote1.Enabled = (edtGraph.Axes.GetUpperBound(0) >= 1) And (AxisID > 1)
        butPromote2.Enabled = (edtGraph.Axes.GetUpperBound(0) >= 2) And ((AxisID = 1) Or (AxisID > 2))
        Dim found As Boolean
        With edtGraph.Axes(AxisID)
            numAxisSize.Value = .AxisSize / 1000
            txtAxisTitle.Text = .TitleText
            cmbColorAT.SelectedIndex = cmbColorAT.FindStringExact(.TitleColour)
            cmbFontAT.SelectedIndex = cmbFontAT.FindStringExact(.TitleFont)

            ' The stored format is compared with each entry's text, ignoring case. An empty or
            ' unmatched format falls back to entry 0.
            found = False
            If .ScaleFormat <> "" Then
                Dim i As Integer
                For i = 0 To cmbFormat.Items.Count - 1
                    If cmbFormat.Items(i).ToString = .ScaleFormat Then
                        cmbFormat.SelectedIndex = i
                        found = True
                        Exit For
                    End If
                Next
            End If
            If Not found Then cmbFormat.SelectedIndex = 0

            cmbColorAS.SelectedIndex = cmbColorAS.FindStringExact(.ScaleColour)
            cmbFontAS.SelectedIndex = cmbFontAS.FindStringExact(.ScaleFont)
            numScaleStep.Value = .inc
            cmbColorAG.SelectedIndex = cmbColorAG.FindStringExact(.GridColour)
            cmbLineStyleAG.SelectedIndex = cmbLineStyleAG.FindStringExact(.GridLineType)

            numTickSizeLeft.Value = .TicSizeLeft / 1000
            numTickSizeRight.Value = .TicSizeRight / 1000
            ' TicMinor values 2, 5 and 10 map to entries 1 to 3, and any other value, including 0,
            ' selects entry 0. This is the reverse of the map in cmbMinor_SelectedIndexChanged.
            Select Case .TicMinor
                Case 2
                    cmbMinor.SelectedIndex = 1
                Case 5
                    cmbMinor.SelectedIndex = 2
                Case 10
                    cmbMinor.SelectedIndex = 3
                Case Else
                    cmbMinor.SelectedIndex = 0
            End Select
            chkGridOn.Checked = (.GridOn = 1)
            chkMinMax.Checked = (.OverrideScale = 1)
            ' With OverrideScale 1 the user's min and max are shown. Otherwise the computed
            ' calcMin and calcMax fill the boxes.
            If .OverrideScale = 1 Then
                numScaleMin.Value = .min
                numScaleMax.Value = .max
            Else
                numScaleMin.Value = .calcMin
                numScaleMax.Value = .calcMax
            End If
            ' The lock check box applies only to Y axes, so it is hidden for axis 0.
            If AxisID = 0 Then
                chkLockScaleX.Visible = False
            Else
                chkLockScaleX.Visible = True
                chkLockScaleX.Checked = (.LockXAxis = 1)
            End If
            ' The selection is cleared first. A ScaleDivisorUser of 0 preselects entry 0, and then
            ' the first entry whose text equals the divisor's text replaces it. Any other value
            ' with no matching entry leaves nothing selected.
            cmbDivisor.SelectedIndex = -1
            If .ScaleDivisorUser = 0 Then cmbDivisor.SelectedIndex = 0
            Dim d As Integer
            For d = 0 To cmbDivisor.Items.Count - 1
                If cmbDivisor.Items(d).ToString = .ScaleDivisorUser.ToString Then
                    cmbDivisor.SelectedIndex = d
                    Exit For
                End If
            Next
        End With
        tbsEditGraph.Visible = True
    End Sub

    ''' <summary>
    ''' curAxisID is shared state: every axis handler below writes to edtGraph.Axes(curAxisID), so
    ''' it must be set before EditAxes loads the page.
    ''' </summary>
    Private Sub cmbAxes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAxes.SelectedIndexChanged
        curAxisID = cmbAxes.SelectedIndex
        EditAxes(edtGraph, curAxisID)
    End Sub

    ''' <summary>
    ''' Only the title changes, so the redraw is limited to eRedraw.Title, with True passed as
    ''' RefreshPagesVisible's first argument.
    ''' </summary>
    Private Sub txtGraphTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGraphTitle.TextChanged
        If tbsEditGraph.Visible Then
            edtGraph.TitleText = txtGraphTitle.Text
            RefreshPagesVisible(True, eRedraw.Title)
        End If
    End Sub

    ''' <summary>
    ''' Both the colour name and its index are stored. The name is what EditGraph looks up with
    ''' FindStringExact, and the index matches the Colours position because the combo was filled in
    ''' table order.
    ''' </summary>
    Private Sub cmbColorTitle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColorTitle.SelectedIndexChanged
        If tbsEditGraph.Visible Then
            edtGraph.TitleColour = cmbColorTitle.Text
            edtGraph.TitleColourID = cmbColorTitle.SelectedIndex
            RefreshPagesVisible(True, eRedraw.Title)
        End If
    End Sub

    Private Sub cmbFontTitle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFontTitle.SelectedIndexChanged
        If tbsEditGraph.Visible Then
            edtGraph.TitleFont = cmbFontTitle.Text
            edtGraph.TitleFontID = cmbFontTitle.SelectedIndex
            RefreshPagesVisible(True, eRedraw.Title)
        End If
    End Sub

    ''' <summary>
    ''' The title height changes the space the graph needs, so CalcGraphLayout recomputes the layout
    ''' before the full redraw. For example, 4.5 is stored as 4500.
    ''' </summary>
    Private Sub numTitleHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numTitleHeight.ValueChanged
        If tbsEditGraph.Visible Then
            edtGraph.TitleSize = Convert.ToInt32(numTitleHeight.Value * 1000)
            CalcGraphLayout(curLayoutID, edtGraphID, My.Forms.frmPLOTSY.chkGraphOnly.Checked, eMode.screen)
            RefreshPagesVisible(False, eRedraw.All)
        End If
    End Sub

    ''' <summary>
    ''' Same recompute-then-redraw order as the title height, applied to the current axis.
    ''' </summary>
    Private Sub numAxisSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numAxisSize.ValueChanged
        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).AxisSize = Convert.ToInt32(numAxisSize.Value * 1000)
            CalcGraphLayout(curLayoutID, edtGraphID, My.Forms.frmPLOTSY.chkGraphOnly.Checked, eMode.screen)
            RefreshPagesVisible(False, eRedraw.All)
        End If
    End Sub

    ''' <summary>
    ''' Axis title text, title font and colour, and scale font and colour redraw only the current
    ''' axis through RefreshPageAxisID with eRedraw.None.
    ''' </summary>
    Private Sub txtAxisTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAxisTitle.TextChanged
        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).TitleText = txtAxisTitle.Text
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, eRedraw.None)
        End If
    End Sub

    Private Sub cmbColorAT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColorAT.SelectedIndexChanged
        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).TitleColour = cmbColorAT.Text
            edtGraph.Axes(curAxisID).TitleColourID = cmbColorAT.SelectedIndex
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, eRedraw.None)
        End If
    End Sub

    Private Sub cmbFontAT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFontAT.SelectedIndexChanged
        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).TitleFont = cmbFontAT.Text
            edtGraph.Axes(curAxisID).TitleFontID = cmbFontAT.SelectedIndex
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, eRedraw.None)
        End If
    End Sub

    Private Sub cmbFontAS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFontAS.SelectedIndexChanged
        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).ScaleFont = cmbFontAS.Text
            edtGraph.Axes(curAxisID).ScaleFontID = cmbFontAS.SelectedIndex
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, eRedraw.None)
        End If
    End Sub

    Private Sub cmbColorAS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColorAS.SelectedIndexChanged
        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).ScaleColour = cmbColorAS.Text
            edtGraph.Axes(curAxisID).ScaleColourID = cmbColorAS.SelectedIndex
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, eRedraw.None)
        End If
    End Sub

    ''' <summary>
    ''' Grid colour and line style changes trigger a full redraw of the visible pages rather than a
    ''' redraw of one axis.
    ''' </summary>
    Private Sub cmbColorAG_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColorAG.SelectedIndexChanged
        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).GridColour = cmbColorAG.Text
            edtGraph.Axes(curAxisID).GridColourID = cmbColorAG.SelectedIndex
            RefreshPagesVisible(False, eRedraw.All)
        End If
    End Sub

    Private Sub cmbLineStyleAG_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLineStyleAG.SelectedIndexChanged
        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).GridLineType = cmbLineStyleAG.Text
            edtGraph.Axes(curAxisID).GridLineTypeID = cmbLineStyleAG.SelectedIndex
            RefreshPagesVisible(False, eRedraw.All)
        End If
    End Sub

    ''' <summary>
    ''' The entry index maps back to a stored minor tick count of 0, 2, 5 or 10. An index of -1
    ''' leaves TicMinor unchanged but still redraws.
    ''' </summary>
    Private Sub cmbMinor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMinor.SelectedIndexChanged
        If tbsEditGraph.Visible Then
            Select Case cmbMinor.SelectedIndex
                Case 0
                    edtGraph.Axes(curAxisID).TicMinor = 0
                Case 1
                    edtGraph.Axes(curAxisID).TicMinor = 2
                Case 2
                    edtGraph.Axes(curAxisID).TicMinor = 5
                Case 3
                    edtGraph.Axes(curAxisID).TicMinor = 10
            End Select
            RefreshPagesVisible(False, eRedraw.All)
        End If
    End Sub

    ''' <summary>
    ''' The tick size is scaled by 1000 like the other sizes, and the current axis is redrawn with
    ''' eRedraw.Graph.
    ''' </summary>
    Private Sub numTickSizeLeft_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numTickSizeLeft.ValueChanged
        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).TicSizeLeft = Convert.ToInt32(numTickSizeLeft.Value * 1000)
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, eRedraw.Graph)
        End If
    End Sub

End Class
