Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form

    'handles the opening of graphs and data sources
    Private Sub tsOpenGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmOpenGraph.Click, tsmOpenGraphTemplate.Click, tsmOpenDataSource.Click, tsbOpenGraph.Click
        'to ensure that it is generic to how this module is used for loading different types of files, this routine has been made because this code is the same no matter what will be opened

        Dim nChr As Integer                                                             'number of chrs position in file name
        Dim strName As String
        Dim ofd As New OpenFileDialog
        Dim intRefreshGraph As Integer = -1
        Dim intRefreshDataSource As Integer = -1
        Dim intFileType As Integer
        Dim intLoaded As Integer

        'set up dialog object
        ofd.Filter = "PLOTSY Graph (*.gph)|*.gph|PLOTSY Data Source (*.tdt)|*.tdt|PLOTSY Graph Template (*.grt)|*.grt"
        ofd.Multiselect = True
        ' Option Compare Text makes this type name match case-insensitive; Option Strict Off
        ' allows the late-bound call on sender
        Select Case sender.GetType.ToString
            Case "System.Windows.Forms.ToolStripMenuItem" 'selecting from menu 
                'uses tag on the menu item to select filter property
                ofd.FilterIndex = Convert.ToInt16(CType(sender, ToolStripMenuItem).Tag) + 1 'filter index starts at 1
            Case "System.Windows.Forms.ToolStripButton" 'using toolbar icons
                'uses tag on the tool strip button to determine which filter is selected
                ofd.FilterIndex = Convert.ToInt16(CType(sender, ToolStripButton).Tag) + 1 'filter index starts at 1
            Case Else
                'uses default filter index
                ofd.FilterIndex = 1
        End Select
        ' Starts browsing in the user's own folder
        ofd.InitialDirectory = modPLOTSY.pathUser
        'open the dialog and load the file(s)
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each strName In ofd.FileNames
                ' FileNames holds full paths, so the folder keeps its trailing separator, e.g.
                ' "C:\Data\a.gph" gives nChr 7, folder "C:\Data\" and name "a.gph". Mono's dialog
                ' gives "/" paths, so either separator counts.
                nChr = strName.LastIndexOfAny({"\"c, "/"c}) 'position of the last path separator, splitting the folder from the file name
                'type selected will determine which parts must be loaded
                intFileType = ofd.FilterIndex
                'load one at a time the more specific files about a graph
                Select Case intFileType
                    Case 1 'Graphs contain data sources and graph templates
                        'load the data source first, the graph template only follows if that succeeded
                        intLoaded = modPLOTSY.LoadDataSource(strName.Substring(0, nChr + 1), strName.Substring(nChr + 1))
                        ' A negative result skips the template for this file and keeps the index of
                        ' the last file that loaded
                        If intLoaded >= 0 Then
                            intRefreshDataSource = intLoaded
                            intRefreshGraph = modPLOTSY.LoadGraphTemplate(strName.Substring(0, nChr + 1), strName.Substring(nChr + 1))
                        End If
                    Case 2
                        intLoaded = modPLOTSY.LoadDataSource(strName.Substring(0, nChr + 1), strName.Substring(nChr + 1))
                        If intLoaded >= 0 Then intRefreshDataSource = intLoaded
                    Case 3
                        intRefreshGraph = modPLOTSY.LoadGraphTemplate(strName.Substring(0, nChr + 1), strName.Substring(nChr + 1))
                End Select
            Next
        End If
        ' The dialog is released before refreshing, since only the collected indices are needed
        ' from here
        ofd.Dispose()
        ' Both indices stay -1 when the dialog is cancelled, so nothing is refreshed
        If intRefreshDataSource > -1 Then
            RefreshDataSource(intRefreshDataSource)
        End If
        If intRefreshGraph > -1 Then
            RefreshGraph(intRefreshGraph)
        End If
    End Sub
End Class
