' SKELETON - replaced by InitializeComponent in frmEditTemplate.Designer.vb
Partial Class frmEditTemplate
    Private Sub InitializeComponent()
    End Sub
End Class
