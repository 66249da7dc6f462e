Option Strict On
Option Explicit On

''' <summary>
''' A one-line text prompt for modPLOTSY.gInputBox, which sets the caption, the prompt in lblTitle
''' and the starting text, and reads txtText back only after OK. OK and Cancel close the dialog
''' through their DialogResult; Enter and Esc press them (AcceptButton and CancelButton).
''' </summary>
Public Class frmInput

End Class
