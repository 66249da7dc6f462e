Option Strict On
Option Explicit On

''' <summary>
''' Export ASCII options for modPLOTSY.ExportASCII: one delimiter (Tab at first, or the text in
''' txtDelOther for Other) and what goes before the data rows. OK and Cancel close the dialog
''' through their DialogResult; ExportASCII asks for the file name after OK.
''' </summary>
Public Class frmExport

    Private Sub optDelOther_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDelOther.CheckedChanged
        ' The other delimiter's text is used only with Other, so it can be typed only then.
        txtDelOther.Enabled = optDelOther.Checked
        If optDelOther.Checked Then txtDelOther.Focus()
    End Sub
End Class
