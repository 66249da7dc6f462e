' Copies edits from the axis, scale and series controls of the template editor into edtGraph,
' whose Axes array holds the axes and whose SerThm array holds one entry per list row of
' lstSeries, then asks frmPLOTSY to redraw the visible pages. Axis handlers write only while
' tbsEditGraph is visible and series handlers only while grpSeriesTheme is visible, so code can
' hide either container to load controls without the change events writing back. Series edits
' apply to every selected row, while loading reads only the first. Adding and deleting entries
' resizes the arrays with ReDim Preserve, and Option Compare Text makes the string comparisons
' here ignore case.
Option Compare Text

Partial Public Class frmEditTemplate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The list index of cmbAxes is used as the index into edtGraph.Axes, so entry n is axis n.
    ''' </summary>
    Private WithEvents cmbAxes As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Declared WithEvents so that its Handles clause below is wired up.
    ''' </summary>
    Private WithEvents numTickSizeRight As System.Windows.Forms.NumericUpDown



    ''' <summary>
    ''' The control value is stored times 1000, so 0.5 in the box becomes a TicSizeRight of 500.
    ''' </summary>
    Private Sub numTickSizeRight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numTickSizeRight.ValueChanged

        ' Guard shared by the axis handlers: while the tab control is hidden, values set in code
        ' are not copied into the axis.
        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).TicSizeRight = numTickSizeRight.Value * 1000
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, eRedraw.Graph)
        End If

    End Sub

    ''' <summary>
    ''' GridOn is kept as the integer 1 or 0 rather than a Boolean.
    ''' </summary>
    Private Sub chkGridOn_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGridOn.CheckStateChanged

        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).GridOn = IIf(chkGridOn.Checked, 1, 0)
            RefreshPagesVisible(True, eRedraw.Graph)
        End If

    End Sub

    Private Sub numScaleStep_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numScaleStep.ValueChanged

        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).inc = numScaleStep.Value
            ' The axis is refreshed first, then the whole graph.
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID)
            RefreshPagesVisible(True, eRedraw.Graph)
        End If

    End Sub

    ''' <summary>
    ''' The enabled state of the min and max controls follows the check box even while the tab
    ''' control is hidden, so loaded axes show the right state.
    ''' </summary>
    Private Sub chkMinMax_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMinMax.CheckedChanged

        numScaleMax.Enabled = chkMinMax.Checked
        numScaleMin.Enabled = chkMinMax.Checked
        lblScaleMin.Enabled = chkMinMax.Checked
        lblScaleMax.Enabled = chkMinMax.Checked
        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).OverrideScale = IIf(chkMinMax.Checked, 1, 0)
            ' When the override turns on, both bounds are copied from the boxes so the axis uses
            ' the values shown; turning it off leaves min and max unchanged.
            If edtGraph.Axes(curAxisID).OverrideScale = 1 Then
                edtGraph.Axes(curAxisID).max = numScaleMax.Value
                edtGraph.Axes(curAxisID).min = numScaleMin.Value
            End If
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID)
            RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis)
        End If
    End Sub

    ''' <summary>
    ''' The bound is written directly, with no check against max, and the redraw covers series and Y
    ''' axis as well as the graph.
    ''' </summary>
    Private Sub numScaleMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numScaleMin.ValueChanged

        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).min = numScaleMin.Value
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID)
            RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis)
        End If

    End Sub

    Private Sub numScaleMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numScaleMax.ValueChanged

        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).max = numScaleMax.Value
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID)
            RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds cmbYAxis from Axes(1) upward, skipping Axes(0), so combo index k stands for axis
    ''' k+1; with an upper bound of 2 the entries read "Y1 (units)" and "Y2 (units)".
    ''' </summary>
    Private Sub RefreshYAxis(ByVal CurID As Integer)

        Dim ID As Integer
        Dim tmp As String

        cmbYAxis.Items.Clear()
        For ID = 1 To edtGraph.Axes.GetUpperBound(0)
            tmp = "Y" & ID.ToString("0") & " (" & edtGraph.Axes(ID).calcUnits & ")"
            cmbYAxis.Items.Add(tmp)
        Next
        ' Passing -1 leaves nothing selected; any other value selects that combo index and raises
        ' cmbYAxis_SelectedIndexChanged.
        If CurID > -1 Then cmbYAxis.SelectedIndex = CurID

    End Sub

    ''' <summary>
    ''' Loads the first selected series into the editing controls.
    ''' </summary>
    Private Sub lstSeries_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSeries.SelectedIndexChanged

        Dim ID1, ID3 As Integer

        ID1 = 0
        ' Hiding the group makes every series handler skip its write while the controls are set
        ' below; showing it at the end turns them back on.
        grpSeriesTheme.Visible = False

        If lstSeries.SelectedItems.Count > 0 Then

            ' The list row index is used directly as the SerThm index.
            With edtGraph.SerThm(lstSeries.SelectedIndex)
                lblYAxis.Text = "Y Axis:"

                ' The stored column ID is used as the combo index, so cmbYPos entries must follow
                ' the column order.
                cmbYPos.SelectedIndex = .YColID
                cmbTheme.SelectedIndex = .ThemeColID

                txtThemeStr.Text = .ThemeString

                numSymbolSize.Value = .ShapeSize
                txtSeriesname.Text = .NameWithFields

                ' FindStringExact gives -1 when no entry matches, which clears the selection.
                cmbSeriesLineStyle.SelectedIndex = cmbSeriesLineStyle.FindStringExact(.LineType)
                cmbSeriesColor.SelectedIndex = cmbSeriesColor.FindStringExact(.Color)
                cmbSymbol.SelectedIndex = -1

                ' Each symbol entry is converted to Integer and compared with ShapeType; the first
                ' match is selected, and with no match the selection stays at -1.
                For ID1 = 0 To cmbSymbol.Items.Count - 1

                    If CInt(cmbSymbol.Items(ID1)) = .ShapeType Then
                        cmbSymbol.SelectedIndex = ID1
                        Exit For
                    End If
                Next

                ' YAxisID is zero-based from Y1, so a YAxisID of 0 selects "Y1".
                RefreshYAxis(.YAxisID)

                cmbSeriesType.SelectedIndex = -1
                ' Relies on SeriesTypes having the same order as the entries of cmbSeriesType.
                For ID3 = 0 To cmbSeriesType.Items.Count - 1

                    If SeriesTypes(ID3).eType = .SeriesType Then
                        cmbSeriesType.SelectedIndex = ID3
                        Exit For
                    End If
                Next
            End With
            grpSeriesTheme.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The colour name and its list index are stored together.
    ''' </summary>
    Private Sub cmbSeriesColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSeriesColor.SelectedIndexChanged

        Dim ID As Integer

        If grpSeriesTheme.Visible Then

            ' Pattern used by the series handlers: the same value goes to every selected series,
            ' then the pages and the owner-drawn list are redrawn.
            For ID = 0 To lstSeries.SelectedIndices.Count - 1
                edtGraph.SerThm(lstSeries.SelectedIndices(ID)).Color = cmbSeriesColor.Text
                edtGraph.SerThm(lstSeries.SelectedIndices(ID)).ColorID = cmbSeriesColor.SelectedIndex
            Next
            RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis)
            lstSeries.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' LockXAxis is kept as 1 or 0.
    ''' </summary>
    Private Sub chkLockScaleX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLockScaleX.CheckedChanged

        If tbsEditGraph.Visible Then
            edtGraph.Axes(curAxisID).LockXAxis = IIf(chkLockScaleX.Checked, 1, 0)
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID)
            RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis)
        End If

    End Sub

    Private Sub cmbSeriesType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSeriesType.SelectedIndexChanged

        Dim ID As Integer

        ' Skips the cleared selection set during loading, which would otherwise index SeriesTypes
        ' at -1.
        If cmbSeriesType.SelectedIndex > -1 Then


            If grpSeriesTheme.Visible = True Then

                If lstSeries.SelectedIndex >= 0 Then
                    For ID = 0 To lstSeries.SelectedIndices.Count - 1
                        edtGraph.SerThm(lstSeries.SelectedIndices(ID)).SeriesType = SeriesTypes(cmbSeriesType.SelectedIndex).eType
                    Next
                    ' Unlike the other series handlers, this redraw also covers the X axis.
                    RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis Or eRedraw.XAxis)
                    lstSeries.Refresh()
                End If


            End If

        End If

    End Sub

    Private Sub cmbSeriesLineStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSeriesLineStyle.SelectedIndexChanged

        Dim ID As Integer

        If grpSeriesTheme.Visible Then

            For ID = 0 To lstSeries.SelectedIndices.Count - 1
                edtGraph.SerThm(lstSeries.SelectedIndices(ID)).LineType = cmbSeriesLineStyle.Text
                edtGraph.SerThm(lstSeries.SelectedIndices(ID)).LineTypeID = cmbSeriesLineStyle.SelectedIndex
            Next
            RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis)
            lstSeries.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Stores the combo index as YAxisID, so the first entry "Y1" gives 0, which points at Axes(1).
    ''' </summary>
    Private Sub cmbYAxis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbYAxis.SelectedIndexChanged

        Dim ID As Integer

        If grpSeriesTheme.Visible Then

            For ID = 0 To lstSeries.SelectedIndices.Count - 1
                edtGraph.SerThm(lstSeries.SelectedIndices(ID)).YAxisID = cmbYAxis.SelectedIndex
            Next
            RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis)
            lstSeries.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Owner-draws each symbol entry: the item is an eShape value whose circle, filled and outline
    ''' flags choose what is drawn around the point (X+10, Y+10), with its name written from X+50.
    ''' </summary>
    Private Sub cmbSymbol_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbSymbol.DrawItem

        Dim bsh As Brush
        Dim shpPnt, shp As PointF()
        Dim shp0 As eShape
        Dim fr As Drawing.Pen
        Dim ID As Integer
        Dim SymbSize As Single = 6.0F
        Dim redBrush As Brush = Brushes.Red

        e.DrawBackground()

        ' Index -1 comes when there is no item to draw; the background has already been painted.
        If e.Index = -1 Then Exit Sub
        shp0 = cmbSymbol.Items(e.Index)

        ' Selected rows draw outline and text in white so they show on the highlight colour.
        If CBool(e.State And DrawItemState.Selected) Then
            fr = Pens.White
            bsh = Brushes.White
        Else
            fr = Pens.Black
            bsh = Brushes.Black
        End If

        ' A circle of radius SymbSize 6 fills the 12 by 12 box whose corner is at (X+4, Y+4).
        If (shp0 And eShape.circle) = eShape.circle Then

            If (shp0 And eShape.filled) = eShape.filled Then e.Graphics.FillEllipse(redBrush, (e.Bounds.X + 10) - SymbSize, (e.Bounds.Y + 10) - SymbSize, SymbSize * 2, SymbSize * 2)
            If (shp0 And eShape.outline) = eShape.outline Then e.Graphics.DrawEllipse(fr, (e.Bounds.X + 10) - SymbSize, (e.Bounds.Y + 10) - SymbSize, SymbSize * 2, SymbSize * 2)

        Else

            ' Starts from an empty array; the points used afterwards are whatever MakeShape leaves
            ' in shp, as offsets from the symbol centre.
            shp = {}
            MakeShape(SymbSize, shp0, shp)
            ' shpPnt is sized to match shp, then each offset is shifted to the centre point.
            ReDim shpPnt(shp.GetUpperBound(0))

            For ID = 0 To shpPnt.GetUpperBound(0)
                shpPnt(ID).X = (e.Bounds.X + 10) + shp(ID).X
                shpPnt(ID).Y = (e.Bounds.Y + 10) + shp(ID).Y
            Next

            ' The fill is always red, whatever the row state; only the outline changes colour with
            ' selection.
            If (shp0 And eShape.filled) = eShape.filled Then e.Graphics.FillPolygon(redBrush, shpPnt)
            If (shp0 And eShape.outline) = eShape.outline Then e.Graphics.DrawPolygon(fr, shpPnt)
        End If

        e.Graphics.DrawString(shp0.ToString, Font, bsh, New RectangleF(e.Bounds.X + 50, e.Bounds.Y, e.Bounds.Width - 50, e.Bounds.Height))
        e.DrawFocusRectangle()


    End Sub

    Private Sub cmbSymbol_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSymbol.SelectedIndexChanged

        Dim ID As Integer

        If grpSeriesTheme.Visible Then

            For ID = 0 To lstSeries.SelectedIndices.Count - 1
                ' SelectedItem is the eShape value itself, not its index.
                edtGraph.SerThm(lstSeries.SelectedIndices(ID)).ShapeType = cmbSymbol.SelectedItem
            Next
            RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis)
            lstSeries.Refresh()


        End If

    End Sub

    Private Sub numSymbolSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numSymbolSize.ValueChanged

        Dim ID As Integer

        If grpSeriesTheme.Visible Then

            For ID = 0 To lstSeries.SelectedIndices.Count - 1
                edtGraph.SerThm(lstSeries.SelectedIndices(ID)).ShapeSize = numSymbolSize.Value
            Next
            RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis)
            lstSeries.Refresh()


        End If

    End Sub

    ''' <summary>
    ''' Guarded by grpGraph rather than the tab control; the list index becomes GraphType, and this
    ''' is the only redraw here that passes Editing as False, with the widest set of flags.
    ''' </summary>
    Private Sub lstGraphTemplateType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGraphTemplateType.SelectedIndexChanged

        If grpGraph.Visible Then
            With edtGraph
                .GraphType = lstGraphTemplateType.SelectedIndex
                lstSeries.Refresh()
                EditGraphType()
                RefreshPagesVisible(False, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis Or eRedraw.XAxis Or eRedraw.DataSelect Or eRedraw.Zoom)
            End With
        End If

    End Sub

    ''' <summary>
    ''' After the theme row is chosen the list is rebuilt and its last row selected, which loads
    ''' that row through lstSeries_SelectedIndexChanged.
    ''' </summary>
    Private Sub cmdThemeSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdThemeSelect.Click

        SelectThemeRow(edtGraph)
        RefreshSeries()
        lstSeries.SelectedIndices.Clear()
        lstSeries.SelectedIndex = lstSeries.Items.Count - 1

        RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis)

    End Sub

    Private Sub cmdThemeAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdThemeAdd.Click

        Dim ID As Integer
        Dim newID As Integer
        Dim num As Integer

        ' num starts at 1 and gains one for each Bar or Series entry, so with two series and one
        ' bar it reaches 4 before being passed to AddTheme.
        num = 1
        For ID = 0 To edtGraph.SerThm.GetUpperBound(0)
            If edtGraph.SerThm(ID).SeriesKind = eSeriesKind.Bar Or edtGraph.SerThm(ID).SeriesKind = eSeriesKind.Series Then num += 1
        Next

        'Resize Array
        newID = edtGraph.SerThm.GetUpperBound(0) + 1
        ' The array grows by one slot, which holds no object until the next line creates one.
        ReDim Preserve edtGraph.SerThm(newID)
        edtGraph.SerThm(newID) = New clsSerThm

        ' A default theme column of -1 is replaced by 0 before the new entry is built.
        If edtGraph.defThemeColID = -1 Then edtGraph.defThemeColID = 0
        AddTheme(edtGraph.SerThm(newID), edtGraph.GraphType, edtGraph.AppTypeID, edtGraph.defThemeColID, edtGraph.defYAxisColID, num)

        RefreshSeries()
        lstSeries.SelectedIndices.Clear()
        ' Selecting the last list row loads it into the controls through
        ' lstSeries_SelectedIndexChanged.
        lstSeries.SelectedIndex = lstSeries.Items.Count - 1
        RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.Series Or eRedraw.YAxis)

    End Sub

    Private Sub cmbXPos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbXPos.SelectedIndexChanged

        If tbsEditGraph.Visible Then
            ' The first entry of cmbXPos maps to column -1, so picking the third entry (index 2)
            ' stores column 1.
            edtGraph.XAxisColID = cmbXPos.SelectedIndex - 1
            edtGraph.XAxisColname = cmbXPos.Text
            RefreshPagesVisible(True, eRedraw.Graph Or eRedraw.XAxis)
        End If

    End Sub

    Private Sub cmbYPos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbYPos.SelectedIndexChanged

        Dim ID As Integer

        If grpSeriesTheme.Visible Then

            For ID = 0 To lstSeries.SelectedIndices.Count - 1
                With edtGraph.SerThm(lstSeries.SelectedIndices(ID))
                    .YColID = cmbYPos.SelectedIndex
                    ' The legend, the axis units and the template file read the name and units.
                    .YColName = AppInfo(edtGraph.AppTypeID).Col(.YColID).name
                    ' A series whose units change is put on a Y axis again by SetYAxis below.
                    If .Units <> AppInfo(edtGraph.AppTypeID).Col(.YColID).units Then .YAxisID = -1
                    .Units = AppInfo(edtGraph.AppTypeID).Col(.YColID).units
                End With
            Next
            ' SetYAxis runs before RemoveUnusedYAxis, so axes are removed only after series marked
            ' -1 have been placed again.
            SetYAxis(edtGraph)
            RemoveUnusedYAxis(edtGraph)
            RefreshPagesVisible(True, eRedraw.All)
            lstSeries.Refresh()
        End If


    End Sub

    Private Sub cmbTheme_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTheme.SelectedIndexChanged

        Dim ID As Integer

        If grpSeriesTheme.Visible Then

            For ID = 0 To lstSeries.SelectedIndices.Count - 1
                With edtGraph.SerThm(lstSeries.SelectedIndices(ID))
                    ' The combo index is the column ID and also picks the column whose name is
                    ' stored.
                    .ThemeColID = cmbTheme.SelectedIndex
                    .ThemeColName = AppInfo(edtGraph.AppTypeID).Col(.ThemeColID).name
                End With
            Next
            RefreshPagesVisible(True, eRedraw.All)
        End If

    End Sub

    ''' <summary>
    ''' Runs on every keystroke, with a full redraw each time.
    ''' </summary>
    Private Sub txtSeriesname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSeriesname.TextChanged

        Dim ID As Integer

        If grpSeriesTheme.Visible Then

            For ID = 0 To lstSeries.SelectedIndices.Count - 1
                edtGraph.SerThm(lstSeries.SelectedIndices(ID)).NameWithFields = txtSeriesname.Text
            Next
            RefreshPagesVisible(True, eRedraw.All)
        End If


    End Sub

    Private Sub txtThemeStr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtThemeStr.TextChanged

        Dim ID As Integer

        If grpSeriesTheme.Visible Then

            For ID = 0 To lstSeries.SelectedIndices.Count - 1
                ' The text is trimmed before it is stored, while the box keeps what was typed.
                edtGraph.SerThm(lstSeries.SelectedIndices(ID)).ThemeString = txtThemeStr.Text.Trim
            Next
            RefreshPagesVisible(True, eRedraw.All)
        End If

    End Sub


    ''' <summary>
    ''' Deletes the selected series by writing a marker name into each, then compacting SerThm in
    ''' one pass and cutting the array short.
    ''' </summary>
    Private Sub cmdDeleteTheme_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeleteTheme.Click

        Dim ID As Integer
        Dim DelCount As Integer
        Dim DelTxt As String = "!_DELETE_!"

        If grpSeriesTheme.Visible Then

            For ID = lstSeries.SelectedIndices.Count - 1 To 0 Step -1
                edtGraph.SerThm(lstSeries.SelectedIndices(ID)).NameWithFields = DelTxt
            Next
            DelCount = 0
            ' Each kept entry moves down by the number of marked entries before it: with five
            ' entries and rows 1 and 3 marked, entry 2 moves to slot 1 and entry 4 to slot 2.
            For ID = 0 To edtGraph.SerThm.GetUpperBound(0)
                If edtGraph.SerThm(ID).NameWithFields = DelTxt Then
                    DelCount = DelCount + 1
                Else
                    If DelCount > 0 Then
                        edtGraph.SerThm(ID - DelCount) = edtGraph.SerThm(ID)
                    End If
                End If
            Next

            If DelCount > 0 Then
                ' The upper bound drops by DelCount; when every entry is deleted it becomes -1, an
                ' empty array.
                ReDim Preserve edtGraph.SerThm(edtGraph.SerThm.GetUpperBound(0) - DelCount)
                SetYAxis(edtGraph)
                RemoveUnusedYAxis(edtGraph)
                RefreshSeries()
                RefreshPagesVisible(True, eRedraw.All)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forwards to frmPLOTSY; with no arguments it redraws everything with Editing False.
    ''' </summary>
    Private Sub RefreshPagesVisible(Optional ByVal Editing As Boolean = False, Optional ByVal redraw As eRedraw = eRedraw.All)
        frmPLOTSY.RefreshPagesVisible(Editing, redraw)
    End Sub

    ''' <summary>
    ''' Turns an axis ID into its redraw flag, 0 for X, 1 for Y1 and 2 for Y2, and adds the extra
    ''' flags; higher IDs match no case and redraw nothing here.
    ''' </summary>
    Private Sub RefreshPageAxisID(ByRef gr As Graphics, ByVal DataSourceID As Integer, ByVal AxisID As Integer, Optional additional As eRedraw = eRedraw.None)

        Select Case AxisID
            Case 0 'X Axis
                frmPLOTSY.RefreshPagesVisible(True, eRedraw.XAxis + additional)
            Case 1 'Y1 Axis
                frmPLOTSY.RefreshPagesVisible(True, eRedraw.Y1axis + additional)
            Case 2 'Y2 Axis
                frmPLOTSY.RefreshPagesVisible(True, eRedraw.Y2axis + additional)
        End Select

    End Sub

    ''' <summary>
    ''' Opens on the Series tab, copies the help namespace from frmPLOTSY and multiplies the item
    ''' height of each owner-drawn list by scl.
    ''' </summary>
    Private Sub frmEditTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tbsEditGraph.SelectedTab = tabSeries
        hlp.HelpNamespace = frmPLOTSY.hlp.HelpNamespace

        lstSeries.ItemHeight *= scl

        Dim ID As Integer

        For ID = 0 To cmbColor.GetUpperBound(0)
            cmbColor(ID).ItemHeight *= scl
        Next
        For ID = 0 To cmbLineStyles.GetUpperBound(0)
            cmbLineStyles(ID).ItemHeight *= scl
        Next
        For ID = 0 To cmbFont.GetUpperBound(0)
            cmbFont(ID).ItemHeight = cmbFont(ID).ItemHeight * scl
        Next

    End Sub

    ''' <summary>
    ''' Grows Axes by one default axis, rebuilds cmbYAxis without a selection, and adds a matching
    ''' "Y" entry to cmbAxes so that its index still equals the axis index.
    ''' </summary>
    Private Sub butAddYAxis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAddYAxis.Click

        Dim newID As Integer
        newID = edtGraph.Axes.GetUpperBound(0) + 1

        ReDim Preserve edtGraph.Axes(newID)
        edtGraph.Axes(newID) = New clsAxis
        SetAxisDefaults(edtGraph.Axes(newID), newID)
        RefreshYAxis(-1)
        cmbAxes.Items.Add("Y" & newID.ToString("0"))
        cmbAxes.SelectedIndex = newID

    End Sub

    ''' <summary>
    ''' Swaps the axis selected in cmbAxes with the axis given by the Tag of the clicked button,
    ''' then fixes the title placeholders and the series links to match.
    ''' </summary>
    Private Sub butPromote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPromote1.Click, butPromote2.Click

        Dim ID2 As Integer
        Dim ID1 As Integer
        Dim tmp As clsAxis
        Dim ID As Integer
        Dim but As Button

        ' The tab control is hidden so that handlers raised while cmbAxes changes do not write
        ' into the axes during the swap.
        tbsEditGraph.Visible = False

        but = sender
        ID2 = CInt(but.Tag)
        ID1 = cmbAxes.SelectedIndex

        ' Index 0 is the X axis and cannot be swapped, and -1 means nothing is selected.
        If ID1 < 1 Then Exit Sub
        If ID1 = ID2 Then Exit Sub

        tmp = edtGraph.Axes(ID1)
        edtGraph.Axes(ID1) = edtGraph.Axes(ID2)
        edtGraph.Axes(ID2) = tmp

        ' After the swap each axis sits at the other index, so its placeholders are renumbered:
        ' with ID1 3 and ID2 1, the title of the former Y1, now at 3, changes "[Y1Unit]" to
        ' "[Y3Unit]".
        edtGraph.Axes(ID1).TitleText = edtGraph.Axes(ID1).TitleText.Replace("[Y" & ID2.ToString("0") & "Series]", "[Y" & ID1.ToString("0") & "Series]")
        edtGraph.Axes(ID2).TitleText = edtGraph.Axes(ID2).TitleText.Replace("[Y" & ID1.ToString("0") & "Series]", "[Y" & ID2.ToString("0") & "Series]")
        edtGraph.Axes(ID1).TitleText = edtGraph.Axes(ID1).TitleText.Replace("[Y" & ID2.ToString("0") & "Unit]", "[Y" & ID1.ToString("0") & "Unit]")
        edtGraph.Axes(ID2).TitleText = edtGraph.Axes(ID2).TitleText.Replace("[Y" & ID1.ToString("0") & "Unit]", "[Y" & ID2.ToString("0") & "Unit]")

        ' Only entries of kind Series are relinked; YAxisID is zero-based, so axis n is ID n-1.
        For ID = 0 To edtGraph.SerThm.GetUpperBound(0)
            If edtGraph.SerThm(ID).SeriesKind = eSeriesKind.Series Then
                If edtGraph.SerThm(ID).YAxisID = ID1 - 1 Then
                    edtGraph.SerThm(ID).YAxisID = ID2 - 1
                ElseIf edtGraph.SerThm(ID).YAxisID = ID2 - 1 Then
                    edtGraph.SerThm(ID).YAxisID = ID1 - 1
                End If
            End If
        Next

        ' Selecting the axis in its new place before the tab control is shown again.
        cmbAxes.SelectedIndex = ID2
        tbsEditGraph.Visible = True

    End Sub

    Private Sub cmbDivisor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDivisor.SelectedIndexChanged

        If tbsEditGraph.Visible Then

            ' Text that is not numeric, such as an empty entry, stores a divisor of 0.
            If IsNumeric(cmbDivisor.Text) Then
                edtGraph.Axes(curAxisID).ScaleDivisorUser = CDbl(cmbDivisor.Text)
            Else
                edtGraph.Axes(curAxisID).ScaleDivisorUser = 0
            End If
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID)

        End If

    End Sub

    Private Sub cmbFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFormat.SelectedIndexChanged

        If tbsEditGraph.Visible Then

            ' The first entry, or no selection, stores an empty format; any other entry stores its
            ' text.
            If cmbFormat.SelectedIndex < 1 Then

                edtGraph.Axes(curAxisID).ScaleFormat = ""

            Else

                edtGraph.Axes(curAxisID).ScaleFormat = cmbFormat.Text

            End If

            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID)

        End If

    End Sub

    Private Sub txtGraphName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGraphName.TextChanged

        ' Only the name is stored, with no redraw.
        If tbsEditGraph.Visible Then
            edtGraph.Name = txtGraphName.Text
        End If

    End Sub

    Private Sub grpSeriesTheme_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpSeriesTheme.Enter

    End Sub
End Class
