' SKELETON - replaced by the real form
Public Class frmColumns
    Inherits System.Windows.Forms.Form
    Friend colGraph As modPLOTSY.clsGraph
    Friend SelMode As modPLOTSY.eSelMode
    Friend lstSelected As New ListBox, chkSort As New CheckBox, cmbGroup As New ComboBox
    Friend lblGroup As New Label, lblSelected As New Label, lblUnSelected As New Label
    Friend Sub showTheme()
    End Sub
End Class
