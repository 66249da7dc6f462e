' SKELETON - replaced by the real form
Public Class frmExport
    Inherits System.Windows.Forms.Form
    Friend optDelTab As New RadioButton, optDelComma As New RadioButton, optDelSpace As New RadioButton, optDelOther As New RadioButton
    Friend txtDelOther As New TextBox, chkHeader As New CheckBox, chkRunInfo As New CheckBox, chkColumnHeaders As New CheckBox
End Class
