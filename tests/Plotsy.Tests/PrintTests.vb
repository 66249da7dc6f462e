Imports System.Drawing.Printing

''' <summary>
''' Printing runs through the main window's pd_PrintPage. It needs a printer: .ci/run starts the
''' stand-in of stubs/pdf-printer.sh first.
''' </summary>
Public Class PrintTests

    <Fact>
    Public Sub PrintsOnePagePerSelectedSourceAndOneWhenOverlaid()
        Dim root As String = Fresh()
        File.Copy(root & "Growth-Plot1.tdt", root & "Growth-Plot2.tdt")
        Dim frm As frmPLOTSY = MainWindow()
        LoadDataSource(root, "Growth-Plot1.tdt")
        LoadDataSource(root, "Growth-Plot2.tdt")
        MakeGraph(0, 1, 2)
        frm.lstDataSource.DataSource = DataSource
        frm.lstDataSource.SetSelected(0, True)
        frm.lstDataSource.SetSelected(1, True)
        Assert.Equal(2, curDataSource.Length)

        Dim pages As Integer = 0
        AddHandler frm.docPrint.PrintPage, Sub() pages += 1
        frm.docPrint.PrintController = New PreviewPrintController
        CloseNextDialog()
        frm.tsmPrintGraph.PerformClick()
        Assert.Equal(2, pages)

        pages = 0
        frm.optOverlay.Checked = True
        CloseNextDialog()
        frm.tsmPrintGraph.PerformClick()
        Assert.Equal(1, pages)
        frm.Close()
    End Sub
End Class
