Imports System.Drawing
Imports System.Drawing.Imaging

''' <summary>
''' The main window's jobs through its own lists, menu items and buttons, on its default instance.
''' Every modal window is answered by CloseNextDialog.
''' </summary>
Public Class JobTests

    Private Shared Function Argb(ByVal colourName As String) As Integer
        Return Colours(LookupColourID(colourName)).colour.ToArgb()
    End Function

    <Fact>
    Public Sub SelectingASourceDrawsItsGraphOnThePage()
        Dim root As String = Fresh()
        Dim frm As frmPLOTSY = MainWindow()
        Dim ds As Integer = LoadExample(root)
        MakeGraph(ds, 1, 2)

        SelectSources(frm, ds)

        Dim drawn As HashSet(Of Integer) = PlotColours(frm, 0)
        Assert.Contains(Argb("Line1"), drawn)
        Assert.Contains(Argb("Line2"), drawn)
        frm.Close()
    End Sub

    <Fact>
    Public Sub FourShowsFourPagesAndOverlayDrawsEverySourceOnOne()
        Dim root As String = Fresh()
        Dim frm As frmPLOTSY = MainWindow()
        Dim text As String = File.ReadAllText(root & "Growth-Plot1.tdt")
        Dim ids(3) As Integer
        For k As Integer = 0 To 3
            ' The plots differ in their last Fir height, so each source's line shows.
            Dim name As String = "Growth-Plot" & k & "a.tdt"
            File.WriteAllText(root & name, text.Replace("50" & vbTab & "23.0", "50" & vbTab & (23 - 5 * k)))
            ids(k) = LoadDataSource(root, name)
        Next
        MakeGraph(ids(0), 1)
        SelectSources(frm, ids)

        frm.optFour.Checked = True
        ' The pages are small: their thin lines are blended, but only the series are in colour.
        For page As Integer = 0 To 3
            Assert.Contains(PlotColours(frm, page), Function(c) Color.FromArgb(c).GetSaturation() > 0.2)
        Next

        ' Overlay by colours: source k is drawn in Line(k + 1).
        frm.optOverlay.Checked = True
        frm.cmbOverlayMode.SelectedIndex = 1
        Dim drawn As HashSet(Of Integer) = PlotColours(frm, 0)
        For k As Integer = 1 To 4
            Assert.Contains(Argb("Line" & k), drawn)
        Next
        Assert.Empty(PlotColours(frm, 1))
        frm.Close()
    End Sub

    <Fact>
    Public Sub DeleteGraphTemplateRemovesItFromTheSourcesThatUsedIt()
        Dim frm As frmPLOTSY = MainWindowWithTwoSources()
        Dim a As Integer = 0, b As Integer = 1
        Dim kept As Integer = MakeGraph(a, 1)
        Graph(kept).Name = "Kept"
        MakeGraph(a, 2)
        ' Both sources take the second template; then only the first stays selected.
        SelectSources(frm, a, b)
        frm.lstGraphTemplate.SelectedIndex = 1
        frm.lstDataSource.SetSelected(b, False)
        Assert.Equal(1, DataSource(b).curGraphTemplateID)

        frm.tscDeleteGraphTemplate.PerformClick()

        Assert.Equal("Kept", Assert.Single(Graph).Name)
        Assert.Equal(1, frm.lstGraphTemplate.Items.Count)
        Assert.Equal(-1, DataSource(b).curGraphTemplateID)
        Assert.Equal(0, DataSource(a).curGraphTemplateID)
        frm.Close()
    End Sub

    <Fact>
    Public Sub RecentFilesListTheNewestFirstAndEachFileOnce()
        Fresh()
        Dim frm As frmPLOTSY = MainWindow()
        For Each name As String In New String() {"/g/a.gph", "/g/b.gph", "/g/c.gph", "/g/b.gph"}
            AddFileToRecent(name)
        Next

        frm.tsmRecentFiles.ShowDropDown()

        Dim items As IEnumerable(Of String) = frm.tsmRecentFiles.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text)
        Assert.Equal(New String() {"1 /g/b.gph", "2 /g/c.gph", "3 /g/a.gph"}, items.ToArray())
        frm.tsmRecentFiles.HideDropDown()
        frm.Close()
    End Sub

    <Fact>
    Public Sub CopiedGraphImageOutlivesTheNextRedraw()
        Dim frm As frmPLOTSY = MainWindowWithTwoSources()
        MakeGraph(0, 1, 2)
        SelectSources(frm, 0)

        frm.tsmCopy.PerformClick()
        ' Another source drawn: the redraw disposes the page bitmap that was shown.
        frm.lstDataSource.SetSelected(0, False)
        frm.lstDataSource.SetSelected(1, True)

        ' Another X program reads the copy; the window answers it while events are handled.
        Dim xclip As New Diagnostics.ProcessStartInfo("xclip", "-o -selection clipboard -t BITMAP")
        xclip.UseShellExecute = False : xclip.RedirectStandardOutput = True
        Dim reader As Diagnostics.Process = Diagnostics.Process.Start(xclip)
        Dim copied As New MemoryStream
        Dim reading As Threading.Tasks.Task = reader.StandardOutput.BaseStream.CopyToAsync(copied)
        Dim giveUp As Date = Now.AddSeconds(10)
        Do Until reader.HasExited Or Now > giveUp
            Application.DoEvents()
        Loop
        reading.Wait()
        ' Mono's serialized Bitmap holds the page as a PNG.
        Assert.Contains("PNG", System.Text.Encoding.ASCII.GetString(copied.ToArray()))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ExportGraphWritesEachImageFormatOffered()
        Dim root As String = Fresh()
        Dim frm As frmPLOTSY = MainWindow()
        Dim ds As Integer = LoadExample(root)
        MakeGraph(ds, 1, 2)
        SelectSources(frm, ds)
        Dim formats As New Dictionary(Of String, ImageFormat) From {
            {"BMP", ImageFormat.Bmp}, {"PNG", ImageFormat.Png}, {"GIF", ImageFormat.Gif},
            {"JPG", ImageFormat.Jpeg}, {"TIF", ImageFormat.Tiff}}

        For Each format As KeyValuePair(Of String, ImageFormat) In formats
            ' The save dialog (a Form under Mono): the type chosen in its type box, the name
            ' typed, Save pressed. The dialog adds the type's extension.
            CloseNextDialog(DialogResult.OK,
                Sub(sd)
                    Dim boxes As IEnumerable(Of ComboBox) = sd.Controls.OfType(Of ComboBox)()
                    With boxes.First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDownList)
                        .SelectedItem = .Items.Cast(Of Object)().First(Function(t) t.ToString().EndsWith("(" & format.Key & ")"))
                    End With
                    boxes.First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = root & "page"
                    sd.AcceptButton.PerformClick()
                End Sub)
            frm.tsmExportGraph.PerformClick()

            Using img As Image = Image.FromFile(root & "page." & format.Key.ToLower())
                Assert.Equal(format.Value.Guid, img.RawFormat.Guid)
            End Using
        Next
        frm.Close()
    End Sub

    <Fact>
    Public Sub TdtWrittenIntoTheTempFolderWhileRunningIsListed()
        Dim root As String = Fresh()
        Dim frm As frmPLOTSY = MainWindow()
        ' The window's load points pathTemp at the real temp folder and watches it.
        File.Copy(root & "Growth.tcl", pathTemp & "Growth.tcl", True)
        CloseNextDialog(DialogResult.Cancel)
        Dim handed As String = pathTemp & "Growth-" & Guid.NewGuid().ToString("N") & ".tdt"
        File.Copy(root & "Growth-Plot1.tdt", handed)

        Dim until As Date = Now.AddSeconds(5)
        While frm.lstDataSource.Items.Count = 0 AndAlso Now < until
            Application.DoEvents()
        End While

        Assert.Equal("Growth of Plot 1", frm.lstDataSource.GetItemText(Assert.Single(frm.lstDataSource.Items)))
        frm.Close()
        File.Delete(pathTemp & "Growth.tcl")
        File.Delete(handed)
    End Sub

    <Fact>
    Public Sub RecentGraphIsDrawnWithItsOwnTemplate()
        Dim root As String = FreshWithSavedGraph("Saved.gph", 1, 2)
        AddFileToRecent(root & "Saved.gph")
        Dim frm As frmPLOTSY = MainWindow()

        ' Chosen twice: the data source keeps its entry, and its template is loaded as entry 1.
        For i As Integer = 1 To 2
            frm.tsmRecentFiles.ShowDropDown()
            frm.tsmRecentFiles.DropDownItems(0).PerformClick()
        Next

        Assert.Single(DataSource)
        Assert.Equal(2, Graph.Length)
        Assert.Equal(1, glbGraphID)
        Assert.Equal(1, DataSource(0).curGraphTemplateID)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ClearingTheSelectionDisablesTheDataSourceCommands()
        Dim frm As frmPLOTSY = MainWindowWithExampleGraph()
        Assert.True(frm.tsmViewDataSource.Enabled)

        ' What a right-click on empty space in the list does (lstDataSource_MouseDown).
        frm.lstDataSource.SelectedIndices.Clear()
        frm.lstDataSource.SelectedIndex = -1

        Assert.False(frm.tsmViewDataSource.Enabled)
        Assert.False(frm.tsmNewGraphType.Enabled)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ToolbarRowLiesBelowTheMenuRow()
        Fresh()
        Dim frm As frmPLOTSY = MainWindow()
        Application.DoEvents()
        Assert.True(frm.mnuToolStrip.Top >= frm.mnuMain.Bottom)
        Assert.True(frm.ToolStripContainer1.ContentPanel.Top >= frm.mnuToolStrip.Bottom)
        frm.Close()
    End Sub

    <Fact>
    Public Sub DroppedGraphFileIsLoadedAndOtherFilesAreReported()
        Dim root As String = FreshWithSavedGraph("Saved.gph", 1, 2)
        Dim frm As frmPLOTSY = MainWindow()
        Dim raise = Sub(handler As String, args As DragEventArgs)
                        GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {args})
                    End Sub
        Dim drop = Function(name As String) New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {root & name}),
                                                             0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)

        Dim shown As Func(Of String) = CloseNextDialog()
        raise("OnDragDrop", drop("notes.txt"))
        Assert.NotNull(shown())
        Assert.Empty(DataSource)

        Dim e As DragEventArgs = drop("Saved.gph")
        raise("OnDragOver", e)
        Assert.Equal(DragDropEffects.Copy, e.Effect)
        raise("OnDragDrop", e)
        Assert.Equal(0, Assert.Single(frm.lstDataSource.SelectedIndices))
        Assert.Equal("Saved", Graph(DataSource(0).curGraphTemplateID).Name)
        Assert.Contains(Argb("Line2"), PlotColours(frm, 0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PageSetupPortraitLaysTheScreenPageOutUpright()
        Dim frm As frmPLOTSY = MainWindowWithExampleGraph()
        Assert.True(pc(0).Width > pc(0).Height)
        ' The page setup dialog (a Form under Mono): an orientation chosen, then OK or Cancel.
        Dim choose = Function(orientation As String, button As String) _
            CloseNextDialog(If(button = "ok", DialogResult.OK, DialogResult.Cancel),
                Sub(f)
                    DirectCast(f.Controls.Find("radio_" & orientation, True)(0), RadioButton).Checked = True
                    DirectCast(f.Controls.Find("button_" & button, True)(0), Button).PerformClick()
                End Sub)

        choose("portrait", "ok")
        frm.tsmPageSetup.PerformClick()
        Assert.True(pc(0).Height > pc(0).Width)
        Dim upright As Size = New Size(pc(0).Width, pc(0).Height)

        choose("landscape", "cancel")
        frm.tsmPageSetup.PerformClick()
        Assert.Equal(upright, New Size(pc(0).Width, pc(0).Height))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BarGraphTakesEachBarFromItsClusterColumn()
        Dim root As String = Fresh()
        Dim frm As frmPLOTSY = MainWindow()
        Dim ds As Integer = LoadExample(root)
        ' Volume (Line1) on Y1 and bars for ages 30 (Line2) and 50 (Line3), listed before the
        ' cluster row as a template may list them.
        Dim g As Integer = MakeBarGraph(ds, {3}, {"30", "50"})
        Graph(g).SerThm = {Graph(g).SerThm(1), Graph(g).SerThm(2), Graph(g).SerThm(0)}

        SelectSources(frm, ds)

        Dim drawn As HashSet(Of Integer) = PlotColours(frm, 0)
        Assert.Contains(Argb("Line2"), drawn)
        Assert.Contains(Argb("Line3"), drawn)
        frm.Close()
    End Sub

    <Fact>
    Public Sub OverlayDrawsTheSourcesWithATemplateWhenTheFirstHasNone()
        Dim root As String = Fresh()
        Dim frm As frmPLOTSY = MainWindow()
        ' Plot0 shows other columns, so the template made for Plot1 does not fit it.
        File.WriteAllText(root & "Growth-Plot0.tdt", File.ReadAllText(root & "Growth-Plot1.tdt").Replace("1,2,3", "1,2"))
        LoadDataSource(root, "Growth-Plot0.tdt")
        MakeGraph(LoadExample(root), 1, 2)
        ' Binding the list selects Plot0, and choosing Plot1 keeps it: both times its New Graph is
        ' cancelled. Then Plot1 alone is shown, overlaid.
        CloseNextDialog(DialogResult.Cancel, Sub(f) CloseNextDialog(DialogResult.Cancel))
        SelectSources(frm, 1)
        frm.lstDataSource.SetSelected(0, False)
        frm.optOverlay.Checked = True

        ' Plot0 chosen as well: its New Graph is cancelled, then the overlay is drawn again.
        CloseNextDialog(DialogResult.Cancel)
        frm.lstDataSource.SetSelected(0, True)
        frm.cmbOverlayMode.SelectedIndex = 1

        Assert.Equal(-1, DataSource(0).curGraphTemplateID)
        Assert.Contains(Argb("Line1"), PlotColours(frm, 0))

        ' Plot0 alone, its New Graph cancelled again: nothing is overlaid, and nothing drawn.
        CloseNextDialog(DialogResult.Cancel)
        frm.lstDataSource.SetSelected(1, False)
        frm.cmbOverlayMode.SelectedIndex = 0
        Assert.DoesNotContain(Argb("Line1"), PlotColours(frm, 0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub SavedGraphTemplateKeepsItsFolderAndName()
        Dim frm As frmPLOTSY = MainWindowWithExampleGraph()
        ' The window's load moved the user folder; here it is the test folder again.
        Dim root As String = DataSource(0).Path
        pathUser = root

        ' The save dialog (a Form under Mono): a name typed in the AppType's folder, Save pressed.
        CloseNextDialog(DialogResult.OK,
            Sub(sd)
                sd.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = root & "Growth/Heights"
                sd.AcceptButton.PerformClick()
            End Sub)
        frm.tsmSaveGraphTemplate.PerformClick()

        Assert.Equal(root & "Growth/", Graph(0).Path)
        Assert.Equal("Heights.grt", Graph(0).FileName)
        Assert.Equal(1, LoadGraphTemplate(Graph(0).Path, Graph(0).FileName))
        frm.Close()
    End Sub
End Class
