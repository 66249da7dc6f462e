' SKELETON - replaced by the real form
Public Class frmInput
    Inherits System.Windows.Forms.Form
    Friend txtText As New TextBox, lblTitle As New Label
End Class
