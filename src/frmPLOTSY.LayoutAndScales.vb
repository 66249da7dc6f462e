' Sets which menu, toolbar and button commands are enabled, turns a page layout into concrete
' rectangles, draws the error text and the title, and computes axis ranges and scales.
' CalcPageLayout fills the shared CL structure with the current page size and item rectangles;
' DrawError and DrawTitle read CL rectangles, and the axis code sizes axes from CL.ax.wd and
' CL.ay1.ht, so those must be set before scaling. CalcAllAxis gathers data ranges through
' CalcMinMax, writes them into the graph templates' axes and passes each axis to CalcScale.
' CalcScale turns a raw range into a rounded range, an increment, a number format, a per-unit
' scale and a divisor label.
Option Compare Text
Option Explicit On
Option Strict On

Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Graph, print, save and export commands need both a data source and a graph template
    ''' selected. Series commands need only those two selections, while theme commands also need the
    ''' template's defThemeColID to be other than -1. Copy, view, new template and data export
    ''' follow the data source selection alone.
    ''' </summary>
    Private Sub EnableButtons()
        Dim EnableGraph As Boolean
        Dim EnableSeries As Boolean
        Dim EnableThemes As Boolean
        EnableGraph = lstDataSource.SelectedIndex > -1 And _
            lstGraphTemplate.SelectedIndex > -1
        EnableSeries = EnableGraph
        EnableThemes = EnableGraph
        ' With both selections made, a template whose defThemeColID is -1 disables the theme
        ' commands but leaves the series commands enabled.
        If EnableGraph Then
            EnableThemes = Not Graph(lstGraphTemplate.SelectedIndex).defThemeColID = -1
            EnableSeries = True
        End If
        tsmEditGraphType.Enabled = EnableGraph
        tsbEditGraphType.Enabled = EnableGraph
        butEditGraphType.Enabled = EnableGraph
        tscEditGraphType.Enabled = EnableGraph
        tsmSeries.Enabled = EnableSeries
        tscSeries.Enabled = EnableSeries
        butSeries.Enabled = EnableSeries
        tsbSeries.Enabled = EnableSeries
        tsmThemes.Enabled = EnableThemes
        tscThemes.Enabled = EnableThemes
        butThemes.Enabled = EnableThemes
        tsbThemes.Enabled = EnableThemes
        ' When a template is selected, exactly one of the two buttons is shown: Series when
        ' defThemeColID is -1, Themes otherwise. With no template selected, both keep their
        ' previous visibility.
        If lstGraphTemplate.SelectedIndex <> -1 Then
            butSeries.Visible = Not Graph(lstGraphTemplate.SelectedIndex).defThemeColID <> -1
            butThemes.Visible = Graph(lstGraphTemplate.SelectedIndex).defThemeColID <> -1
        End If
        ' Deleting and saving a template depend only on the template list, not on the data source.
        tscDeleteGraphTemplate.Enabled = lstGraphTemplate.SelectedIndex > -1
        tscSaveGraphTemplate.Enabled = lstGraphTemplate.SelectedIndex > -1
        tsmSaveGraphTemplate.Enabled = lstGraphTemplate.SelectedIndex > -1
        mnuDataSource.Enabled = lstDataSource.SelectedIndex > -1
        tsmPrintGraph.Enabled = EnableGraph
        tsmPrintPreview.Enabled = EnableGraph
        tsbPrint.Enabled = EnableGraph
        tsbPrintPreview.Enabled = EnableGraph
        tsmSaveGraph.Enabled = EnableGraph
        tsbSaveGraph.Enabled = EnableGraph
        tsmExportGraph.Enabled = EnableGraph
        tsmExportData.Enabled = lstDataSource.SelectedIndex > -1
        tsmCopy.Enabled = lstDataSource.SelectedIndex > -1
        tsbCopy.Enabled = lstDataSource.SelectedIndex > -1
        butNewGraphType.Enabled = lstDataSource.SelectedIndex > -1
        tsbNewGraphType.Enabled = lstDataSource.SelectedIndex > -1
        tsmNewGraphType.Enabled = lstDataSource.SelectedIndex > -1
        tsbViewDataSource.Enabled = lstDataSource.SelectedIndex > -1
        tsmViewDataSource.Enabled = lstDataSource.SelectedIndex > -1
        tscNewGraphTemplate.Enabled = lstDataSource.SelectedIndex > -1
    End Sub

    ''' <summary>
    ''' Copies layout names into cmbLayout position by position, overwriting existing entries and
    ''' appending only when the combo is shorter than Layouts. Combo index n therefore names
    ''' Layouts(n) for every layout.
    ''' </summary>
    Private Sub RefreshLayout()
        Dim ctr As Integer
        For ctr = 0 To Layouts.GetUpperBound(0)
            If ctr >= cmbLayout.Items.Count Then
                cmbLayout.Items.Add(Layouts(ctr).name)
            Else
                cmbLayout.Items(ctr) = Layouts(ctr).name
            End If
        Next ctr
        ' Picks the first layout only when nothing is selected and at least one exists; an
        ' existing selection is kept.
        If cmbLayout.SelectedIndex = -1 And cmbLayout.Items.Count > 0 Then cmbLayout.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Each layout item keeps its horizontal extent in x(0), x(1) and its vertical extent in y(0),
    ''' y(1), and xcalc/ycalc choose how each pair is read. Negative values count from the right or
    ''' bottom page edge. The resolved rectangle is stored in the CL slot chosen by typ, so a later
    ''' item of the same type replaces an earlier one, while border items accumulate.
    ''' </summary>
    Private Sub CalcPageLayout(ByVal LayoutID As Integer, Optional ByVal XOffset As Single = 0, Optional ByVal YOffset As Single = 0)
        'Calculate the CL parameters offset by the xoffset and yoffset provided
        ' used to begin the next page on the second run.
        If LayoutID = -1 Then Exit Sub
        Dim XCalc, YCalc As Single
        Dim ctr As Integer
        Dim tmpPos As typPos
        ' Page size is recorded on CL so later drawing uses the same dimensions that resolved the
        ' edge-relative values below.
        CL.paperWd = PageWidth
        CL.paperHT = PageHeight
        ' Borders are appended on every call, so the list is emptied first; otherwise a second
        ' call would repeat every border.
        ReDim CL.border(-1)
        With Layouts(LayoutID)
            For ctr = 0 To .item.GetUpperBound(0)
                With .item(ctr)
                    Select Case .xcalc
                        ' none: x(0) is the width and x(1) the right edge. With PageWidth 1000 and
                        ' x = {200, -50}, x becomes 1000 - 50 - 200 = 750 and the width 200,
                        ' ending 50 in from the right edge.
                        Case eCalcPos.none
                            tmpPos.wd = .x(0)
                            If .x(1) < 0 Then
                                tmpPos.x = PageWidth + .x(1) - tmpPos.wd
                            Else
                                tmpPos.x = .x(1) - tmpPos.wd
                            End If
                        ' start: x(0) and x(1) are the left and right edges, each measured from
                        ' the right edge when negative. With PageWidth 1000 and x = {100, -100},
                        ' the left edge is 100, the right 900 and the width 800.
                        Case eCalcPos.start
                            tmpPos.x = .x(0)
                            If tmpPos.x < 0 Then tmpPos.x = tmpPos.x + PageWidth
                            XCalc = .x(1)
                            If XCalc < 0 Then XCalc = XCalc + PageWidth
                            tmpPos.wd = XCalc - tmpPos.x
                        ' wd: x(1) is the width and x(0) the left edge. A negative x(0) resolves
                        ' as PageWidth + x(0) + width, so PageWidth 1000 with x = {-300, 200}
                        ' gives a left edge of 900.
                        Case eCalcPos.wd
                            tmpPos.wd = .x(1)
                            If .x(0) < 0 Then
                                tmpPos.x = PageWidth + .x(0) + tmpPos.wd
                            Else
                                tmpPos.x = .x(0)
                            End If
                    End Select
                    ' The vertical pair follows the same three rules against PageHeight, with
                    ' y(0)/y(1) in place of x(0)/x(1) and top/bottom in place of left/right.
                    Select Case .ycalc
                        Case eCalcPos.none
                            tmpPos.ht = .y(0)
                            If .y(1) < 0 Then
                                tmpPos.y = PageHeight + .y(1) - tmpPos.ht
                            Else
                                tmpPos.y = .y(1) - tmpPos.ht
                            End If
                        Case eCalcPos.start
                            tmpPos.y = .y(0)
                            If tmpPos.y < 0 Then tmpPos.y = tmpPos.y + PageHeight
                            YCalc = .y(1)
                            If YCalc < 0 Then YCalc = YCalc + PageHeight
                            tmpPos.ht = YCalc - tmpPos.y
                        Case eCalcPos.wd
                            tmpPos.ht = .y(1)
                            If .y(0) < 0 Then
                                tmpPos.y = PageHeight + .y(0) + tmpPos.ht
                            Else
                                tmpPos.y = .y(0)
                            End If
                    End Select
                    ' Offsets are added after resolving, so edge-relative values are still
                    ' measured from the unshifted page.
                    tmpPos.x = tmpPos.x + XOffset
                    tmpPos.y = tmpPos.y + YOffset
                    ' Items whose typ is not listed are resolved but not stored anywhere.
                    Select Case .typ
                        Case eFileTopic.layGraph
                            CL.grp = tmpPos
                        Case eFileTopic.layTable
                            CL.table = tmpPos
                        Case eFileTopic.layBorder
                            ' Each border item appends one entry to the list emptied above,
                            ' keeping its item's index for the colour and line style.
                            tmpPos.ItemID = ctr
                            ReDim Preserve CL.border(CL.border.GetUpperBound(0) + 1)
                            CL.border(CL.border.GetUpperBound(0)) = tmpPos
                        Case eFileTopic.layFooter
                            CL.ftr = tmpPos
                        Case eFileTopic.layHeader
                            CL.hdr = tmpPos
                        Case eFileTopic.layLegend
                            CL.lgd = tmpPos
                        Case Else
                            'Do nothing
                    End Select
                End With
            Next ctr
        End With

    End Sub
    ' Graphics support functions ---------
    Private Sub PosToRectF(ByRef tmpPos As typPos, ByRef R As RectangleF)
        ' Copies the four fields unchanged into R, which is written in place.
        R.X = tmpPos.x
        R.Y = tmpPos.y
        R.Width = tmpPos.wd
        R.Height = tmpPos.ht
    End Sub
    Private Sub PosToRect(ByRef tmpPos As typPos, ByRef R As Rectangle)
        ' CInt rounds to the nearest integer and sends halves to the even one, so 2.5 becomes 2
        ' and 3.5 becomes 4. Width and height are rounded separately from x and y, so the right
        ' edge can differ by one from the rounded float edge.
        R.X = CInt(tmpPos.x)
        R.Y = CInt(tmpPos.y)
        R.Width = CInt(tmpPos.wd)
        R.Height = CInt(tmpPos.ht)
    End Sub
    ''' <summary>
    ''' Draws msg in red, bold, 160-point Arial, centred in CL.grp, so CalcPageLayout must have set
    ''' CL.grp first. The brush, font and format are created on each call and disposed after
    ''' drawing.
    ''' </summary>
    Private Sub DrawError(ByRef gr As System.Drawing.Graphics, ByVal msg As String)
        Dim brSel As System.Drawing.SolidBrush
        Dim fnt As Font
        Dim fmt As StringFormat
        Dim R As RectangleF
        brSel = New System.Drawing.SolidBrush(Color.Red)
        fnt = New Font("Arial", 160, FontStyle.Bold)
        fmt = New StringFormat
        fmt.Alignment = StringAlignment.Center
        fmt.LineAlignment = StringAlignment.Center
        PosToRectF(CL.grp, R)
        gr.DrawString(msg, fnt, brSel, R, fmt)
        brSel.Dispose()
        fnt.Dispose()
        fmt.Dispose()
    End Sub
    ''' <summary>
    ''' Style and text come from the first run's template only, even when several runs are passed.
    ''' </summary>
    Private Sub DrawTitle(ByRef gr As System.Drawing.Graphics, ByRef gphRuns() As clsDataSource, Optional ByVal ClearArea As Boolean = False)
        Dim brSel As System.Drawing.SolidBrush
        Dim fnt As Font
        Dim fmt As StringFormat
        Dim R As RectangleF
        Dim tmpTitle As String
        With Graph(gphRuns(0).curGraphTemplateID)
            brSel = New System.Drawing.SolidBrush(Colours(.TitleColourID).colour)
            ' Size is the stored font's size times CL.txtscl, while family and style are kept; a
            ' 12-point title font with txtscl 0.5 draws at 6 points.
            fnt = New Font(Fonts(.TitleFontID).fnt.FontFamily, Fonts(.TitleFontID).fnt.Size * CL.txtscl, Fonts(.TitleFontID).fnt.Style)
            fmt = New StringFormat
            fmt.Alignment = StringAlignment.Center
            fmt.LineAlignment = StringAlignment.Center

            PosToRectF(CL.title, R)
            ' Painting the title rectangle WhiteSmoke first keeps a redrawn title from overlapping
            ' the earlier text.
            If ClearArea Then gr.FillRectangle(Brushes.WhiteSmoke, R)
            tmpTitle = .TitleText
            ' Data-source fields are substituted first and graph-template fields second, so text
            ' inserted by the first pass still goes through the second.
            tmpTitle = UpdateDataSourceFields(tmpTitle, gphRuns)
            tmpTitle = UpdateGraphFields(tmpTitle, Graph(gphRuns(0).curGraphTemplateID))
            gr.DrawString(tmpTitle, fnt, brSel, R, fmt)

            brSel.Dispose()
            fnt.Dispose()
            fmt.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' The first source's graph type picks the path. Bar-series graphs get a cluster-count X axis
    ''' and a Y range read from selected rows. All other graphs pool ranges across every source
    ''' under a unit key, so axes sharing a key end up with the same range.
    ''' </summary>
    Private Sub CalcAllAxis(ByVal curDataSource() As clsDataSource, ByVal ByUnits As Boolean)
        Dim DescriptorUnit() As String = New String() {}
        Dim uMin() As Double = New Double() {}
        Dim uMax() As Double = New Double() {}
        Dim uIdx As Integer = -1
        Dim tmpUnit As String
        Dim calcBarMin, calcBarMax As Double
        calcBarMin = 0
        calcBarMax = 0
        If Graph(curDataSource(0).curGraphTemplateID).GraphType = eGraphType.BarSeries Then
            With Graph(curDataSource(0).curGraphTemplateID)
                Dim clusters As Integer
                Dim ctr As Integer
                Dim clusterCtr As Integer
                Dim SerThmID As Integer
                Dim DSCtr As Integer
                Dim FoundCtr As Integer
                Dim FoundRow As Integer
                Dim FoundMinMax As Boolean
                Dim BarYColIDs() As Integer
                Dim BarYValue() As Double
                Dim BarThmColIDs() As Integer
                Dim tmpMin, tmpMax As Double

                ' The X axis counts Cluster series, so three clusters give an X range of 0 to 3.
                clusters = 0
                For ctr = 0 To .SerThm.GetUpperBound(0)
                    If .SerThm(ctr).SeriesKind = eSeriesKind.Cluster Then clusters = clusters + 1
                Next ctr
                .Axes(0).calcMin = 0
                .Axes(0).calcMax = clusters
                ' The Y range is computed and the axes scaled only when the template has at least
                ' one Y axis.
                If .Axes.GetUpperBound(0) > 0 Then
                    FoundMinMax = True
                    ReDim BarYValue(-1)
                    ReDim BarThmColIDs(-1)
                    ReDim BarYColIDs(-1)
                    'First Get a list of the items which are grouped for bar clusters
                    '  Collect into the BarYValues, BarThmColIDs, BarYColIDs, Arrays
                    For SerThmID = 0 To .SerThm.GetUpperBound(0)
                        ' Cluster series supply value columns. Bar series supply a (theme column,
                        ' value) pair that selects a row, but only when ThemeString is numeric;
                        ' other bar series are ignored.
                        If .SerThm(SerThmID).SeriesKind = eSeriesKind.Cluster Then
                            ReDim Preserve BarYColIDs(BarYColIDs.GetUpperBound(0) + 1)
                            BarYColIDs(BarYColIDs.GetUpperBound(0)) = .SerThm(SerThmID).YColID
                        ElseIf .SerThm(SerThmID).SeriesKind = eSeriesKind.Bar Then
                            If IsNumeric(.SerThm(SerThmID).ThemeString) Then
                                ReDim Preserve BarYValue(BarYValue.GetUpperBound(0) + 1)
                                BarYValue(BarYValue.GetUpperBound(0)) = CDbl(.SerThm(SerThmID).ThemeString)
                                ReDim Preserve BarThmColIDs(BarThmColIDs.GetUpperBound(0) + 1)
                                BarThmColIDs(BarThmColIDs.GetUpperBound(0)) = .SerThm(SerThmID).ThemeColID
                            End If
                        End If
                    Next SerThmID
                    'Find the min and max values between all the clusters by looping all rows in DataSource()
                    '  For each one, determine the row (FoundRow) of the ThmCol for the current SerThm Theme, then find the min and max
                    '  of the Cluster Yids at that row. 
                    For DSCtr = 0 To curDataSource.GetUpperBound(0)
                        ' Only sources using the first source's template contribute, and for each
                        ' bar value only the first row whose theme column matches is used.
                        If curDataSource(0).curGraphTemplateID = curDataSource(DSCtr).curGraphTemplateID Then
                            For FoundCtr = 0 To BarYValue.GetUpperBound(0)
                                FoundRow = -1
                                ' Data is indexed (column, row), so GetUpperBound(1) is the last
                                ' row index.
                                For clusterCtr = 0 To curDataSource(DSCtr).Data.GetUpperBound(1)
                                    If curDataSource(DSCtr).Data(BarThmColIDs(FoundCtr), clusterCtr) = BarYValue(FoundCtr) Then
                                        FoundRow = clusterCtr
                                        Exit For
                                    End If
                                Next clusterCtr
                                If FoundRow <> -1 Then
                                    For clusterCtr = 0 To BarYColIDs.GetUpperBound(0)
                                        ' FoundMinMax lets the first value found seed both min and
                                        ' max, and later values only widen them; values 4, 9 and
                                        ' -2 give -2 to 9.
                                        If FoundMinMax Then
                                            FoundMinMax = False
                                            tmpMin = curDataSource(DSCtr).Data(BarYColIDs(clusterCtr), FoundRow)
                                            tmpMax = curDataSource(DSCtr).Data(BarYColIDs(clusterCtr), FoundRow)
                                        Else
                                            If tmpMin > curDataSource(DSCtr).Data(BarYColIDs(clusterCtr), FoundRow) Then tmpMin = curDataSource(DSCtr).Data(BarYColIDs(clusterCtr), FoundRow)
                                            If tmpMax < curDataSource(DSCtr).Data(BarYColIDs(clusterCtr), FoundRow) Then tmpMax = curDataSource(DSCtr).Data(BarYColIDs(clusterCtr), FoundRow)
                                        End If
                                    Next clusterCtr
                                End If
                            Next FoundCtr
                        End If
                    Next DSCtr
                    ' If no bar value matched any row, tmpMin and tmpMax are still their default
                    ' 0, and CalcScale turns the 0 to 0 range into a zero scale.
                    .Axes(1).calcMin = tmpMin
                    .Axes(1).calcMax = tmpMax
                    ' Only axes 0 and 1 are scaled here: the X axis across CL.ax.wd and the first
                    ' Y axis across CL.ay1.ht.
                    CalcScale(Graph(curDataSource(0).curGraphTemplateID), 0, CL.ax.wd)
                    CalcScale(Graph(curDataSource(0).curGraphTemplateID), 1, CL.ay1.ht)
                End If
            End With
        Else
            Dim DSCtr As Integer
            Dim AxisCtr As Integer
            Dim tmpYColID() As Integer
            Dim tmpThmColID() As Integer
            Dim SerThmCtr As Integer
            ' First pass: each axis of each source gets a unit key, and its data columns are
            ' folded into uMin/uMax at that key's index in DescriptorUnit.
            For DSCtr = 0 To curDataSource.GetUpperBound(0)
                For AxisCtr = 0 To Graph(curDataSource(DSCtr).curGraphTemplateID).Axes.GetUpperBound(0)
                    ReDim tmpYColID(-1)
                    ReDim tmpThmColID(-1)
                    ' The X axis key is "RECORDID" for record-ID graphs, whose range comes from
                    ' row numbers (column -1). Otherwise it is "X" plus the units, or the index
                    ' "0", with data read from XAxisColID. The "X" prefix keeps an X axis apart
                    ' from a Y axis with the same units.
                    If AxisCtr = 0 Then 'Collect all the YColIDs from the Series collection pointing to this Axis
                        ReDim tmpYColID(0)
                        ReDim tmpThmColID(0)
                        tmpThmColID(0) = -1
                        If Graph(curDataSource(DSCtr).curGraphTemplateID).GraphType = eGraphType.RecordID Then
                            tmpUnit = "RECORDID"
                            tmpYColID(0) = -1
                        Else
                            If ByUnits Then
                                tmpUnit = "X" & Graph(curDataSource(DSCtr).curGraphTemplateID).Axes(AxisCtr).calcUnits
                            Else
                                tmpUnit = AxisCtr.ToString("0")
                            End If
                            tmpYColID(0) = Graph(curDataSource(DSCtr).curGraphTemplateID).XAxisColID
                        End If
                    Else
                        ' A Y axis key is its units when ByUnits is set and its index otherwise,
                        ' so with ByUnits off, axis 2 of every source shares one range.
                        If ByUnits Then
                            tmpUnit = Graph(curDataSource(DSCtr).curGraphTemplateID).Axes(AxisCtr).calcUnits
                        Else
                            tmpUnit = AxisCtr.ToString("0")
                        End If
                        For SerThmCtr = 0 To Graph(curDataSource(DSCtr).curGraphTemplateID).SerThm.GetUpperBound(0)
                            With Graph(curDataSource(DSCtr).curGraphTemplateID).SerThm(SerThmCtr)
                                ' YAxisID counts Y axes from 0, while AxisCtr counts the X axis as
                                ' 0, hence the +1: a series with YAxisID 0 belongs to axis 1.
                                If .YAxisID + 1 = AxisCtr Then
                                    ReDim Preserve tmpYColID(tmpYColID.GetUpperBound(0) + 1)
                                    ReDim Preserve tmpThmColID(tmpThmColID.GetUpperBound(0) + 1)
                                    tmpYColID(tmpYColID.GetUpperBound(0)) = .YColID
                                    tmpThmColID(tmpThmColID.GetUpperBound(0)) = .ThemeColID
                                End If
                            End With
                        Next SerThmCtr
                    End If
                    ' An empty key, which a Y axis with blank units gets under ByUnits, is skipped
                    ' in both passes, so that axis keeps its earlier range and scale.
                    If tmpUnit <> "" Then
                        'Look for axis in the uIdx array
                        uIdx = -1
                        For SerThmCtr = 0 To DescriptorUnit.GetUpperBound(0)
                            If tmpUnit = DescriptorUnit(SerThmCtr) Then
                                uIdx = SerThmCtr
                                Exit For
                            End If
                        Next SerThmCtr

                        'If not found, then add it to the array
                        If uIdx = -1 Then
                            ReDim Preserve DescriptorUnit(DescriptorUnit.GetUpperBound(0) + 1)
                            uIdx = DescriptorUnit.GetUpperBound(0)
                            DescriptorUnit(uIdx) = tmpUnit
                        End If

                        'If the index is new then resize the calcmin,calcmax arrays
                        Dim ReDimForNewUIdx As Boolean
                        ReDimForNewUIdx = False
                        ' New slots start at 0 from ReDim Preserve, and only the first column of a
                        ' key's first axis initialises the slot; later columns and axes only widen
                        ' it. An axis with no series still adds its key with a 0 to 0 slot, so
                        ' later axes with that key widen from 0.
                        If uIdx > uMin.GetUpperBound(0) Then
                            ReDim Preserve uMin(uIdx)
                            ReDim Preserve uMax(uIdx)
                            ReDimForNewUIdx = True
                        End If

                        For SerThmCtr = 0 To tmpYColID.GetUpperBound(0)
                            ' Two sources with a "kg" Y axis whose columns span 10 to 50 and 5 to
                            ' 80 pool to 5 to 80.
                            CalcMinMax(curDataSource(DSCtr), tmpYColID(SerThmCtr), uMin(uIdx), uMax(uIdx), ReDimForNewUIdx And SerThmCtr = 0)
                        Next SerThmCtr
                    End If
                Next AxisCtr
            Next DSCtr

            'Now calculate the scale for the axis sets for both X and Y axis
            'For each axis in each datasource which contains a matching unit set the calculated min and max
            For DSCtr = 0 To curDataSource.GetUpperBound(0)
                With curDataSource(DSCtr)
                    ' Sources whose own graph is bar series are skipped here, although the first
                    ' pass pooled their columns.
                    If Graph(.curGraphTemplateID).GraphType <> eGraphType.BarSeries Then
                        For AxisCtr = 0 To Graph(.curGraphTemplateID).Axes.GetUpperBound(0)
                            If AxisCtr = 0 Then
                                If Graph(curDataSource(DSCtr).curGraphTemplateID).GraphType = eGraphType.RecordID Then
                                    tmpUnit = "RECORDID"
                                ElseIf ByUnits Then
                                    tmpUnit = "X" & Graph(curDataSource(DSCtr).curGraphTemplateID).Axes(AxisCtr).calcUnits
                                Else
                                    tmpUnit = AxisCtr.ToString("0")
                                End If
                            Else
                                If ByUnits Then
                                    tmpUnit = Graph(curDataSource(DSCtr).curGraphTemplateID).Axes(AxisCtr).calcUnits
                                Else
                                    tmpUnit = AxisCtr.ToString("0")
                                End If
                            End If
                            If tmpUnit <> "" Then
                                For SerThmCtr = 0 To DescriptorUnit.GetUpperBound(0)
                                    If tmpUnit = DescriptorUnit(SerThmCtr) Then
                                        ' In the example above, both "kg" axes receive 5 to 80
                                        ' before CalcScale pads and rounds them.
                                        Graph(.curGraphTemplateID).Axes(AxisCtr).calcMin = uMin(SerThmCtr)
                                        Graph(.curGraphTemplateID).Axes(AxisCtr).calcMax = uMax(SerThmCtr)
                                        If AxisCtr = 0 Then
                                            CalcScale(Graph(.curGraphTemplateID), AxisCtr, CL.ax.wd)
                                        Else
                                            CalcScale(Graph(.curGraphTemplateID), AxisCtr, CL.ay1.ht)
                                        End If
                                        Exit For
                                    End If
                                Next SerThmCtr
                            End If
                        Next AxisCtr
                    End If
                End With
            Next DSCtr

        End If
    End Sub
    ''' <summary>
    ''' Writes its results into the axis: calcMin/calcMax rounded to whole increments, calcInc,
    ''' calcFmt (only when the increment is computed here), calcScale in size units per data unit,
    ''' ScaleDivisorCalc and ScaleDivisorDesc.
    ''' </summary>
    Private Sub CalcScale(ByVal curGraph As clsGraph, ByVal AxisId As Integer, ByVal size As Double)
        'This functions calculates the scale, min, max, increment and formatting string of a axis
        Dim quotient As Double
        Dim Scale As Single
        With curGraph
            'If we override the scale then we accept the values set by the user
            If .Axes(AxisId).OverrideScale = 1 Then
                ' With OverrideScale set to 1, the user's min and max replace the computed range,
                ' but they are still rounded to the increment below.
                .Axes(AxisId).calcMin = .Axes(AxisId).min
                .Axes(AxisId).calcMax = .Axes(AxisId).max
            Else
                'For axis # > 0 then add 2% more of space to the top and bottom, and rationalize the min and max so that
                '  zero is both top or bottom.
                If AxisId > 0 Then
                    ' Y axes are stretched to include zero, then 2% of the span is added to each
                    ' non-zero end: 10 to 80 becomes 0 to 80, then 0 to 81.6.
                    If .Axes(AxisId).calcMin > 0 Then .Axes(AxisId).calcMin = 0
                    If .Axes(AxisId).calcMax < 0 Then .Axes(AxisId).calcMax = 0
                    quotient = (.Axes(AxisId).calcMax - .Axes(AxisId).calcMin) * 0.02
                    If .Axes(AxisId).calcMax <> 0 Then .Axes(AxisId).calcMax = .Axes(AxisId).calcMax + quotient
                    If .Axes(AxisId).calcMin <> 0 Then .Axes(AxisId).calcMin = .Axes(AxisId).calcMin - quotient
                End If
            End If
            ' A zero or negative span gives a zero scale and skips increment, rounding and
            ' divisor, so the label below uses whatever ScaleDivisorCalc held before.
            If .Axes(AxisId).calcMax - .Axes(AxisId).calcMin <= 0 Then
                'If there is only one possible value then pick zero as the only value
                '  currently doesn't check the increment setting from the graph template.
                .Axes(AxisId).calcScale = 0
            Else
                Scale = 0
                ' This overwrites the template's own inc for the X axis of record-ID and
                ' bar-series graphs, not just the computed value.
                If AxisId = 0 And (.GraphType = eGraphType.RecordID Or .GraphType = eGraphType.BarSeries) Then
                    .Axes(AxisId).inc = 1 'Force increment of 1 for records
                End If
                ' When inc comes from the template, calcFmt is not set here and keeps its earlier
                ' value.
                If .Axes(AxisId).inc <> 0 Then
                    'Use increment supplied in the graph template
                    .Axes(AxisId).calcInc = .Axes(AxisId).inc
                Else
                    'Calculate an appropriate increment setting so that there will be at least 2-10 sections to the axis
                    quotient = .Axes(AxisId).calcMax - .Axes(AxisId).calcMin
                    ' Starts at 1,000,000, divides by 10 until the increment is no larger than the
                    ' span, then refines by the number of steps. A span of 81.6 reaches 10, which
                    ' gives 8.16 steps (fewer than 10), so the increment becomes 5. A span of 3
                    ' reaches 1, which gives 3 steps (fewer than 5), so the increment becomes 0.2,
                    ' giving 15 steps.
                    .Axes(AxisId).calcInc = 1000000
                    ' The calcInc > 0 test ends the loop if repeated division underflows to zero
                    ' for an extremely small span.
                    Do While .Axes(AxisId).calcInc > quotient And .Axes(AxisId).calcInc > 0 'Special check for very small increments
                        .Axes(AxisId).calcInc = .Axes(AxisId).calcInc / 10
                    Loop
                    If (quotient / .Axes(AxisId).calcInc) < 2 Then
                        .Axes(AxisId).calcInc = .Axes(AxisId).calcInc / 10
                    End If
                    If (quotient / .Axes(AxisId).calcInc) < 5 Then
                        .Axes(AxisId).calcInc = .Axes(AxisId).calcInc / 5
                    End If
                    If (quotient / .Axes(AxisId).calcInc) < 10 Then
                        .Axes(AxisId).calcInc = .Axes(AxisId).calcInc / 2
                    End If
                    .Axes(AxisId).calcFmt = "#,0"
                    ' Decimal places follow the printed increment: 0.2 prints as "0.2", length 3,
                    ' giving "0.0", and 0.05 gives "0.00".
                    If .Axes(AxisId).calcInc < 1 And .Axes(AxisId).calcInc <> 0 Then
                        .Axes(AxisId).calcFmt = "0." & StrDup(.Axes(AxisId).calcInc.ToString.Length() - 2, "0")
                    End If
                End If

                'Round the min/max values to the nearest incremented
                quotient = Fix(.Axes(AxisId).calcMin / .Axes(AxisId).calcInc)
                ' Fix truncates toward zero, so for a negative non-multiple the product lands
                ' above calcMin and one step is taken down. With min -7 and inc 5, Fix(-1.4) is -1
                ' and -5 > -7, giving -10. calcMin becomes the largest multiple of inc not above
                ' it.
                If quotient * .Axes(AxisId).calcInc > .Axes(AxisId).calcMin Then
                    .Axes(AxisId).calcMin = (quotient - 1) * .Axes(AxisId).calcInc
                Else
                    .Axes(AxisId).calcMin = quotient * .Axes(AxisId).calcInc
                End If

                ' calcMax becomes the smallest multiple of inc not below it: 81.6 with inc 5 gives
                ' 16, and 80 < 81.6, so 85.
                quotient = Fix(.Axes(AxisId).calcMax / .Axes(AxisId).calcInc)
                If quotient * .Axes(AxisId).calcInc < .Axes(AxisId).calcMax Then
                    .Axes(AxisId).calcMax = (quotient + 1) * .Axes(AxisId).calcInc
                Else
                    .Axes(AxisId).calcMax = quotient * .Axes(AxisId).calcInc
                End If

                ' Set the scale to allow for proper division of the axis
                .Axes(AxisId).calcScale = size / (.Axes(AxisId).calcMax - .Axes(AxisId).calcMin)

                'Decide on a reasonable scale depending on increments which are whole numbers. If they are not then do not use a divisor
                If .Axes(AxisId).ScaleDivisorUser = 0 And .Axes(AxisId).calcInc > 0 Then
                    ' Scale is Single, so the Mod test below is done in floating point.
                    Scale = 1
                    .Axes(AxisId).ScaleDivisorCalc = Scale
                    ' ScaleDivisorCalc ends as the largest power of ten dividing calcInc. An
                    ' increment of 5000 passes 1, 10, 100 and 1000 and fails at 10000, giving 1000
                    ' and the label " x 1,000". A fractional increment fails at 1 and gives 1.
                    Do While (.Axes(AxisId).calcInc Mod Scale = 0)
                        .Axes(AxisId).ScaleDivisorCalc = Scale
                        Scale = Scale * 10
                    Loop
                    ' Divisors of 100 or less are dropped, so an increment of 500 keeps plain
                    ' labels.
                    If .Axes(AxisId).ScaleDivisorCalc <= 100 Then .Axes(AxisId).ScaleDivisorCalc = 1
                Else
                    ' A non-zero user divisor always wins; the user divisor is also taken when
                    ' calcInc is not positive.
                    .Axes(AxisId).ScaleDivisorCalc = .Axes(AxisId).ScaleDivisorUser
                End If
            End If

            'Add unit label
            Select Case .Axes(AxisId).ScaleDivisorCalc
                ' A divisor of 1 gives no suffix. Fractional divisors print with up to eight
                ' decimals, such as " x 0.001"; larger ones print with thousands separators, such
                ' as " x 1,000".
                Case 1 'Set Divisor to 1
                    .Axes(AxisId).ScaleDivisorDesc = ""
                    .Axes(AxisId).ScaleDivisorCalc = 1
                Case Is < 1
                    .Axes(AxisId).ScaleDivisorDesc = " x " & .Axes(AxisId).ScaleDivisorCalc.ToString("0.########")
                Case Else
                    .Axes(AxisId).ScaleDivisorDesc = " x " & .Axes(AxisId).ScaleDivisorCalc.ToString("#,0")
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Widens min and max (ByRef) with one column of the source, or with the row index range 0 to
    ''' the last row when ColID is -1. InitializeFirst is ByVal, so clearing it inside affects only
    ''' later rows of this call; the caller decides it per column.
    ''' </summary>
    Private Sub CalcMinMax(ByVal curDataSource As clsDataSource, ByVal ColID As Integer, ByRef min As Double, ByRef max As Double, ByVal InitializeFirst As Boolean)
        Dim tmpValue As Double
        Dim dsCtr As Integer
        If ColID = -1 Then
            If InitializeFirst Then
                ' Data with 5 rows gives 0 to 4; with no rows, the upper bound is -1.
                max = curDataSource.Data.GetUpperBound(1)
                min = 0
                InitializeFirst = False
            Else
                If curDataSource.Data.GetUpperBound(1) > max Then max = curDataSource.Data.GetUpperBound(1)
                If 0 < min Then min = 0
            End If
        Else
            For dsCtr = 0 To curDataSource.Data.GetUpperBound(1)
                ' Data is indexed (column, row), so this walks every row of column ColID.
                tmpValue = curDataSource.Data(ColID, dsCtr)
                ' BADVAL values are skipped; if all are skipped, min and max are left unchanged.
                If tmpValue <> BADVAL Then
                    If InitializeFirst Then
                        max = tmpValue
                        min = tmpValue
                        InitializeFirst = False
                    Else
                        If tmpValue > max Then max = tmpValue
                        If tmpValue < min Then min = tmpValue
                    End If
                End If
            Next dsCtr
        End If
    End Sub
End Class
