Imports System.Drawing

Public Class StyleTests

    ''' <summary>
    ''' After the dialog closes, StylesDirty must be false; the three lists are then cleared and
    ''' reloaded from style.txt, so the values checked come from the file.
    ''' </summary>
    <Fact>
    Public Sub EditedColourAndLineStyleAreSavedToStyleTxt()
        Dim root As String = Fresh()
        Dim names As String = StyleNames()
        Dim blue As Color = Color.FromArgb(255, 18, 52, 86)
        Using dlg As New frmStyle
            dlg.Show()
            ' What the ColorDialog's OK does, and the line-style editor as a user sets it.
            dlg.SetColour(LookupColourID("Line1"), blue)
            ' The line-style list is indexed by the same IDs that LookupLineStyleID returns.
            dlg.lstLineStyles.SelectedIndex = LookupLineStyleID("Line1")
            dlg.cmbLineType.SelectedIndex = 2
            dlg.numThickness.Value = 35
            dlg.cmdSetLineStyle.PerformClick()
            dlg.Close()
        End Using
        Assert.False(StylesDirty)

        Colours = {} : Fonts = {} : LineStyle = {}
        LoadStyles(root, "style.txt")
        Assert.Equal(names, StyleNames())
        Assert.Equal(blue.ToArgb(), Colours(LookupColourID("Line1")).colour.ToArgb())
        With LineStyle(LookupLineStyleID("Line1"))
            Assert.Equal("Dot", .LineTypename)
            Assert.Equal(2, .LineTypeID)
            Assert.Equal(35, .Thickness)
        End With
    End Sub

    ''' <summary>
    ''' Every colour, font and line-style name in order, each followed by a comma, so comparing two
    ''' results checks count and order at once.
    ''' </summary>
    Private Function StyleNames() As String
        Dim s As String = ""
        For Each c As typColor In Colours : s &= c.name & "," : Next
        For Each f As typFont In Fonts : s &= f.name & "," : Next
        For Each l As typLineStyle In LineStyle : s &= l.name & "," : Next
        Return s
    End Function
End Class
