Option Compare Text
Option Strict On
Option Explicit On

''' <summary>
''' Chooses the series columns (SelMode column) or the themes (SelMode theme) of a graph. The
''' caller sets colGraph and SelMode, puts what is already chosen into lstSelected (typCol items
''' for columns, theme strings for themes) and reads lstSelected back, in order, when ShowDialog
''' returns OK. lstUnSelected holds what can still be chosen.
''' </summary>
Partial Public Class frmColumns

    Friend colGraph As modPLOTSY.clsGraph
    Friend SelMode As modPLOTSY.eSelMode = eSelMode.none

    Private Sub frmColumns_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The theme list is filled by the caller through showTheme.
        If SelMode = eSelMode.column Then ShowGroup()
    End Sub

    Private Sub cmbGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGroup.SelectedIndexChanged
        If SelMode = eSelMode.column Then ShowGroup()
    End Sub

    Private Sub chkSort_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSort.CheckedChanged
        If SelMode = eSelMode.column Then ShowColumns()
    End Sub

    ''' <summary>
    ''' Takes the sort setting of the chosen group, then lists its columns.
    ''' </summary>
    Private Sub ShowGroup()
        If cmbGroup.SelectedIndex = -1 Then
            lstUnSelected.Items.Clear()
            Exit Sub
        End If
        Dim grp As typColGroup = DirectCast(cmbGroup.SelectedItem, typColGroup)
        If chkSort.Checked = grp.Sorted Then
            ShowColumns()
        Else
            chkSort.Checked = grp.Sorted 'chkSort_CheckedChanged lists the columns
        End If
    End Sub

    ''' <summary>
    ''' Lists the columns of the chosen group that are not in lstSelected. A group with Range -1
    ''' lists the graph's own view columns.
    ''' </summary>
    Private Sub ShowColumns()
        lstUnSelected.Items.Clear()
        If colGraph Is Nothing OrElse cmbGroup.SelectedIndex = -1 Then Exit Sub

        Dim grp As typColGroup = DirectCast(cmbGroup.SelectedItem, typColGroup)
        Dim ids() As Integer = {}
        If grp.useTIPSYCustomColumns Then
            If colGraph.ViewColStr <> "" Then StringToIntList(colGraph.ViewColStr, ids)
        ElseIf grp.ColID IsNot Nothing Then
            ids = grp.ColID
        End If

        Dim appCols() As typCol = AppInfo(colGraph.AppTypeID).Col
        Dim cols As New List(Of typCol)
        For Each id As Integer In ids
            If id >= 0 AndAlso id <= appCols.GetUpperBound(0) AndAlso Not IsColSelected(appCols(id).id) _
                    AndAlso Not cols.Contains(appCols(id)) Then
                cols.Add(appCols(id))
            End If
        Next
        If chkSort.Checked Then
            cols.Sort(Function(a, b) String.Compare(a.name, b.name, StringComparison.CurrentCultureIgnoreCase))
        End If
        For Each col As typCol In cols
            lstUnSelected.Items.Add(col)
        Next
    End Sub

    Private Function IsColSelected(ByVal colID As Integer) As Boolean
        For Each item As Object In lstSelected.Items
            If DirectCast(item, typCol).id = colID Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Lists the themes of colGraph.defThemeColID that are not in lstSelected: the lookup words of
    ''' that column, or for a numeric column its distinct values in the selected data sources.
    ''' </summary>
    Friend Sub showTheme()
        lstUnSelected.Items.Clear()
        If colGraph Is Nothing OrElse colGraph.defThemeColID = -1 Then Exit Sub

        Dim thmCol As Integer = colGraph.defThemeColID
        Dim words() As String = AppInfo(colGraph.AppTypeID).Lookup(thmCol).Words
        If words IsNot Nothing AndAlso words.GetUpperBound(0) >= 0 Then
            For Each word As String In words
                If Not IsThemeSelected(word) Then lstUnSelected.Items.Add(word)
            Next
        Else
            Dim values As New List(Of Double)
            For Each ds As clsDataSource In curDataSource
                If ds.AppTypeID = colGraph.AppTypeID AndAlso ds.Data IsNot Nothing AndAlso thmCol <= ds.Data.GetUpperBound(0) Then
                    For row As Integer = 0 To ds.Data.GetUpperBound(1)
                        If ds.Data(thmCol, row) <> BADVAL AndAlso Not values.Contains(ds.Data(thmCol, row)) Then
                            values.Add(ds.Data(thmCol, row))
                        End If
                    Next
                End If
            Next
            values.Sort()
            For Each value As Double In values
                If Not IsThemeSelected(value.ToString) Then lstUnSelected.Items.Add(value.ToString)
            Next
        End If
    End Sub

    Private Function IsThemeSelected(ByVal theme As String) As Boolean
        For Each item As Object In lstSelected.Items
            If item.ToString = theme Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Refills lstUnSelected, leaving out what lstSelected now holds.
    ''' </summary>
    Private Sub ShowUnSelected()
        If SelMode = eSelMode.theme Then
            showTheme()
        Else
            ShowColumns()
        End If
    End Sub

    ''' <summary>
    ''' Appends the highlighted items of lstUnSelected to lstSelected, in list order.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click, lstUnSelected.DoubleClick
        If lstUnSelected.SelectedItems.Count = 0 Then Exit Sub
        For Each item As Object In lstUnSelected.SelectedItems
            lstSelected.Items.Add(item)
        Next
        ShowUnSelected()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemove.Click, lstSelected.DoubleClick
        If lstSelected.SelectedIndices.Count = 0 Then Exit Sub
        Dim rows As New List(Of Integer)
        For Each row As Integer In lstSelected.SelectedIndices
            rows.Add(row)
        Next
        rows.Sort()
        For i As Integer = rows.Count - 1 To 0 Step -1
            lstSelected.Items.RemoveAt(rows(i))
        Next
        ShowUnSelected()
    End Sub

End Class
