''' <summary>
''' Jobs of the main window that start from outside it: files handed in through the temp folder.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub TdtWrittenIntoTheTempFolderWhileRunningIsListed()
        Dim root As String = Fresh()
        Dim frm As frmPLOTSY = MainWindow()
        ' The window's load points pathTemp at the real temp folder and watches it.
        File.Copy(root & "Growth.tcl", pathTemp & "Growth.tcl", True)
        CloseNextDialog(DialogResult.Cancel)
        File.Copy(root & "Growth-Plot1.tdt", pathTemp & "Growth-Handed.tdt", True)

        Dim until As Date = Now.AddSeconds(5)
        While frm.lstDataSource.Items.Count = 0 AndAlso Now < until
            Application.DoEvents()
        End While

        Assert.Equal(1, frm.lstDataSource.Items.Count)
        Assert.Equal("Growth of Plot 1", frm.lstDataSource.GetItemText(frm.lstDataSource.Items(0)))
        frm.Close()
        File.Delete(pathTemp & "Growth.tcl")
    End Sub
End Class
