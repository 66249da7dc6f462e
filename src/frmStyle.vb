' SKELETON - replaced by the real form
Public Class frmStyle
    Inherits System.Windows.Forms.Form
End Class
