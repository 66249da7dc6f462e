''' <summary>
''' The main window's jobs, through its own controls and menu items.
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

    <Fact>
    Public Sub RecentGraphIsDrawnWithItsOwnTemplate()
        Dim root As String = Fresh()
        Dim g As Integer = MakeGraph(LoadExample(root), 1, 2)
        File.WriteAllText(root & "Saved.gph", txtGraphTemplate(Graph(g)) & vbCrLf & txtSaveDataSource(DataSource(0), Graph(g), True))
        Fresh()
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
        Dim root As String = Fresh()
        Dim frm As frmPLOTSY = MainWindow()
        MakeGraph(LoadExample(root), 1, 2)
        frm.lstDataSource.DataSource = DataSource
        frm.lstDataSource.SetSelected(0, True)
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
End Class
