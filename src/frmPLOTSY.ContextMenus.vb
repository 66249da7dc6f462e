' Handles the main form's menu, toolbar, button and list events. It resizes the group boxes when
' the splitter moves, and routes rename, delete, theme and series commands to routines elsewhere
' on the form. It saves the current graph as a .grt template, and makes a right-click select list
' items before a context menu acts on them. Most handlers read and change Graph(glbGraphID). The
' series handler recalculates the layout before it redraws.
Option Compare Text
Option Strict On
Option Explicit On
Imports System.IO
Partial Public Class frmPLOTSY
	Inherits System.Windows.Forms.Form

	Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
		' Stretches both group boxes to the panel's right edge while keeping their left offsets.
		grpGraph.Width = SplitContainer1.Panel1.Width - grpGraph.Left
		grpRun.Width = SplitContainer1.Panel1.Width - grpRun.Left
	End Sub
	
	
	Private Sub tsmExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmExit.Click
		Me.Close()
	End Sub
	
	Private Sub tscRenameDataSourceDescription_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscRenameDataSourceDescription.Click
		RenameDataSource()
	End Sub
	
	
	
	Private Sub tscDeleteDataSource_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscDeleteDataSource.Click
		DeleteRun()
	End Sub

	
	Private Sub tscDeleteGraphTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscDeleteGraphTemplate.Click
		DeleteGraph()
	End Sub
	
	
	Private Sub tsmSaveGraphTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscSaveGraphTemplate.Click, tsmSaveGraphTemplate.Click
		Dim sfd As SaveFileDialog
		' Builds the folder one level at a time, first the user path and then the app type's
		' subfolder, creating each level that is missing so the dialog can open inside it.
		Dim tempPath() As String = New String() {pathUser, AppInfo(Graph(glbGraphID).AppTypeID).AppType & "\"}
		Dim pathString As String = ""
		For x As Integer = 0 To tempPath.GetUpperBound(0)
			pathString &= tempPath(x)
			If Directory.Exists(pathString) = False Then
				Directory.CreateDirectory(pathString)
			End If
			' Checks again after creating the folder, so a folder that could not be created stops
			' the save before the dialog opens.
			If Directory.Exists(pathString) = False Then
				MessageBox.Show("Path could not be created!" & vbCrLf & pathString)
				Exit Sub
			End If
		Next
		sfd = New SaveFileDialog
		sfd.Filter = "PLOTSY Graph Template (*.grt)|*.grt"
		sfd.FilterIndex = 0
		sfd.Title = "Save Graph Template"
		' An empty name is replaced on the graph itself, not only in the suggested file name.
		If Graph(glbGraphID).Name = "" Then Graph(glbGraphID).Name = "UnNamed"
		sfd.FileName = pathString & FixFilename(Graph(glbGraphID).Name)
		
		'open dialog modal
		If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
			If Not sfd.FileName.EndsWith(".grt") Then sfd.FileName += ".grt"
			' For example, "C:\T\x.grt" gives "x.grt", which is 5 characters, and the cut below
			' leaves "C:\T\".
			Dim rawFilename As String = Path.GetFileName(sfd.FileName)
			Dim folderPath As String = Path.GetFullPath(sfd.FileName)
			' Cuts the file name off the full path, leaving the folder with its trailing separator
			' as the graph's Path.
			folderPath = folderPath.Substring(0, folderPath.Length - rawFilename.Length)
			Graph(glbGraphID).FileName = rawFilename
			Graph(glbGraphID).Path = folderPath
			System.IO.File.WriteAllText(sfd.FileName, modPLOTSY.txtGraphTemplate(Graph(glbGraphID)))
		End If
		sfd.Dispose()
		sfd = Nothing
	End Sub
	
	Private Sub tscThemes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscThemes.Click, tsmThemes.Click, tsbThemes.Click, butThemes.Click
		SelectThemeRow(Graph(glbGraphID))
		RefreshPagesVisible(False, eRedraw.All)
	End Sub
	
	Private Sub tscSeries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscSeries.Click, tsmSeries.Click, butSeries.Click, tsbSeries.Click
		SelectSeries(Graph(glbGraphID))
		' The layout is recalculated before the redraw because a change to the series can change
		' it.
		CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
		RefreshPagesVisible(False, eRedraw.All)
	End Sub

	Private Sub lstGraphTemplate_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstGraphTemplate.MouseDown
		If e.Button = Windows.Forms.MouseButtons.Right Then
			' Clicking below the last item gives -1, which clears the selection.
			lstGraphTemplate.SelectedIndex = lstGraphTemplate.IndexFromPoint(e.Location)
		End If
	End Sub

	'Select element when right-mouse clicked on it
	Private Sub lstDataSource_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstDataSource.MouseDown
		If e.Button = Windows.Forms.MouseButtons.Right Then
			Dim itemBelowMouseButton As Integer = lstDataSource.IndexFromPoint(e.Location)
			Dim mutipleSelection As Boolean = False
			' If the clicked item is already selected, the whole selection is kept so the context
			' menu acts on all of it. Otherwise only the clicked item is selected.
			For i As Integer = 0 To lstDataSource.SelectedIndices.Count - 1
				If lstDataSource.SelectedIndices(i) = itemBelowMouseButton Then
					mutipleSelection = True
					Exit For
				End If
			Next
			If Not mutipleSelection Then
				lstDataSource.SelectedIndices.Clear()
				lstDataSource.SelectedIndex = lstDataSource.IndexFromPoint(e.Location)
			End If
		End If
	End Sub
End Class
