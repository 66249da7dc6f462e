' SKELETON - replaced by the real form
Public Class frmAbout
    Inherits System.Windows.Forms.Form
    Friend cmdClose As New Button
End Class
