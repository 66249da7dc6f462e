Option Strict On
Option Explicit On

''' <summary>
''' The program's title, version and version date. By default it is a borderless splash panel
''' with cmdClose hidden; Help > About gives it a dialog border, the control box, a title and a
''' visible cmdClose.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The version reads as in the main window's title, e.g. "Beta 1.00".
        lblTitle.Text = My.Application.Info.Title
        lblVersion.Text = "Version " & VersionType & String.Format("{0}.{1:00}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        lblDate.Text = VersionDate.ToString("MMMM d, yyyy")
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
