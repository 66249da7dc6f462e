' Handles the main form's commands: deleting, renaming and selecting data sources and graph
' templates, redrawing the visible pages, exporting, copying and saving graphs, the recent-file
' menu, page layout options, help and template editing. Everything works on shared form state: the
' DataSource and Graph arrays, curDataSource (the data sources selected in lstDataSource),
' glbGraphID (the current template), and NumGraphs with sclPage for paging. Layout changes run
' CalcPageLayout, then CalcGraphLayout, then RefreshPagesVisible, in that order. Selection
' handlers set curDataSource and glbGraphID before anything is drawn. Option Compare Text makes
' the = and <> string tests here ignore case, but not String methods such as EndsWith.
Option Compare Text

Imports System.IO
Imports Microsoft.Win32

Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form

#Region "Page Layout"
    ''' <summary>
    ''' Removes the selected template by shifting later entries down one and shrinking Graph. Data
    ''' sources that used it get -1, and later IDs drop by one. Example: deleting 2 of 5 copies
    ''' Graph(3) to 2 and Graph(4) to 3, and Graph becomes 0..3. A source on ID 4 moves to 3, and
    ''' one on ID 2 becomes -1. The loop bound assumes the list holds one item per Graph entry.
    ''' </summary>
    Private Sub DeleteGraph()
        Dim tmpGraphID As Integer
        Dim i As Integer

        If lstGraphTemplate.SelectedIndex = -1 Then Exit Sub
        tmpGraphID = lstGraphTemplate.SelectedIndex
        For i = lstGraphTemplate.SelectedIndex To lstGraphTemplate.Items.Count - 2
            Graph(i) = Graph(i + 1)
        Next
        ReDim Preserve Graph(Graph.GetUpperBound(0) - 1)
        For i = 0 To DataSource.GetUpperBound(0)
            ' SelectedIndex still names the deleted slot here, because the list is not rebound
            ' until RefreshGraph below.
            If DataSource(i).curGraphTemplateID = lstGraphTemplate.SelectedIndex Then
                DataSource(i).curGraphTemplateID = -1
            ElseIf DataSource(i).curGraphTemplateID > lstGraphTemplate.SelectedIndex Then
                DataSource(i).curGraphTemplateID = DataSource(i).curGraphTemplateID - 1
            End If
        Next
        ' When the last template was deleted, selection moves to the new last one. Deleting the
        ' only template leaves -1.
        If Graph.GetUpperBound(0) < tmpGraphID Then tmpGraphID = Graph.GetUpperBound(0)
        RefreshGraph(tmpGraphID)
        UpdateScroll()
        RefreshPagesVisible(redraw:=eRedraw.All)

    End Sub

    ''' <summary>
    ''' Deletes every selected data source in one pass and keeps the order of the rest. Selected
    ''' slots are first flagged with 1 in TempInt. Each kept entry then moves left by the number
    ''' deleted so far. Example: with 5 sources and 1 and 3 selected, source 2 moves to 1, source 4
    ''' moves to 2, and the array shrinks to 0..2.
    ''' </summary>
    Private Sub DeleteRun()
        Dim CurIndex As Integer
        Dim i, RunsDeleted As Integer
        Dim TempInt() As Integer

        If lstDataSource.SelectedIndex = -1 Then Exit Sub
        CurIndex = lstDataSource.SelectedIndex

        ReDim TempInt(lstDataSource.Items.Count - 1)
        For i = 0 To lstDataSource.SelectedIndices.Count - 1
            TempInt(lstDataSource.SelectedIndices(i)) = 1
        Next i

        RunsDeleted = 0
        For i = 0 To lstDataSource.Items.Count - 1
            If TempInt(i) = 1 Then
                RunsDeleted += 1
            ElseIf RunsDeleted > 0 Then
                DataSource(i - RunsDeleted) = DataSource(i)
            End If
        Next i
        ReDim Preserve DataSource(DataSource.GetUpperBound(0) - RunsDeleted)

        ' CurIndex is the first selected index from before the deletion, so the list reselects
        ' near where the user was.
        RefreshDataSource(CurIndex)
        UpdateScroll()
        RefreshPagesVisible(redraw:=eRedraw.All)
    End Sub

    ''' <summary>
    ''' Asks for a new name, starting with the current one, and applies it only when gInputBox
    ''' leaves result False. The list is refreshed in either case.
    ''' </summary>
    Private Sub RenameDataSource()
        Dim curIndex As Integer
        Dim tmpNewName As String
        Dim tmpClsRD As clsDataSource
        Dim result As Boolean

        If lstDataSource.SelectedIndex = -1 Then Exit Sub
        curIndex = lstDataSource.SelectedIndex

        tmpClsRD = DirectCast(lstDataSource.Items(lstDataSource.SelectedIndex), clsDataSource)

        tmpNewName = tmpClsRD.ToString()
        gInputBox("Rename Data Source", "Enter a new name for this Data Source:", tmpNewName, result)
        If result = False Then
            tmpClsRD.Name = tmpNewName
        End If
        RefreshDataSource(curIndex)
        RefreshPagesVisible(redraw:=eRedraw.All)

        ' The title always shows the first selected data source, which need not be the renamed
        ' one.
        Me.Text = glbTitle & " - [" & curDataSource(0).ToString() & "]"
    End Sub

    Private Sub lstDataSource_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDataSource.DoubleClick
        RenameDataSource()
    End Sub

    ''' <summary>
    ''' Owner-draws each row from DataSource(e.Index) rather than from Items, so the list order must
    ''' match the DataSource array. Selected rows get white text on the selection background.
    ''' </summary>
    Private Sub lstDataSource_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstDataSource.DrawItem
        Dim curDS As clsDataSource
        Dim tmpBrush As Brush
        Dim tmpWidth As Integer

        e.DrawBackground()
        ' Index is -1 when the list has no items. Only the background is painted then.
        If e.Index = -1 Then Exit Sub

        curDS = DataSource(e.Index)
        If CType(e.State And DrawItemState.Selected, Boolean) Then
            tmpBrush = Brushes.White
        Else
            tmpBrush = Brushes.Black
        End If
        ' The text offset is zero, so the text fills the whole row.
        tmpWidth = 0

        e.Graphics.DrawString(curDS.ToString(), e.Font, tmpBrush, _
            New RectangleF(e.Bounds.X + tmpWidth, e.Bounds.Y, e.Bounds.Width - tmpWidth, e.Bounds.Height))
        e.DrawFocusRectangle()

        curDS = Nothing
    End Sub

    ''' <summary>
    ''' Gives the data source the most recently used compatible template: the one with the same
    ''' AppTypeID and ViewColStr and the highest OrderUsed. Starting at -1 lets a template with
    ''' OrderUsed 0 qualify. Because the test is strict, the lower index wins a tie. Example: if
    ''' templates 0 (OrderUsed 3) and 2 (OrderUsed 7) both match, 2 is chosen. If none match,
    ''' curGraphTemplateID is left unchanged.
    ''' </summary>
    Private Sub SetDataSourceCurGraphTemplate(ByVal curDataSource As clsDataSource)
        Dim tmpOrderUsed As Long
        Dim i As Integer

        tmpOrderUsed = -1
        For i = 0 To Graph.GetUpperBound(0)
            If Graph(i).AppTypeID = curDataSource.AppTypeID And
                    Graph(i).ViewColStr = curDataSource.ViewColStr And
                    Graph(i).OrderUsed > tmpOrderUsed Then
                tmpOrderUsed = Graph(i).OrderUsed
                curDataSource.curGraphTemplateID = i
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds curDataSource from the list selection and gives each selected source a template if
    ''' it lacks one. It then makes the first source's template current, creating a custom one if
    ''' none fits, and redraws.
    ''' </summary>
    Private Sub SelectDataSource()
        Dim i, j, tmpCount As Integer

        ReDim curDataSource(lstDataSource.SelectedIndices.Count - 1)
        tmpCount = -1
        For i = 0 To lstDataSource.SelectedIndices.Count - 1
            ' tmpCount is always i - 1 here, so slot i is filled.
            curDataSource(tmpCount + 1) = DirectCast(lstDataSource.SelectedItems(i), clsDataSource)
            tmpCount += 1
        Next i
        ' With nothing selected, tmpCount stays at -1, so curDataSource becomes an empty array
        ' before the exit below, and the commands that need a data source are disabled.
        ReDim Preserve curDataSource(tmpCount)

        If tmpCount = -1 Then EnableButtons() : Exit Sub
        ' Stops early for a source with no application type, without binding templates or updating
        ' buttons.
        If DirectCast(lstDataSource.SelectedItem, clsDataSource).AppTypeID = -1 Then Exit Sub
        lstGraphTemplate.DataSource = Graph
        lstGraphTemplate.Refresh()

        Me.Text = glbTitle & " - [" & curDataSource(0).ToString & "]"
        For i = 0 To curDataSource.GetUpperBound(0)
            If curDataSource(i).curGraphTemplateID = -1 Then
                SetDataSourceCurGraphTemplate(curDataSource(i))
            End If
        Next

        ' The first selected source decides the current template. The other sources only get their
        ' own IDs set.
        If curDataSource(0).curGraphTemplateID = -1 Then
            CreateNewCustomGraph()
        Else
            glbGraphID = curDataSource(0).curGraphTemplateID
            With Graph(glbGraphID)
                ' An empty SerThm array means the template has no series themes yet. One theme is
                ' built for each lookup word of the default theme column. Example: a lookup with 3
                ' words gives SerThm(0..2), each with ThemeString set to its word. The Y axes are
                ' set and pruned afterwards.
                If .SerThm.GetUpperBound(0) = -1 Then
                    ReDim .SerThm(AppInfo(Graph(glbGraphID).AppTypeID).Lookup(Graph(glbGraphID).defThemeColID).Words.GetUpperBound(0))
                    For j = 0 To AppInfo(Graph(glbGraphID).AppTypeID).Lookup(Graph(glbGraphID).defThemeColID).Words.GetUpperBound(0)
                        Graph(glbGraphID).SerThm(j) = New clsSerThm
                        AddTheme(Graph(glbGraphID).SerThm(j), Graph(glbGraphID).GraphType,
                            Graph(glbGraphID).AppTypeID, Graph(glbGraphID).defThemeColID,
                            Graph(glbGraphID).defYAxisColID, j)
                        Graph(glbGraphID).SerThm(j).ThemeString =
                            AppInfo(Graph(glbGraphID).AppTypeID).Lookup(Graph(glbGraphID).defThemeColID).Words(j)
                    Next j
                    SetYAxis(Graph(glbGraphID))
                    RemoveUnusedYAxis(Graph(glbGraphID))
                    Graph(glbGraphID).NewThemeWordsAdded = False
                Else
                    ' Existing themes are kept. Only words added since the last build trigger
                    ' SelectThemeRow.
                    If Graph(glbGraphID).NewThemeWordsAdded Then SelectThemeRow(Graph(glbGraphID))
                End If
            End With

            UpdateScroll()
            ' Setting SelectedIndex to its current value raises no change event, so in that case
            ' the pages are redrawn here directly.
            If lstGraphTemplate.SelectedIndex = curDataSource(0).curGraphTemplateID Then
                RefreshPagesVisible(redraw:=eRedraw.All)
            Else
                lstGraphTemplate.SelectedIndex = curDataSource(0).curGraphTemplateID
            End If

        End If
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Makes a template current for every compatible selected data source and redraws. glbGraphID
    ''' is cleared first, so an early exit leaves no current template. Each call stamps a rising
    ''' OrderUsed, which SetDataSourceCurGraphTemplate later uses to prefer this template. Sources
    ''' are linked only when AppTypeID and ViewColStr both match. tmpID ends as the last such
    ''' source, and -1 means nothing was linked, so nothing is redrawn.
    ''' </summary>
    Private Sub SelectGraphTemplate(ByVal tmpGraphID As Integer)
        Dim i, tmpID, curIndex As Integer

        glbGraphID = -1
        If tmpGraphID = -1 Then Exit Sub
        If Graph(tmpGraphID).AppTypeID = -1 Then Exit Sub

        tmpID = -1
        glbGraphID = tmpGraphID

        GraphTemplateUseCount += 1
        Graph(glbGraphID).OrderUsed = GraphTemplateUseCount

        For i = 0 To lstDataSource.SelectedIndices.Count - 1
            curIndex = lstDataSource.SelectedIndices(i)
            If DataSource(curIndex).AppTypeID = Graph(glbGraphID).AppTypeID And
                DataSource(curIndex).ViewColStr = Graph(glbGraphID).ViewColStr Then
                DataSource(curIndex).curGraphTemplateID = glbGraphID
                tmpID = curIndex
            End If
        Next

        If tmpID <> -1 Then
            With Graph(glbGraphID)
                ' Bar-series templates with no default theme column take it from the linked data
                ' source. If no bar series exists yet, SelectThemeRow is run to create one.
                If .GraphType = eGraphType.BarSeries Then
                    If .defThemeColID = -1 And tmpID <> -1 Then
                        .defThemeColID = DataSource(tmpID).GraphThemeColID
                        If .defThemeColID <> -1 Then
                            .defThemeColname = AppInfo(.AppTypeID).Col(.defThemeColID).name
                        End If
                    End If
                    Dim blnBarSeriesExists As Boolean
                    blnBarSeriesExists = False
                    For i = 0 To .SerThm.GetUpperBound(0)
                        If .SerThm(i).SeriesKind = eSeriesKind.Bar Then
                            blnBarSeriesExists = True
                            Exit For
                        End If
                    Next i
                    If blnBarSeriesExists = False Then
                        SelectThemeRow(Graph(glbGraphID))
                    End If
                End If
            End With

            ' Calculate the Grid Layout and put this into the gr array
            CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
            RefreshPagesVisible(redraw:=eRedraw.All)
        End If
        EnableButtons()

    End Sub

    Private Sub lstDataSource_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles lstDataSource.SelectedIndexChanged
        ' A non-empty Tag marks the list as being filled, so selection events are ignored until it
        ' is cleared. Tag must hold a value, even an empty string, before this runs.
        If lstDataSource.Tag.ToString <> "" Then Exit Sub ' Disable during population
        SelectDataSource()
    End Sub

    ''' <summary>
    ''' Sets the page scroll range so that each scroll value is the index in curDataSource of the
    ''' first graph on screen. Overlay mode puts every source on one page, so its range is 0.
    ''' Example: 5 selected sources in four-graph mode give Maximum 4 and LargeChange 4.
    ''' </summary>
    Private Sub UpdateScroll()
        If optOverlay.Checked Then
            sclPage.Maximum = 0
        Else
            sclPage.Maximum = Math.Max(0, curDataSource.GetUpperBound(0))
        End If
        sclPage.LargeChange = NumGraphs
        ' With a range of 0 (overlay, or one source) there is nothing to scroll to.
        sclPage.Enabled = (sclPage.Maximum <> 0)
    End Sub

    ''' <summary>
    ''' Composes the whole page: a fresh bitmap the size of picGraph, then each visible graph slot
    ''' copied onto it. Nothing happens while the form is hidden.
    ''' </summary>
    Friend Sub RefreshPagesVisible(Optional Editing As Boolean = False, Optional ByVal redraw As eRedraw = eRedraw.All)
        Dim PicNum As Integer
        Dim graphMax As Integer
        Dim GrpID As Integer
        Dim PicX As Integer

        If Me.Visible = False Then Exit Sub

        ' Refresh the screen image
        If pageGraphics IsNot Nothing Then pageGraphics.Dispose()
        If pageBitmap IsNot Nothing Then pageBitmap.Dispose()
        pageBitmap = New Bitmap(picGraph.Width, picGraph.Height)
        pageGraphics = Graphics.FromImage(pageBitmap)
        pageGraphics.Clear(Color.FromKnownColor(KnownColor.ControlDark))

        ' Example: scroll value 2, NumGraphs 4 and 5 selected sources draw sources 2..4 into slots
        ' pc(0..2). graphMax is clamped to the last selected source.
        PicNum = sclPage.Value
        graphMax = PicNum + Me.NumGraphs - 1
        If graphMax > curDataSource.GetUpperBound(0) Then graphMax = curDataSource.GetUpperBound(0)
        For GrpID = PicNum To graphMax
            PicX = GrpID - PicNum
            ' Slots with no area are skipped. A slot is copied only when RefreshCurrentPage
            ' returns True after drawing into that slot's Graphics.
            If pc(PicX).Width > 0 And pc(PicX).Height > 0 Then
                If RefreshCurrentPage(pc(GrpID - PicNum).gr, GrpID, redraw) Then
                    pageGraphics.DrawImage(pc(PicX).bt, pc(PicX).Left, pc(PicX).Top)
                End If
            End If
        Next
        picGraph.Image = pageBitmap
        picGraph.Refresh()
    End Sub

    Private Sub tsmExportData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmExportData.Click
        ' Exports the first selected data source.
        ExportASCII(DirectCast(lstDataSource.SelectedItem, clsDataSource))
    End Sub
#End Region

#Region "Menu Buttons"
    ''' <summary>
    ''' Opens a non-modal data viewer on the first selected data source. Each click opens a new
    ''' window.
    ''' </summary>
    Private Sub cmdViewData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmViewDataSource.Click, tsbViewDataSource.Click, tscViewDataSource.Click

        Dim tmpDSV As frmData

        tmpDSV = New frmData
        tmpDSV.curDataSource = DirectCast(lstDataSource.SelectedItem, clsDataSource)
        tmpDSV.ShowRunData()
        tmpDSV.Show()
    End Sub

    Private Sub tsCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmCopy.Click, tsbCopy.Click
        If picGraph.Visible = True Then
            Clipboard.Clear()
            ' A copy: Mono's clipboard reads the image only when another program asks, and by then
            ' a redraw may have disposed pageBitmap (picGraph.Image).
            Clipboard.SetImage(New Bitmap(picGraph.Image))
        End If

    End Sub

    Private Sub tsExportGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmExportGraph.Click

        ' Offers six image formats. The filter position chosen in the dialog decides the format,
        ' not the extension typed.
        Dim dlgExportGraph As SaveFileDialog
        Dim tmpStr As String
        Dim g, gTmp As Graphics
        Dim emfTmp As Imaging.Metafile

        dlgExportGraph = New SaveFileDialog
        With dlgExportGraph
            .Filter &= "Bitmap (BMP)|*.bmp"
            .Filter &= "|Enhanced Metafile (EMF)|*.emf"
            .Filter &= "|W3C Portable Network Graphics (PNG)|*.png"
            .Filter &= "|Graphics Interchange Format (GIF)|*.gif"
            .Filter &= "|Joint Photographic Experts Group (JPG)|*.jpg"
            .Filter &= "|Tagged Image File Format (TIF)|*.tif"
            ' FilterIndex is 1-based, so 4 preselects GIF.
            .FilterIndex = 4
            .FileName = pathUser
            If Graph(glbGraphID).Name = "" Then
                ' CChar(vbCrLf) is vbCr, so only the title's first line is used. Example: "Run
                ' [DataSource]" on the first line gives the default name "Run", after
                ' UpdateGraphFields and FixFilename.
                tmpStr = Graph(glbGraphID).TitleText.Split(CChar(vbCrLf))(0).Trim
                .FileName &= FixFilename(UpdateGraphFields(tmpStr.Replace("[DataSource]", "").Trim, Graph(glbGraphID)))
            Else
                .FileName &= FixFilename(Graph(glbGraphID).Name)
            End If
            .Title = "Export Graph"
        End With
        If dlgExportGraph.ShowDialog = Windows.Forms.DialogResult.OK Then
            Select Case (dlgExportGraph.FilterIndex)
                Case 1 ' Save Bitmap
                    ' The raster formats save the slot bitmap as it is on screen, at screen size.
                    pc(grpID).bt.Save(dlgExportGraph.FileName, Imaging.ImageFormat.Bmp)
                Case 2 ' Save EMF
                    ' EMF is drawn again into a metafile tied to the form's device context, using
                    ' emf-mode layout. Layout state is shared, so it is recalculated for the
                    ' screen and redrawn afterwards. The metafile Graphics and the metafile are
                    ' disposed before the HDC is released.
                    g = CreateGraphics()

                    emfTmp = New Imaging.Metafile(dlgExportGraph.FileName, g.GetHdc, gEmfType)
                    gTmp = Graphics.FromImage(emfTmp)
                    CalcPageLayout(curLayoutID, 0.0F, 0.0F)
                    CalcGraphLayout(curLayoutID, glbGraphID, False, eMode.emf)
                    RefreshCurrentPage(gTmp, grpID, eRedraw.All)
                    gTmp.Dispose()
                    emfTmp.Dispose()
                    g.ReleaseHdc()
                    g.Dispose()

                    CalcPageLayout(curLayoutID, 0.0F, 0.0F)
                    CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
                    RefreshPagesVisible(redraw:=eRedraw.All)
                Case 3 ' Save PNG
                    pc(grpID).bt.Save(dlgExportGraph.FileName, Imaging.ImageFormat.Png)
                Case 4 ' Save GIF
                    pc(grpID).bt.Save(dlgExportGraph.FileName, Imaging.ImageFormat.Gif)
                Case 5 ' Save JPG
                    pc(grpID).bt.Save(dlgExportGraph.FileName, Imaging.ImageFormat.Jpeg)
                Case 6 ' Save TIFF
                    pc(grpID).bt.Save(dlgExportGraph.FileName, Imaging.ImageFormat.Tiff)
            End Select
        End If

        ' The dialog is disposed on both OK and cancel.
        dlgExportGraph.Dispose()
    End Sub

    ''' <summary>
    ''' Menu text has the form "N path" (see tsRecentFiles_DropDownOpening). Substring(2) drops the
    ''' single digit and the space. The path is split at its last "\" or "/". Example: "3 C:\a\b.gph"
    ''' gives name "b.gph" and path "C:\a\", with the trailing backslash kept.
    ''' </summary>
    Private Sub RecentFile(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tmpPath, tmpName As String
        Dim tmpID, tmpGraphID As Integer

        ' Recent file was selected
        If sender.ToString.EndsWith(".gph") Then
            Dim tmpArray() As String
            tmpPath = ""
            tmpName = ""
            tmpName = sender.ToString.Substring(2).Trim
            tmpPath = tmpName
            ' Under Mono the registry holds "/" paths.
            tmpArray = tmpName.Split("\"c, "/"c)
            tmpName = tmpArray(tmpArray.GetUpperBound(0))
            tmpPath = tmpPath.Substring(0, tmpPath.Length - tmpName.Length)
            ' A negative result means the data source did not load. The template is then not
            ' loaded and nothing else changes.
            tmpID = LoadDataSource(tmpPath, tmpName)
            If tmpID >= 0 Then
                tmpGraphID = LoadGraphTemplate(tmpPath, tmpName)
                ' A template result of -1 leaves the data source with no template.
                DataSource(tmpID).curGraphTemplateID = tmpGraphID
                RefreshDataSource(tmpID)
                ' Re-binding the template list selects item 0, so the loaded template is selected
                ' afterwards, as in tsOpenGraph_Click.
                If tmpGraphID > -1 Then RefreshGraph(tmpGraphID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the recent-files menu on each opening from registry values named "1" to "9". Empty
    ''' or missing entries are skipped. Each item's text is its number, a space and the path, which
    ''' RecentFile depends on.
    ''' </summary>
    Private Sub tsRecentFiles_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tsmRecentFiles.DropDownOpening
        Dim RecentFiles As RegistryKey
        Dim Filename As String
        Dim i As Integer

        ' CreateSubKey opens the key or creates it, so GetValue works on a first run.
        RecentFiles = My.Computer.Registry.CurrentUser.CreateSubKey(PlotsyCurUserKey & "\Recent Graph Templates")
        tsmRecentFiles.DropDownItems.Clear()

        ' The numbers stay single digits, which matches the two characters RecentFile strips with
        ' Substring(2).
        For i = 1 To 9
            Filename = RecentFiles.GetValue(i.ToString, "").ToString
            If Filename <> "" Then
                tsmRecentFiles.DropDownItems.Add(i.ToString & " " _
                                        & Filename, Nothing, AddressOf RecentFile)
            End If
        Next
        RecentFiles.Close()
    End Sub
#End Region

#Region "Page Layout"
    ''' <summary>
    ''' Shared handler for the display radio buttons. It fires for the button being unchecked as
    ''' well as the one being checked, so the layout is recalculated twice on each switch. Only the
    ''' checked button changes NumGraphs and curDisplayMode. Single, overlay and up-down show 1
    ''' graph, horizontal and vertical show 2, and four shows 4.
    ''' </summary>
    Private Sub optDisplay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles optUpDown.CheckedChanged, optFour.CheckedChanged, optVert.CheckedChanged, _
            optHorz.CheckedChanged, optSingle.CheckedChanged, optOverlay.CheckedChanged

        Dim radDisplayOption As RadioButton
        Dim optName As String

        radDisplayOption = DirectCast(sender, RadioButton)
        If radDisplayOption.Checked Then
            optName = radDisplayOption.Name
            ' Under Option Compare Text these name tests ignore case.
            If optName = "optSingle" Then
                NumGraphs = 1
                curDisplayMode = eDisplayMode.Full
            ElseIf optName = "optHorz" Then
                NumGraphs = 2
                curDisplayMode = eDisplayMode.Horizontal
            ElseIf optName = "optVert" Then
                NumGraphs = 2
                curDisplayMode = eDisplayMode.Vertical
            ElseIf optName = "optFour" Then
                NumGraphs = 4
                curDisplayMode = eDisplayMode.Four
            ElseIf optName = "optOverlay" Then
                NumGraphs = 1
                curDisplayMode = eDisplayMode.Overlay
            ElseIf optName = "optUpDown" Then
                NumGraphs = 1
                curDisplayMode = eDisplayMode.UpDown
            ElseIf optName = "" Then
            Else
                MessageBox.Show(radDisplayOption.Name & " not found")
            End If
        End If

        cmbOverlayMode.Enabled = (curDisplayMode = eDisplayMode.Overlay)
        ' Entering overlay mode with no overlay choice selects the first one. That raises the
        ' combo's own handler, which redraws once more because optOverlay is now checked.
        If cmbOverlayMode.Enabled AndAlso cmbOverlayMode.SelectedIndex = -1 Then _
            cmbOverlayMode.SelectedIndex = 0

        CalcPageLayout(curLayoutID, 0, 0)
        CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
        UpdateScroll()
        RefreshPagesVisible(redraw:=eRedraw.All)
    End Sub

    ''' <summary>
    ''' PaperSize is in hundredths of an inch, so times 10 gives thousandths. Landscape swaps the
    ''' two values. Example: Letter at 850 by 1100 gives PageWidth 11000 and PageHeight 8500 in
    ''' landscape.
    ''' </summary>
    Private Sub tsPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmPageSetup.Click, tsbPageSetup.Click
        If diaPageSetup.ShowDialog = Windows.Forms.DialogResult.OK Then
            If diaPageSetup.PageSettings.Landscape Then
                PageHeight = diaPageSetup.PageSettings.PaperSize.Width * 10
                PageWidth = diaPageSetup.PageSettings.PaperSize.Height * 10
            Else
                PageWidth = diaPageSetup.PageSettings.PaperSize.Width * 10
                PageHeight = diaPageSetup.PageSettings.PaperSize.Height * 10
            End If
            CalcPageLayout(curLayoutID, 0, 0)
            CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
            RefreshPagesVisible(redraw:=eRedraw.All)
        End If

    End Sub

    ''' <summary>
    ''' Graph-only mode changes how much of the page the graph takes, so both layouts are
    ''' recalculated before redrawing.
    ''' </summary>
    Private Sub chkGraphOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles chkGraphOnly.CheckedChanged
        CalcPageLayout(curLayoutID, 0, 0)
        CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
        RefreshPagesVisible(redraw:=eRedraw.All)
    End Sub

    ''' <summary>
    ''' Slot positions and sizes depend on the picture box size, so they are recalculated on every
    ''' resize.
    ''' </summary>
    Private Sub picGraph_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles picGraph.SizeChanged
        CalcPageLayout(curLayoutID, 0, 0)
        CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
        RefreshPagesVisible(redraw:=eRedraw.All)
    End Sub

    Private Sub mnuViewToolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuViewToolbar.Click

        'Add/Remove the toolbar from display
        mnuViewToolbar.Checked = Not (mnuViewToolbar.Checked)
        ' The menu check mark and the toolbar visibility are kept in step.
        mnuToolStrip.Visible = mnuViewToolbar.Checked
    End Sub
    ''' <summary>
    ''' Scrolling changes which data source comes first on the page.
    ''' </summary>
    Private Sub sclPage_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles sclPage.ValueChanged
        RefreshPagesVisible(redraw:=eRedraw.All)
    End Sub

    Private Sub cmbOverlayMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cmbOverlayMode.SelectedIndexChanged
        ' The overlay mode only affects drawing in overlay display mode.
        If optOverlay.Checked = False Then Exit Sub
        RefreshPagesVisible(redraw:=eRedraw.All)
    End Sub
#End Region

#Region "Tool Bar Button"
    Private Sub tsHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles tsbHelp.Click, tsmHelpContents.Click

        ' All three help commands open the same help file at different views. Search is opened
        ' with an empty keyword.
        Help.ShowHelp(Me, hlp.HelpNamespace, HelpNavigator.TableOfContents)

    End Sub

    Private Sub tsHelpIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles tsmHelpIndex.Click

        Help.ShowHelp(Me, hlp.HelpNamespace, HelpNavigator.Index)

    End Sub

    Private Sub tsHelpSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles tsmHelpSearch.Click

        Help.ShowHelp(Me, hlp.HelpNamespace, HelpNavigator.Find, "")

    End Sub

#End Region

#Region "Save Graph"
    ''' <summary>
    ''' Saves the current template with the first selected data source, or that data source alone.
    ''' Only .gph saves are added to the recent list.
    ''' </summary>
    Private Sub tsSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmSaveGraph.Click, tsbSaveGraph.Click
        ' Save the file, overwriting the previous file of the same name

        Dim dlgSaveGraph As SaveFileDialog
        Dim tmpPath As String

        tmpPath = pathUser
        ' Creating pathUser first means the suggested file name points to an existing folder.
        If Not System.IO.Directory.Exists(tmpPath) Then _
            System.IO.Directory.CreateDirectory(tmpPath)

        dlgSaveGraph = New SaveFileDialog
        With dlgSaveGraph
            .Filter = "PLOTSY Graph (*.gph)|*.gph" & _
                "|PLOTSY Graph with all data (*.gph)|*.gph" & _
                "|PLOTSY Data Source (*.tdt)|*.tdt"
            .FilterIndex = 1
            .Title = "Save Graph"
            .FileName = tmpPath & FixFilename(curDataSource(0).ToString())
        End With

        If dlgSaveGraph.ShowDialog = Windows.Forms.DialogResult.OK Then
            Select Case dlgSaveGraph.FilterIndex
                Case 1, 2 'PLOTSY Graph (*.gph) and With data
                    ' Assure the file ends with .gph
                    If Not dlgSaveGraph.FileName.EndsWith(".gph") Then
                        dlgSaveGraph.FileName &= ".gph"
                    End If
                    System.IO.File.WriteAllText(dlgSaveGraph.FileName, _
                        txtGraphTemplate(Graph(glbGraphID)) & vbCrLf & _
                        txtSaveDataSource(curDataSource(0), Graph(glbGraphID), (dlgSaveGraph.FilterIndex = 1)))
                    AddFileToRecent(dlgSaveGraph.FileName)
                Case 3
                    ' A data-source-only save always passes False as the last argument.
                    If Not dlgSaveGraph.FileName.EndsWith(".tdt") Then
                        dlgSaveGraph.FileName &= ".tdt"
                    End If
                    ' Only saving the Data Source
                    System.IO.File.WriteAllText(dlgSaveGraph.FileName, _
                        txtSaveDataSource(curDataSource(0), Graph(glbGraphID), False))
            End Select
        End If
        dlgSaveGraph.Dispose()
    End Sub

#End Region

#Region "Graph Template"

    ''' <summary>
    ''' Edits the current template in place in a modal dialog. A clone is taken first, so any result
    ''' other than OK restores the template. Layout and drawing are refreshed either way, since the
    ''' dialog may have changed the live object.
    ''' </summary>
    Private Sub EditGraphTemplate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        lstGraphTemplate.DoubleClick, _
        tsmEditGraphType.Click, tsbEditGraphType.Click, _
        tscEditGraphType.Click, butEditGraphType.Click

        If glbGraphID = -1 Then Exit Sub

        Dim frmEdit As frmEditTemplate
        Dim edtTemplate As clsGraph

        frmEdit = New frmEditTemplate
        frmEdit.Setup()
        frmEdit.Text = "Edit Graph Template - " & Graph(glbGraphID).ToString()

        ' The clone must be taken before the dialog gets the live Graph entry.
        edtTemplate = Graph(glbGraphID).Clone()

        frmEdit.edtGraph = Graph(glbGraphID)
        frmEdit.edtGraphID = glbGraphID
        frmEdit.EditGraph()
        If frmEdit.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Graph(glbGraphID) = edtTemplate
        End If
        edtTemplate = Nothing

        frmEdit.Dispose()

        CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
        RefreshGraph(glbGraphID)
        RefreshPagesVisible(redraw:=eRedraw.All)
    End Sub
#End Region

#Region "Styles"
    Private Sub tsmAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAbout.Click
        ' Make the "About" splash screen visible and bring it to the front.
        Dim frmAbt As frmAbout

        ' The About form is reshown with its close button, border and control box turned on for
        ' use as a dialog.
        frmAbt = New frmAbout
        frmAbt.cmdClose.Visible = True
        frmAbt.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        frmAbt.ControlBox = True
        frmAbt.Text = "About - " & My.Application.Info.Title
        frmAbt.ShowDialog()
        frmAbt.Dispose()
    End Sub

    Private Sub tsmEditStyles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmEditStyles.Click, tsbEditStyles.Click
        Dim dlgStyle As frmStyle

        dlgStyle = New frmStyle
        dlgStyle.ShowDialog()
        dlgStyle.Dispose()
        ' True is passed as Editing after the styles dialog closes.
        RefreshPagesVisible(True, redraw:=eRedraw.All)
    End Sub
#End Region

    Private Sub chkScale_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkScale.CheckedChanged
        ' Changes made while the check box is hidden do not redraw.
        If chkScale.Visible = False Then Exit Sub
        RefreshPagesVisible(redraw:=eRedraw.All)
    End Sub
End Class
