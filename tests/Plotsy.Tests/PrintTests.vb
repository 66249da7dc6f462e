Imports System.Drawing
Imports System.Drawing.Printing

''' <summary>
''' Printing runs through the main window's pd_PrintPage. It needs a printer: .ci/run starts the
''' stand-in of stubs/pdf-printer.sh first.
''' </summary>
Public Class PrintTests

    <Fact>
    Public Sub PrintsOnePagePerSelectedSourceAndOneWhenOverlaid()
        Dim frm As frmPLOTSY = MainWindowWithTwoSources()
        MakeGraph(0, 1, 2)
        SelectSources(frm, 0, 1)
        Assert.Equal(2, curDataSource.Length)

        ' Print Preview shows the whole page: the graph reaches the lower right quarter of the
        ' page (the white area of the preview), not only its top left corner. Overlaid, all
        ' sources are on that one page.
        frm.optOverlay.Checked = True
        Dim shown As Bitmap = Nothing
        CloseNextDialog(DialogResult.OK,
            Sub(f)
                Dim ctl As PrintPreviewControl = DirectCast(f, PrintPreviewDialog).PrintPreviewControl
                ' The preview is made three times, as a print from the preview runs the job again:
                ' every run draws the page.
                For run As Integer = 1 To 2
                    ctl.DrawToBitmap(New Bitmap(ctl.Width, ctl.Height), New Rectangle(0, 0, ctl.Width, ctl.Height))
                    ctl.InvalidatePreview()
                Next
                shown = New Bitmap(ctl.Width, ctl.Height)
                ctl.DrawToBitmap(shown, New Rectangle(0, 0, ctl.Width, ctl.Height))
            End Sub)
        frm.tsmPrintPreview.PerformClick()
        Dim white As New List(Of Point)
        For x As Integer = 0 To shown.Width - 1
            For y As Integer = 0 To shown.Height - 1
                If shown.GetPixel(x, y).ToArgb() = Color.White.ToArgb() Then white.Add(New Point(x, y))
            Next
        Next
        Dim right As Integer = white.Max(Function(p) p.X), bottom As Integer = white.Max(Function(p) p.Y)
        Dim drawn As Boolean = False
        For x As Integer = (white.Min(Function(p) p.X) + right) \ 2 To right
            For y As Integer = (white.Min(Function(p) p.Y) + bottom) \ 2 To bottom
                If shown.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then drawn = True
            Next
        Next
        Assert.True(drawn)

        ' A print after the preview goes to the printer, not into the preview.
        Dim pages As Integer = 0
        Dim previewed As Boolean = True
        AddHandler frm.docPrint.PrintPage, Sub()
                                               pages += 1
                                               previewed = frm.docPrint.PrintController.IsPreview
                                           End Sub
        CloseNextDialog()
        frm.tsmPrintGraph.PerformClick()
        Assert.Equal(1, pages)
        Assert.False(previewed)

        pages = 0
        frm.optSingle.Checked = True
        CloseNextDialog()
        frm.tsmPrintGraph.PerformClick()
        Assert.Equal(2, pages)
        frm.Close()
    End Sub
End Class
