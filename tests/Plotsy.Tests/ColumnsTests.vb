Imports Plotsy

''' <summary>
''' frmColumns driven through its own controls: shown without ShowDialog and set up the way
''' SelectSeries and SelectThemeRow set it up, or opened by them and answered by CloseNextDialog.
''' </summary>
Public Class ColumnsTests

    ''' <summary>
    ''' Compares lists by the text each item shows, not by the item object, so a list holding typCol
    ''' entries can be checked against plain string arrays.
    ''' </summary>
    Private Shared Function Names(ByVal lst As ListBox) As String()
        Dim s As New List(Of String)
        For Each item As Object In lst.Items
            s.Add(lst.GetItemText(item))
        Next
        Return s.ToArray()
    End Function

    <Fact>
    Public Sub ColumnModeMovesTwoColumnsOfAGroupAcrossInOrder()
        Dim root As String = Fresh()
        Dim ds As Integer = LoadExample(root)
        Dim id As Integer = MakeGraph(ds, 1)
        Using frm As New frmColumns
            frm.SelMode = eSelMode.column
            frm.colGraph = Graph(id)
            frm.lstSelected.Items.Add(AppInfo(Graph(id).AppTypeID).Col(1))
            frm.cmbGroup.DataSource = AppInfo(Graph(id).AppTypeID).ColGroup
            frm.Show()
            frm.cmbGroup.SelectedIndex = 1 ' Size 1-3, sorted: Height is already chosen
            Assert.True(frm.chkSort.Checked)
            Assert.Equal(New String() {"Diameter", "Volume"}, Names(frm.lstUnSelected))

            ' Volume (index 1) is moved first, then Diameter, which is now at index 0 because the
            ' list has one item left.
            frm.lstUnSelected.SelectedIndex = 1
            frm.cmdAdd.PerformClick()
            frm.lstUnSelected.SelectedIndex = 0
            frm.cmdAdd.PerformClick()

            Assert.Empty(frm.lstUnSelected.Items)
            ' The cast to typCol shows that the selected list holds column objects rather than
            ' strings; a string item here would make DirectCast throw.
            Dim ids As New List(Of Integer)
            For Each item As Object In frm.lstSelected.Items
                ids.Add(DirectCast(item, typCol).id)
            Next
            ' The ids follow click order (1, then Volume 3, then Diameter 2), so added columns are
            ' appended at the end and not re-sorted by id, even with chkSort checked.
            Assert.Equal(New Integer() {1, 3, 2}, ids.ToArray())
            Assert.Equal(New String() {"Height", "Volume", "Diameter"}, Names(frm.lstSelected))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ThemeModeListsTheLookupWordsNotYetChosen()
        Dim root As String = Fresh()
        Dim ds As Integer = LoadExample(root)
        Dim id As Integer = MakeGraph(ds, 1)
        ' The graph's default theme column is 4 before any dialog runs; the theme test below
        ' expects each new series to take this column.
        Assert.Equal(4, Graph(id).defThemeColID)
        Using frm As New frmColumns
            frm.colGraph = Graph(id)
            frm.SelMode = eSelMode.theme
            ' The word is added as a plain string because the theme list holds words, not typCol
            ' items.
            frm.lstSelected.Items.Add("Pine")
            ' The form is never shown; showTheme is called directly and is expected to list every
            ' lookup word except the one already selected.
            frm.showTheme()
            Assert.Equal(New String() {"Fir"}, Names(frm.lstUnSelected))
        End Using
    End Sub

    <Fact>
    Public Sub SelectThemeRowMakesAThemeSeriesPerChosenWord()
        Dim ds As Integer = LoadExample(Fresh())
        glbGraphID = MakeGraph(ds, 1)
        ' Pine, then Fir, moved across in the dialog as a user does.
        CloseNextDialog(DialogResult.OK,
            Sub(f)
                ' The callback gets the dialog as a Form; words are picked by SelectedItem because
                ' the theme list holds strings.
                With DirectCast(f, frmColumns)
                    .lstUnSelected.SelectedItem = "Pine"
                    .cmdAdd.PerformClick()
                    .lstUnSelected.SelectedItem = "Fir"
                    .cmdAdd.PerformClick()
                End With
            End Sub)

        SelectThemeRow(Graph(glbGraphID))

        With Graph(glbGraphID)
            ' Three series: the first keeps ThemeColID -1, then one for each chosen word, in the
            ' order the words were moved across.
            Assert.Equal(3, .SerThm.Length)
            Assert.Equal(-1, .SerThm(0).ThemeColID)
            Assert.Equal(New String() {"Pine", "Fir"}, { .SerThm(1).ThemeString, .SerThm(2).ThemeString})
            Assert.All(.SerThm.Skip(1), Sub(s) Assert.Equal(4, s.ThemeColID))
        End With
    End Sub

    <Fact>
    Public Sub SelectSeriesInABarGraphLeavesEveryRowOnAnAxis()
        Dim ds As Integer = LoadExample(Fresh())
        ' Height on Y1, and the bar row (Age, in years) alone on Y2.
        glbGraphID = MakeBarGraph(ds, {1}, {"30"})
        CloseNextDialog(DialogResult.OK,
            Sub(f)
                With DirectCast(f, frmColumns)
                    ' FindStringExact finds Volume by its shown text, so the test does not depend
                    ' on where Volume sits in the list.
                    .lstUnSelected.SelectedIndex = .lstUnSelected.FindStringExact("Volume")
                    .cmdAdd.PerformClick()
                End With
            End Sub)

        SelectSeries(Graph(glbGraphID))

        Dim g As clsGraph = Graph(glbGraphID)
        ' Height, the bar row and Volume make three series.
        Assert.Equal(3, g.SerThm.Length)
        ' Each axis id must lie between 0 and one below the last bound; with Axes bounded at 3,
        ' the allowed ids are 0 to 2.
        Assert.All(g.SerThm, Sub(s) Assert.InRange(s.YAxisID, 0, g.Axes.GetUpperBound(0) - 1))
    End Sub
End Class
