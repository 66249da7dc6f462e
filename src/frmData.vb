' SKELETON - replaced by the real form
Public Class frmData
    Inherits System.Windows.Forms.Form
    Friend curDataSource As modPLOTSY.clsDataSource
    Friend Sub ShowRunData()
    End Sub
End Class
