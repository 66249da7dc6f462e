' Draws the current graph page onto any Graphics, drives printing and print preview through that
' same drawing code, and handles the form's loading, closing, file drops and list refreshes.
' RefreshCurrentPage picks the data sources for one page and evens out the scales of X-linked
' axes. It then draws the title, axes, frame, plot, legend and borders as the redraw flags ask.
' Printing calls it once per page from pd_PrintPage after the layout is recomputed for the
' printer, and the screen layout is computed again afterwards. Drops, the temp-folder watcher and
' start-up loading all end in RefreshDataSource or RefreshGraph, which rebind a list with its Tag
' set to "BUSY" so its selection handler stays quiet. Option Compare Text makes every string = in
' this code case-insensitive, including the extension and unit matches.
Option Compare Text

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False without drawing when gr is Nothing or no graph, layout or current data source
    ''' is selected, and returns True once drawing has begun, even if it stops early at the template
    ''' check. Outside overlay mode, curRunID picks the single source to draw and must be a valid
    ''' index into curDataSource. redraw is a set of flags: only eRedraw.All clears the whole
    ''' surface, and other values repaint just the flagged parts over what is already drawn.
    ''' </summary>
    Private Function RefreshCurrentPage(ByRef gr As Graphics, ByVal curRunID As Integer, Optional ByVal redraw As eRedraw = eRedraw.All) As Boolean
        Dim ds() As clsDataSource
        Dim maxScale As Double
        Dim curUnits As String
        Dim cnt As Integer
        Dim i, x, y, dsCnt As Integer
        Dim j As Integer

        RefreshCurrentPage = False

        If gr Is Nothing Then
            Exit Function
        End If

        If Not (glbGraphID <> -1 AndAlso curLayoutID <> -1 AndAlso curDataSource.GetUpperBound(0) <> -1) Then
            Exit Function
        End If

        gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        gr.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        gr.TextContrast = 4
        gr.ResetTransform()
        ' Positions in CL are in layout units and are scaled down by CL.scale here, so the same
        ' layout can serve any target surface.
        gr.ScaleTransform(1 / CL.scale, 1 / CL.scale)

        RefreshCurrentPage = True

        'First time (full screen) redraw
        If redraw = eRedraw.All Then
            'Clear graph window
            gr.Clear(Colours(Graph(glbGraphID).BackgroundColourID).colour)
        End If

        'Calculate all unit scales (KM, min, M/S ...)
        For j = 0 To Graph.GetUpperBound(0)
            ' Units are recomputed for every template, not only those in use, before any scale
            ' comparison below reads calcUnits.
            CalcUnits(Graph(j))
        Next

        'If we want to overlay then calculate the number of datasources to overlay together
        If curDisplayMode = eDisplayMode.Overlay Then
            ReDim ds(curDataSource.GetUpperBound(0))
            ' cnt is the index of the last filled slot, and it is -1 while ds is still empty.
            cnt = -1

            For dsCnt = 0 To curDataSource.GetUpperBound(0)
                If curDataSource(dsCnt).curGraphTemplateID = -1 Then
                    ' A source without a template gets one assigned here; if it still has none, it
                    ' is skipped.
                    SetDataSourceCurGraphTemplate(curDataSource(dsCnt))
                End If

                If Not (curDataSource(dsCnt).curGraphTemplateID = -1) Then
                    ' Only sources whose X-axis units match the first overlaid source's are
                    ' overlaid; the others are left out of ds.
                    If cnt = -1 OrElse Graph(curDataSource(dsCnt).curGraphTemplateID).Axes(0).calcUnits = Graph(ds(0).curGraphTemplateID).Axes(0).calcUnits Then
                        cnt = cnt + 1
                        ds(cnt) = curDataSource(dsCnt)
                    End If
                End If
            Next

            ' Trims ds to the sources kept. With none kept, cnt is -1 and ds becomes an empty
            ' array, which the check below catches.
            ReDim Preserve ds(cnt)
        Else
            ReDim ds(0)
            ds(0) = curDataSource(curRunID)
        End If

        If ds.Length = 0 OrElse ds(0).curGraphTemplateID = -1 Then Exit Function

        'Calculate scales for comman units and fudge them so that they are the same for all axis (except for LockXAxis)
        If chkScale.Checked Then
            ' With the scale option checked, scales are computed over all current sources rather
            ' than only over those drawn on this page.
            CalcAllAxis(curDataSource, True)
        Else
            CalcAllAxis(ds, True)
        End If

        ' The starting value comes from the X axis of the first source. The loop then keeps the
        ' smallest non-zero calcScale among X axes and X-locked axes that share its units.
        ' Example: X scales of 5 and 2 with matching units leave 2, which the next loop writes to
        ' all of those axes.
        maxScale = Graph(ds(0).curGraphTemplateID).Axes(0).calcScale
        curUnits = Graph(ds(0).curGraphTemplateID).Axes(0).calcUnits

        '********************************************************************************************
        'The code below shouldn't be used if they want to synchronise common axis units only only
        'Find Maximum scale
        For y = 0 To ds.GetUpperBound(0)
            With Graph(ds(y).curGraphTemplateID)
                For x = 0 To .Axes.GetUpperBound(0)
                    If curUnits = .Axes(x).calcUnits And (x = 0 Or .Axes(x).LockXAxis = 1) Then
                        ' Axes with calcScale 0 are passed over, so they never pull the shared
                        ' value down to zero.
                        If .Axes(x).calcScale <> 0 AndAlso (.Axes(x).calcScale < maxScale) Then
                            maxScale = .Axes(x).calcScale
                        End If
                    End If
                Next
            End With
        Next

        'Set all max axis vales to be the same
        For y = 0 To ds.GetUpperBound(0)
            With Graph(ds(y).curGraphTemplateID)
                For x = 0 To .Axes.GetUpperBound(0)
                    If curUnits = .Axes(x).calcUnits And (x = 0 Or .Axes(x).LockXAxis = 1) Then
                        .Axes(x).calcScale = maxScale
                    End If
                Next
            End With
        Next
        'End of above code
        '********************************************************************************************

        If (redraw And eRedraw.Title) = eRedraw.Title Then DrawTitle(gr, ds, redraw <> eRedraw.All)
        If (redraw And eRedraw.Xaxis) = eRedraw.Xaxis Then DrawAxis(gr, 0, ds, redraw <> eRedraw.All)
        If (redraw And eRedraw.Y1axis) = eRedraw.Y1axis Then DrawAxis(gr, 1, ds, redraw <> eRedraw.All)
        If (redraw And eRedraw.Y2axis) = eRedraw.Y2axis Then DrawAxis(gr, 2, ds, redraw <> eRedraw.All)
        If (redraw And eRedraw.Graph) = eRedraw.Graph Then
            ' A partial plot redraw gets no full clear, so the drawing area is blanked first to
            ' remove the old plot.
            If redraw <> eRedraw.All Then
                Dim rect As RectangleF
                PosToRectF(CL.drw, rect)
                gr.FillRectangle(Brushes.WhiteSmoke, rect)
            End If
            ' The grids and the frame follow the first source's template, even when several
            ' sources are overlaid.
            DrawGrid(gr, Graph(ds(0).curGraphTemplateID), 0)
            DrawGrid(gr, Graph(ds(0).curGraphTemplateID), 1)
            DrawGrid(gr, Graph(ds(0).curGraphTemplateID), 2)

            Dim w As Single
            Dim pn As Pen = New Pen(Colours(Graph(ds(0).curGraphTemplateID).FrameColourID).colour, LineStyle(Graph(ds(0).curGraphTemplateID).FrameLineTypeID).Thickness)

            pn.DashStyle = LineStyle(Graph(ds(0).curGraphTemplateID).FrameLineTypeID).LineTypeID
            pn.EndCap = LineCap.Round
            pn.StartCap = LineCap.Round

            ' The X frame line is shortened to the height of any Y axis locked to X, which keeps
            ' locked axes equal in length. Example: ax.wd 800 and a locked ay1.ht 600 give a
            ' 600-unit line.
            w = CL.ax.wd

            If (Graph(ds(0).curGraphTemplateID).Axes.GetUpperBound(0) >= 1) AndAlso (Graph(ds(0).curGraphTemplateID).Axes(1).LockXAxis = 1) Then
                w = Math.Min(w, CL.ay1.ht)
            End If
            If (Graph(ds(0).curGraphTemplateID).Axes.GetUpperBound(0) >= 2) AndAlso (Graph(ds(0).curGraphTemplateID).Axes(2).LockXAxis = 1) Then
                w = Math.Min(w, CL.ay2.ht)
            End If

            gr.DrawLine(pn, CL.ax.x, CL.ax.y, CL.ax.x + w, CL.ax.y)

            Dim h As Single
            h = CL.ay1.ht
            If (Graph(ds(0).curGraphTemplateID).Axes.GetUpperBound(0) >= 1) AndAlso (Graph(ds(0).curGraphTemplateID).Axes(1).LockXAxis = 1) Then
                h = Math.Min(h, CL.ax.wd)
            End If
            ' The first Y frame line runs up the right edge of the Y1 axis area from its bottom, h
            ' units long.
            gr.DrawLine(pn, CL.ay1.x + CL.ay1.wd, CL.ay1.y + CL.ay1.ht - h, CL.ay1.x + CL.ay1.wd, CL.ay1.y + CL.ay1.ht)

            ' The second Y frame line is drawn only when a third axis exists with a non-zero
            ' scale, and it runs along the left edge of the Y2 area.
            If (Graph(ds(0).curGraphTemplateID).Axes.GetUpperBound(0) >= 2) AndAlso (Graph(ds(0).curGraphTemplateID).Axes(2).calcScale <> 0) Then
                Dim hh As Single
                hh = CL.ay2.ht
                If Graph(ds(0).curGraphTemplateID).Axes(2).LockXAxis = 1 Then
                    hh = Math.Min(hh, CL.ax.wd)
                End If
                gr.DrawLine(pn, CL.ay2.x, CL.ay2.y + CL.ay2.ht - hh, CL.ay2.x, CL.ay2.y + CL.ay2.ht)
            End If

            pn.Dispose()

            ' Bar-series templates use their own plot routine; every other type goes through
            ' DrawGraph with the same source list.
            If (Graph(ds(0).curGraphTemplateID).GraphType = eGraphType.BarSeries) Then
                DrawGraphSeriesBar(gr, ds)
            Else
                DrawGraph(gr, ds)
            End If
        End If
        ' Graph-only layouts skip both the legend and the layout borders.
        If Not CL.GraphOnly Then
            If (redraw And eRedraw.Legend) = eRedraw.Legend Then
                If redraw <> eRedraw.All Then
                    Dim rect As RectangleF
                    PosToRectF(CL.lgd, rect)
                    gr.FillRectangle(Brushes.WhiteSmoke, rect)
                End If
                DrawLegend(gr, ds)
            End If
            For i = 0 To CL.border.GetUpperBound(0)
                With CL.border(i)
                    ' Each border takes its colour, dash style and width from its layout item, and
                    ' its pen is disposed after one rectangle.
                    Dim bpen As Pen = New Pen(Colours(Layouts(curLayoutID).item(CL.border(i).ItemID).ColourID).colour)
                    bpen.DashStyle = LineStyle(Layouts(curLayoutID).item(CL.border(i).ItemID).LineStyleID).LineTypeID
                    bpen.Width = LineStyle(Layouts(curLayoutID).item(CL.border(i).ItemID).LineStyleID).Thickness

                    gr.DrawRectangle(bpen, .x, .y, .wd, .ht)
                    bpen.Dispose()
                End With
            Next
        End If
    End Function


    ' Every run of the print job starts again at source 0, also when the preview runs it again.
    Private Sub docPrint_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles docPrint.BeginPrint
        glbCurPage = -1
    End Sub

    ''' <summary>
    ''' Prints one page per call: glbCurPage moves to the next source, and that source is drawn
    ''' alone. Example: with three sources and overlay off, the calls draw sources 0, 1 and 2, and
    ''' the third call reports no more pages because 2 is not below the upper bound 2. With overlay
    ''' on, only one page is printed.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim offsetX, offsetY As Single
        offsetX = 0
        offsetY = 0
        ev.Graphics.ResetTransform()
        If Not docPrint.PrintController.IsPreview Then
            'Adjust origin as in printer borders are non-printable
            offsetX = ev.PageSettings.HardMarginX * -10
            offsetY = ev.PageSettings.HardMarginY * -10
        End If
        'Calc PageLayout for this print job
        CalcPageLayout(curLayoutID, offsetX, offsetY)
        ' Printer graphics count in hundredths of an inch, so the graph is laid out as for EMF:
        ' RefreshCurrentPage scales the thousandths of the layout by 1 / CL.scale. Mono ignores
        ' Graphics.PageScale on printer and preview graphics, so that is not used.
        CalcGraphLayout(curLayoutID, glbGraphID, False, eMode.emf)
        ' glbCurPage starts at -1 from BeginPrint, so the first page draws source 0.
        glbCurPage += 1
        If glbCurPage <= curDataSource.GetUpperBound(0) Then
            RefreshCurrentPage(ev.Graphics, glbCurPage)
        End If

        If Not optOverlay.Checked Then
            ev.HasMorePages = (glbCurPage < curDataSource.GetUpperBound(0))
        Else
            ev.HasMorePages = False
        End If
    End Sub


    Private Sub frmPLOTSY_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        ' Only the ids from the last load of each kind are kept, so the last loaded data source
        ' and template are the ones selected. If the last load of a kind fails, its id is below 0
        ' and no refresh happens for that kind.
        Dim DataSourceId As Integer = -1
        Dim GraphTemplateId As Integer = -1

        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Exit Sub
        End If

        Dim ErrString As String = ""

        Dim obj As Array = CType(e.Data.GetData(DataFormats.FileDrop), Array)

        For Each item As Object In obj
            Dim path As String = CType(item, String)
            Dim fname As String = ""
            Dim temp() As String
            Dim ext As String

            path = path.Trim()
            fname = path
            ' Under Mono the drop data holds "/" paths.
            temp = path.Split("\"c, "/"c)
            ' fname is the text after the last separator. Example: C:\data\run.tdt gives run.tdt,
            ' and path becomes C:\data\.
            fname = temp(temp.GetUpperBound(0))
            ' The path keeps its trailing separator once the file name is cut off.
            path = path.Substring(0, path.Length - fname.Length)

            Dim dotPos As Integer = fname.LastIndexOf(".")
            If dotPos >= 0 Then
                ' ext keeps the dot, and a name without a dot gets an empty extension, which falls
                ' to the error branch. Under Option Compare Text, RUN.TDT also matches .tdt.
                ext = fname.Substring(dotPos)
            Else
                ext = ""
            End If
            If ext = ".gph" Then
                ' A .gph file is read both as a data source and as a graph template, and the
                ' template is read only when the data source loaded.
                DataSourceId = LoadDataSource(path, fname)
                If DataSourceId >= 0 Then
                    GraphTemplateId = LoadGraphTemplate(path, fname)
                End If
            ElseIf ext = ".tdt" Then
                DataSourceId = LoadDataSource(path, fname)
            ElseIf ext = ".grt" Then
                GraphTemplateId = LoadGraphTemplate(path, fname)
            Else
                ' Files of unknown type are collected and reported together in one message after
                ' the loop.
                ErrString += "Can't load file: " + fname + vbCrLf
            End If
        Next

        If ErrString <> "" Then MessageBox.Show(ErrString)
        If DataSourceId >= 0 Then RefreshDataSource(DataSourceId)
        If GraphTemplateId >= 0 Then RefreshGraph(GraphTemplateId)
    End Sub

    Private Sub frmPLOTSY_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Only file drops get an effect; other data leaves the effect at None and the drop is
            ' refused. Mono's X drops allow only Copy from an ordinary drag source.
            e.Effect = If((e.AllowedEffect And DragDropEffects.Copy) <> 0, DragDropEffects.Copy, DragDropEffects.Move)
        End If
    End Sub

    Private Sub frmPLOTSY_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim i As Integer


        ' Releases the bitmap and Graphics held by each entry of pc, then the page pair, before
        ' any temp cleanup.
        For i = 0 To pc.GetUpperBound(0)
            With pc(i)
                If .bt IsNot Nothing Then .bt.Dispose()
                If .gr IsNot Nothing Then .gr.Dispose()
            End With
        Next

        If pageBitmap IsNot Nothing Then pageBitmap.Dispose()
        If pageGraphics IsNot Nothing Then pageGraphics.Dispose()

        ' With the exit option set, every .tdt file in the temp folder is deleted, whatever its
        ' age.
        If OnExitDeleteTemp = True Then
            Dim temp() As String
            temp = Directory.GetFiles(pathTemp, "*.tdt")
            For i = 0 To temp.GetUpperBound(0)
                System.IO.File.Delete(temp(i))
            Next
        End If
    End Sub


    Private Sub frmPLOTSY_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ag As Graphics

        'Calculate Scale factor, default screen = 96DPI
        ag = Me.CreateGraphics()
        ' scl is the screen's scale against 96 DPI. At 120 DPI it is 1.25, and the list item
        ' heights grow by that factor.
        scl = ag.DpiX / 96
        ag.Dispose()

        ' An empty Tag marks a list as idle; lstGraphTemplate_SelectedIndexChanged ignores changes
        ' while its Tag holds other text.
        lstDataSource.Tag = ""
        lstGraphTemplate.Tag = ""
        lstDataSource.ItemHeight = lstDataSource.ItemHeight * scl
        lstGraphTemplate.ItemHeight = lstGraphTemplate.ItemHeight * scl
        ' Panel1 cannot shrink below the width that holds the graph-type buttons plus a margin of
        ' 2.
        SplitContainer1.Panel1MinSize = butEditGraphType.Left + butEditGraphType.Width + butNewGraphType.Left + grpGraph.Left + 2
        Me.docPrint.DefaultPageSettings.Landscape = True
        ' The minor version is shown with two digits, so major 1 and minor 5 read as 1.05.
        glbTitle = My.Application.Info.Title & " " & VersionType & String.Format("{0}.{1:00}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        Me.Text = glbTitle

        ' No graph is selected until one is chosen, and -1 makes RefreshCurrentPage return without
        ' drawing.
        glbGraphID = -1

        pathTemp = My.Computer.FileSystem.SpecialDirectories.Temp
        pathUser = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        pathProg = Application.StartupPath

        ' Paths keep a trailing backslash because file names are appended directly.
        If Not pathTemp.EndsWith("\") Then pathTemp = pathTemp & "\"
        If Not pathUser.EndsWith("\") Then pathUser = pathUser & "\"
        If Not pathProg.EndsWith("\") Then pathProg = pathProg & "\"

        ' Both the user path and the temp path get an application subfolder, so pathTemp is the
        ' folder scanned and watched below.
        pathUser = pathUser & Appname & "\"
        pathTemp = pathTemp & Appname & "\"

        If OnLoadDeleteTemp = True AndAlso Directory.Exists(pathTemp) Then
            Dim expiry As Date
            ' Only .tdt files older than 30 seconds are removed, so files written just before
            ' start-up remain for the open-on-load step further down.
            expiry = DateAdd(DateInterval.Second, -30, Now())
            Dim temp() As String
            Dim i As Integer

            temp = Directory.GetFiles(pathTemp, "*.tdt")
            For i = 0 To temp.GetUpperBound(0)
                If File.GetLastWriteTime(temp(i)) < expiry Then System.IO.File.Delete(temp(i))
            Next
        End If

        hlp.HelpNamespace = pathProg & "Plotsy.chm"

        If Not System.IO.Directory.Exists(pathTemp) Then My.Computer.FileSystem.CreateDirectory(pathTemp)
        If Not System.IO.Directory.Exists(pathUser) Then My.Computer.FileSystem.CreateDirectory(pathUser)
        ' This is checked again after the create attempt; if the temp folder still does not exist,
        ' the form closes.
        If Not System.IO.Directory.Exists(pathTemp) Then
            MessageBox.Show("Temp path wasn't created: " + pathTemp)
            Me.Close()
        End If
        ' The watcher path is set only after the folder is known to exist. Mono's watcher raises
        ' no events for a path written with "\", so it gets the full path in the system's form.
        watchTemp.Path = Path.GetFullPath(pathTemp)

        ' Styles load before layouts, and program-folder layouts load before those in the user
        ' folder.
        If System.IO.File.Exists(pathProg + "style.txt") Then LoadStyles(pathProg, "style.txt")
        If Directory.Exists(pathProg) Then
            For Each fn As String In System.IO.Directory.GetFiles(pathProg, "*.lay")
                LoadLayout(pathProg, Path.GetFileName(fn))
            Next
        End If
        If Directory.Exists(pathUser) Then
            For Each fn As String In System.IO.Directory.GetFiles(pathUser, "*.lay")
                LoadLayout(pathUser, Path.GetFileName(fn))
            Next
        End If

        cmbLayout.Enabled = True
        optOverlay.Enabled = True
        chkScale.Enabled = True
        RefreshLayout()
        EnableButtons()

        If OnLoadOpenFiles = True Then
            Dim temp() As String
            temp = Directory.GetFiles(pathTemp, "*.tdt")
            Dim i As Integer

            For i = 0 To temp.GetUpperBound(0)
                ' File names are reduced to bare names because AddTempFiles prefixes pathTemp
                ' itself. Under Mono GetFiles gives "folder\/name", so the name is cut at either
                ' separator.
                temp(i) = Path.GetFileName(temp(i))
            Next
            ' i now holds how many files loaded. RefreshDataSource clamps 9999 to the last list
            ' item, so the newest source is selected.
            i = AddTempFiles(temp)

            If i > 0 Then
                RefreshDataSource(9999)
            End If
        End If
        grpGraph.Width = SplitContainer1.Panel1.Width - grpGraph.Left
        grpRun.Width = SplitContainer1.Panel1.Width - grpRun.Left
    End Sub

    ''' <summary>
    ''' Rebinds the template list to Graph and selects SelectID, clamped to -1 for none or to the
    ''' last item. The Tag stays "BUSY" during the rebind so the change handler skips the selections
    ''' this fires, and SelectGraphTemplate then runs once with the final index.
    ''' </summary>
    Private Sub RefreshGraph(ByVal SelectID As Integer)
        lstGraphTemplate.Tag = "BUSY"
        lstGraphTemplate.DataSource = Graph
        lstGraphTemplate.Refresh()
        If SelectID < 0 Then SelectID = -1
        If SelectID >= lstGraphTemplate.Items.Count Then SelectID = lstGraphTemplate.Items.Count - 1
        lstGraphTemplate.SelectedIndices.Clear()
        lstGraphTemplate.SelectedIndex = SelectID
        lstGraphTemplate.Tag = ""
        SelectGraphTemplate(SelectID)
    End Sub

    Private Sub RefreshDataSource(ByVal SelectID As Integer)
        ' With no data sources loaded, the current selection is emptied too, so drawing and
        ' printing find nothing to show.
        If DataSource.GetUpperBound(0) = -1 Then ReDim curDataSource(-1)
        lstDataSource.Tag = "BUSY"
        lstDataSource.DataSource = DataSource
        lstDataSource.Refresh()
        If SelectID < 0 Then SelectID = -1
        If SelectID >= lstDataSource.Items.Count Then SelectID = lstDataSource.Items.Count - 1
        ' Clearing the selection moves the list's binding position to 0, and a moved position
        ' selects its item. The same array bound again keeps the old position, so it is set to 0
        ' first and the clear leaves nothing selected.
        lstDataSource.BindingContext(DataSource).Position = 0
        lstDataSource.SelectedIndices.Clear()
        lstDataSource.SelectedIndex = SelectID
        lstDataSource.Tag = ""
        SelectDataSource()
    End Sub

    Private Sub cmdGraphTypeNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNewGraphType.Click, tsmNewGraphType.Click, butNewGraphType.Click, tscNewGraphTemplate.Click
        Call CreateNewCustomGraph()
    End Sub

    ''' <summary>
    ''' Builds a template from the first current data source's columns and type, so at least one
    ''' current source is needed. If NewGraph returns -1, nothing changes. If SelectSeries leaves
    ''' the new template without series, the last element of Graph is removed and glbGraphID returns
    ''' to its earlier value; otherwise the list is refreshed with the last item selected.
    ''' </summary>
    Friend Sub CreateNewCustomGraph()
        Dim curGraphID As Integer
        Dim id As Integer

        curGraphID = glbGraphID

        id = NewGraph(curDataSource(0).ViewColStr, curDataSource(0).AppTypeID)
        If id <> -1 Then
            SetGraphDefaults(id, curDataSource(0).GraphXAxisColID, curDataSource(0).GraphThemeColID)
            glbGraphID = id

            SelectSeries(Graph(glbGraphID))
            If Graph(glbGraphID).SerThm.GetUpperBound(0) = -1 Then
                ReDim Preserve Graph(Graph.GetUpperBound(0) - 1)
                glbGraphID = curGraphID
            Else
                RefreshGraph(9999)
                RefreshPagesVisible(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The PrintPage handler is attached just for this job and detached after Print returns, so
    ''' repeated prints never stack handlers. Printing recomputed the layouts for the page, so the
    ''' screen layouts are computed again afterwards. Cancelling the dialog changes nothing.
    ''' </summary>
    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click, tsmPrintGraph.Click
        glbCurPage = -1
        If diaPrint.ShowDialog() = Windows.Forms.DialogResult.OK Then
            With docPrint
                .DocumentName = "PLOTSY"
                AddHandler .PrintPage, AddressOf Me.pd_PrintPage
                ' Mono's print preview leaves its own controller on the document; a fresh one
                ' sends this job to the printer.
                .PrintController = New StandardPrintController
                .Print()
            End With
            RemoveHandler docPrint.PrintPage, AddressOf Me.pd_PrintPage

            'Recalc Screen Layouts
            CalcPageLayout(curLayoutID, 0, 0)
            CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked)
            RefreshPagesVisible(False)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same setup as printing, but the preview dialog runs the job. The handler stays
    ''' attached until the dialog closes, and the screen layouts are recomputed after that.
    ''' </summary>
    Private Sub tsPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintPreview.Click, tsmPrintPreview.Click
        glbCurPage = -1
        With docPrint
            .DocumentName = "PLOTSY"
            AddHandler .PrintPage, AddressOf Me.pd_PrintPage
            ' Under Mono a Print leaves its controller on the document, which would print the
            ' preview; a fresh one lets the preview put its own in place.
            .PrintController = New StandardPrintController
        End With
        diaPrintPreview.ShowDialog()
        RemoveHandler docPrint.PrintPage, AddressOf Me.pd_PrintPage
        'Recalc Screen Layouts
        CalcPageLayout(curLayoutID, 0, 0)
        CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked)
        RefreshPagesVisible(False)
    End Sub

    ''' <summary>
    ''' Loads each named file from pathTemp and returns how many loaded, counting every load that
    ''' gives an id of 0 or more. An empty array gives 0.
    ''' </summary>
    Private Function AddTempFiles(ByVal files() As String) As Integer
        Dim i, cnt As Integer

        cnt = 0

        For i = 0 To files.GetUpperBound(0)
            If LoadDataSource(pathTemp, files(i)) >= 0 Then
                cnt = cnt + 1
            End If
        Next i

        AddTempFiles = cnt
    End Function

    ''' <summary>
    ''' A new .tdt in the watched temp folder raises the window and is loaded by its bare name,
    ''' which AddTempFiles joins to pathTemp; other files are ignored. A loaded file becomes the
    ''' selected data source through the clamped 9999.
    ''' </summary>
    Private Sub watchTemp_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles watchTemp.Created
        If Not e.Name.EndsWith(".tdt") Then Exit Sub
        If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal
        Me.BringToFront()
        If AddTempFiles(New String() {e.Name}) > 0 Then
            RefreshDataSource(9999)
        End If
    End Sub

    ''' <summary>
    ''' Draws each template name in gray when no data source is current or the template's AppTypeID
    ''' differs from the first current source's. Otherwise the name is white when selected and black
    ''' when not. Index -1, as in an empty list, draws only the background.
    ''' </summary>
    Private Sub lstGraphTemplate_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstGraphTemplate.DrawItem
        e.DrawBackground()
        If e.Index = -1 Then Exit Sub
        Dim b As Brush
        Dim g As Graphics
        Dim gt As clsGraph
        Dim lft As Integer

        gt = Graph(e.Index)

        g = e.Graphics

        If curDataSource.GetUpperBound(0) = -1 Then
            b = Brushes.LightGray
        ElseIf Graph(e.Index).AppTypeID <> curDataSource(0).AppTypeID Then
            b = Brushes.LightGray
        Else
            If CBool(e.State And DrawItemState.Selected) Then
                b = Brushes.White
            Else
                b = Brushes.Black
            End If
        End If

        lft = 0

        g.DrawString(gt.ToString(), e.Font, b, New RectangleF(e.Bounds.X + lft, e.Bounds.Y, e.Bounds.Width - lft, e.Bounds.Height))
        e.DrawFocusRectangle()
        gt = Nothing
    End Sub

    Private Sub lstGraphTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGraphTemplate.SelectedIndexChanged
        If lstGraphTemplate.Tag.ToString() <> "" Then Exit Sub
        Call SelectGraphTemplate(lstGraphTemplate.SelectedIndex)
    End Sub

    Private Sub cmbLayout_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLayout.SelectedIndexChanged
        ' Switching layout recomputes the page and graph layouts for the screen at zero offset and
        ' redraws the pages.
        curLayoutID = cmbLayout.SelectedIndex
        'Recalc Screen Layouts
        CalcPageLayout(curLayoutID, 0, 0)
        CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked)
        RefreshPagesVisible(False)
    End Sub


End Class
