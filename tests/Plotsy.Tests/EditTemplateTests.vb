''' <summary>
''' The Edit Graph Template dialog, set up the way the main window's EditGraphTemplate does.
''' </summary>
Public Class EditTemplateTests

    <Fact>
    Public Sub TitleTypedInTheDialogLandsInTheTemplate()
        Dim root As String = Fresh()
        Dim ds As Integer = LoadExample(root)
        Dim g As Integer = MakeGraph(ds, 1, 2)
        DataSource(ds).curGraphTemplateID = g
        curDataSource = {DataSource(ds)}
        glbGraphID = g

        Dim frmEdit As New frmEditTemplate
        frmEdit.Setup()
        frmEdit.edtGraph = Graph(glbGraphID)
        frmEdit.edtGraphID = glbGraphID
        frmEdit.EditGraph()
        ' The handlers write back only while the dialog is on screen, so it is shown, but not
        ' modally. The main window's default instance is made (the dialog's Load reads its help
        ' file) but never shown, so its redraws return at once.
        frmEdit.Show()
        Try
            Dim title As TextBox = DirectCast(frmEdit.Controls.Find("txtGraphTitle", True)(0), TextBox)
            Assert.Equal("[Y1Axis] [Y2Axis] vs [XAxis]", title.Lines(0))

            title.Text = "Tree growth"

            Assert.Equal("Tree growth", Graph(g).TitleText)
        Finally
            frmEdit.Dispose()
        End Try
    End Sub
End Class
