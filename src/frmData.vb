Option Strict On
Option Explicit On

''' <summary>
''' Shows a data source's rows in a read-only grid (Graph > View Data Source). The caller sets
''' curDataSource, calls ShowRunData and shows the window modelessly.
''' </summary>
Public Class frmData

    ''' <summary>
    ''' Holds Nothing until the caller assigns it; ShowRunData needs it set.
    ''' </summary>
    Friend curDataSource As modPLOTSY.clsDataSource

    ''' <summary>
    ''' Fills grdData with one column per imported column (ColImported above 0), headed by the
    ''' column's name and its units in brackets, and one row per data row. Lookup columns show
    ''' their words, BADVAL shows as "--" (as in the .tdt file) and numbers keep the column's
    ''' decimal places. The window title names the data source.
    ''' </summary>
    Friend Sub ShowRunData()
        Dim i As Integer
        Dim k As Integer
        Dim colIDs() As Integer = {}
        Dim cells() As String

        Me.Text = "Data Source - " & curDataSource.ToString
        grdData.Rows.Clear()
        grdData.Columns.Clear()

        With AppInfo(curDataSource.AppTypeID)
            For k = 0 To curDataSource.Data.GetUpperBound(0)
                If curDataSource.ColImported(k) > 0 Then
                    ReDim Preserve colIDs(colIDs.Length)
                    colIDs(colIDs.GetUpperBound(0)) = k

                    Dim col As New DataGridViewTextBoxColumn
                    col.HeaderText = .Col(k).name
                    If .Col(k).units <> "" Then col.HeaderText &= " (" & .Col(k).units & ")"
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                    ' Numbers line up on the right, words on the left.
                    If .Lookup(k).Words.GetUpperBound(0) = -1 Then
                        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                    grdData.Columns.Add(col)
                End If
            Next

            For i = 0 To curDataSource.Data.GetUpperBound(1)
                ReDim cells(colIDs.GetUpperBound(0))
                For j As Integer = 0 To colIDs.GetUpperBound(0)
                    k = colIDs(j)
                    If curDataSource.Data(k, i) = BADVAL Then
                        cells(j) = "--"
                    ElseIf .Lookup(k).Words.GetUpperBound(0) > -1 Then
                        cells(j) = .Lookup(k).Words(CInt(curDataSource.Data(k, i)))
                    Else
                        cells(j) = curDataSource.Data(k, i).ToString("F" & .Col(k).decPlaces.ToString)
                    End If
                Next
                grdData.Rows.Add(cells)
            Next
        End With
    End Sub
End Class
