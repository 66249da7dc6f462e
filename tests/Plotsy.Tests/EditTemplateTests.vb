''' <summary>
''' The Edit Graph Template dialog, set up the way the main window's EditGraphTemplate does.
''' </summary>
Public Class EditTemplateTests

    ''' <summary>
    ''' The handlers write back only while the dialog is on screen, so it is shown, but not
    ''' modally. The main window's default instance is made (the dialog's Load reads its help
    ''' file) but never shown, so its redraws return at once.
    ''' </summary>
    Private Shared Function ShowEditor(ByVal g As Integer) As frmEditTemplate
        glbGraphID = g
        Dim frmEdit As New frmEditTemplate
        frmEdit.Setup()
        frmEdit.edtGraph = Graph(glbGraphID)
        frmEdit.edtGraphID = glbGraphID
        frmEdit.EditGraph()
        frmEdit.Show()
        Return frmEdit
    End Function

    <Fact>
    Public Sub TitleTypedInTheDialogLandsInTheTemplate()
        Dim root As String = Fresh()
        Dim ds As Integer = LoadExample(root)
        Dim g As Integer = MakeGraph(ds, 1, 2)
        DataSource(ds).curGraphTemplateID = g
        curDataSource = {DataSource(ds)}

        Using frmEdit As frmEditTemplate = ShowEditor(g)
            Dim title As TextBox = DirectCast(frmEdit.Controls.Find("txtGraphTitle", True)(0), TextBox)
            Assert.Equal("[Y1Axis] [Y2Axis] vs [XAxis]", title.Lines(0))

            title.Text = "Tree growth"

            Assert.Equal("Tree growth", Graph(g).TitleText)
        End Using
    End Sub

    <Fact>
    Public Sub YColumnChosenInTheDialogIsSavedAndReadBack()
        Dim root As String = Fresh()
        Dim g As Integer = MakeGraph(LoadExample(root), 1, 2)
        Using frmEdit As frmEditTemplate = ShowEditor(g)
            frmEdit.lstSeries.SelectedIndex = 1
            frmEdit.cmbYPos.SelectedIndex = 3 ' Volume, in place of Diameter
        End Using
        File.WriteAllText(root & "Edited.grt", txtGraphTemplate(Graph(g)))

        Dim id As Integer = LoadGraphTemplate(root, "Edited.grt")
        With Graph(id).SerThm(1)
            Assert.Equal(3, .YColID)
            Assert.Equal("Volume", .YColName)
            Assert.Equal("m³/ha", .Units)
        End With
    End Sub
End Class
