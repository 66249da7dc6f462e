''' <summary>
''' The dialogs through the code that uses them. Every modal window is answered by
''' CloseNextDialog, so nothing waits.
''' </summary>
Public Class DialogTests

    <Fact>
    Public Sub RenameShowsTheNewNameAfterOkOnly()
        Dim frm As frmPLOTSY = MainWindowWithExampleGraph()

        ' The data source's context menu, Rename: frmInput shows the current name; OK takes the
        ' typed one into the list and the window title.
        Dim seen As Func(Of String) = CloseNextDialog(DialogResult.OK, Sub(f) DirectCast(f, frmInput).txtText.Text = "North Ridge plot")
        ' After the click, the three asserts expect the text from the Func that CloseNextDialog
        ' returned to contain the dialog's title, its prompt and the old name.
        frm.tscRenameDataSourceDescription.PerformClick()
        Assert.Contains("Rename Data Source", seen())
        Assert.Contains("Enter a new name for this Data Source:", seen())
        Assert.Contains("Growth of Plot 1", seen())
        ' OK updates both the list's shown text and the window title.
        Assert.Equal("North Ridge plot", frm.lstDataSource.GetItemText(frm.lstDataSource.SelectedItem))
        Assert.EndsWith("[North Ridge plot]", frm.Text)

        ' Cancel keeps the name.
        CloseNextDialog(DialogResult.Cancel, Sub(f) DirectCast(f, frmInput).txtText.Text = "Other")
        frm.tscRenameDataSourceDescription.PerformClick()
        ' This checks the DataSource entry itself and not just the list, so Cancel leaves the
        ' stored name unchanged.
        Assert.Equal("North Ridge plot", DataSource(0).ToString())
        Assert.EndsWith("[North Ridge plot]", frm.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub RenamingTheSecondSourceLeavesOnlyItSelected()
        Dim frm As frmPLOTSY = MainWindowWithTwoSources()
        MakeGraph(0, 1, 2)
        SelectSources(frm, 1)
        ' Clearing index 0 leaves source 1 as the one the rename acts on.
        frm.lstDataSource.SetSelected(0, False)

        CloseNextDialog(DialogResult.OK, Sub(f) DirectCast(f, frmInput).txtText.Text = "South plot")
        frm.tscRenameDataSourceDescription.PerformClick()

        ' After the rename, only index 1 is still selected, and curDataSource holds just that
        ' renamed source.
        Assert.Equal(New Integer() {1}, frm.lstDataSource.SelectedIndices.Cast(Of Integer)().ToArray())
        Assert.Single(curDataSource)
        Assert.Equal("South plot", curDataSource(0).ToString())
        frm.Close()
    End Sub

    <Fact>
    Public Sub ExportAsciiWritesCommaTextWithHeaders()
        Dim root As String = Fresh()
        Dim id As Integer = LoadExample(root)

        ' frmExport: comma, the header and the column headers. Then the save dialog (a Form under
        ' Mono): the file name typed into its name box, and its Save button pressed.
        CloseNextDialog(DialogResult.OK,
            Sub(f)
                With DirectCast(f, frmExport)
                    .optDelComma.Checked = True
                    .chkHeader.Checked = True
                    .chkRunInfo.Checked = False
                    .chkColumnHeaders.Checked = True
                End With
                ' This is nested inside the frmExport callback, so it answers the next modal
                ' window, the save dialog, rather than frmExport.
                CloseNextDialog(DialogResult.OK,
                    Sub(sd)
                        ' The editable name box is the first ComboBox with DropDown style; the
                        ' name is typed without an extension, and the test then reads export.csv
                        ' from root.
                        sd.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = "export"
                        ' AcceptButton is the dialog's Save button.
                        sd.AcceptButton.PerformClick()
                    End Sub)
            End Sub)
        ExportASCII(DataSource(id))

        ' Splitting with StringSplitOptions.None keeps empty entries, including the one after the
        ' final CrLf.
        Dim lines() As String = File.ReadAllText(root & "export.csv").Split(New String() {vbCrLf}, StringSplitOptions.None)
        Assert.Equal("Example plot measurements", lines(0))
        Assert.Equal("", lines(1))
        Assert.Equal("Age (yrs),Height (m),Diameter (cm),Volume (m³/ha),Species", lines(2))
        Assert.Equal("10,4.1,6,12,Fir", lines(3))
        ' The tenth line is data row 8, whose Diameter is missing and is written as "--", the same
        ' cell the grid test shows in row 7.
        Assert.Equal("30,12.9,--,140,Pine", lines(10))
        ' Fourteen lines: the header, a blank line, the column headers, ten data rows and the
        ' empty entry after the last CrLf.
        Assert.Equal(14, lines.Length)
        Assert.Equal("", lines(13))
    End Sub

    <Fact>
    Public Sub ShowRunDataFillsTheGrid()
        Dim id As Integer = LoadExample(Fresh())
        Using frm As New frmData
            ' curDataSource must be set before ShowRunData, because the form is never shown and
            ' builds the grid only from this call.
            frm.curDataSource = DataSource(id)
            frm.ShowRunData()

            Assert.Contains("Growth of Plot 1", frm.Text)
            With frm.grdData
                Assert.Equal(5, .Columns.Count)
                Assert.Equal(10, .Rows.Count)
                Assert.Equal("Age (yrs)", .Columns(0).HeaderText)
                Assert.Equal("Volume (m³/ha)", .Columns(3).HeaderText)
                Assert.Equal("Species", .Columns(4).HeaderText)
                Assert.Equal("10", .Rows(0).Cells(0).Value)
                Assert.Equal("4.1", .Rows(0).Cells(1).Value)
                ' The grid shows "6.0" where the export wrote "6", so the two paths format numbers
                ' differently.
                Assert.Equal("6.0", .Rows(0).Cells(2).Value)
                Assert.Equal("Fir", .Rows(0).Cells(4).Value)
                Assert.Equal("Pine", .Rows(5).Cells(4).Value)
                Assert.Equal("--", .Rows(7).Cells(2).Value)
            End With
        End Using
    End Sub
End Class
