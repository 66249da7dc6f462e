Option Strict On
Option Explicit On

''' <summary>
''' Graph > Edit Styles. Edits Colours, Fonts and LineStyle in place: templates refer to the styles
''' by index, so the caller's redraw shows a change in every graph. The lists hold the arrays in
''' the same order, because modPLOTSY's DrawItem routines index the arrays by e.Index. When the
''' dialog closes after a change, every style is written to style.txt in the program folder.
''' </summary>
Public Class frmStyle

    Private Sub frmStyle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        For i = 0 To Colours.GetUpperBound(0)
            lstColours.Items.Add(Colours(i))
        Next
        For i = 0 To Fonts.GetUpperBound(0)
            lstFonts.Items.Add(Fonts(i))
        Next
        For i = 0 To LineStyle.GetUpperBound(0)
            lstLineStyles.Items.Add(LineStyle(i))
        Next
        If lstColours.Items.Count > 0 Then lstColours.SelectedIndex = 0
        If lstFonts.Items.Count > 0 Then lstFonts.SelectedIndex = 0
        If lstLineStyles.Items.Count > 0 Then lstLineStyles.SelectedIndex = 0
    End Sub

    Private Sub frmStyle_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If StylesDirty Then SaveStyles()
    End Sub

#Region "Lists"
    Private Sub lstColours_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstColours.DrawItem
        DrawItemColour(e)
    End Sub

    Private Sub lstFonts_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstFonts.DrawItem
        DrawItemFont(e)
    End Sub

    Private Sub lstLineStyles_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstLineStyles.DrawItem
        DrawItemLineStyle(e)
    End Sub

    ''' <summary>
    ''' Shows the selected line style's type and thickness in the editor below the list.
    ''' </summary>
    Private Sub lstLineStyles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLineStyles.SelectedIndexChanged
        Dim id As Integer = lstLineStyles.SelectedIndex
        If id < 0 Then Exit Sub
        cmbLineType.SelectedIndex = LineStyle(id).LineTypeID
        numThickness.Value = Math.Min(numThickness.Maximum, Math.Max(numThickness.Minimum, LineStyle(id).Thickness))
    End Sub
#End Region

#Region "Editing"
    Private Sub cmdEditColour_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditColour.Click, lstColours.DoubleClick
        Dim id As Integer = lstColours.SelectedIndex
        If id < 0 Then Exit Sub
        dlgColour.Color = Colours(id).colour
        If dlgColour.ShowDialog() = DialogResult.OK Then SetColour(id, dlgColour.Color)
    End Sub

    Private Sub cmdEditFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditFont.Click, lstFonts.DoubleClick
        Dim id As Integer = lstFonts.SelectedIndex
        If id < 0 Then Exit Sub
        dlgFont.Font = Fonts(id).fnt
        If dlgFont.ShowDialog() = DialogResult.OK Then SetFont(id, dlgFont.Font)
    End Sub

    Private Sub cmdSetLineStyle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSetLineStyle.Click
        Dim id As Integer = lstLineStyles.SelectedIndex
        If id < 0 OrElse cmbLineType.SelectedIndex < 0 Then Exit Sub
        SetLineStyle(id, cmbLineType.SelectedIndex, CInt(numThickness.Value))
    End Sub

    ''' <summary>
    ''' An empty InputCode makes txtStyles write the colour as "#RRGGBB".
    ''' </summary>
    Friend Sub SetColour(ByVal id As Integer, ByVal clr As Color)
        Colours(id).colour = clr
        Colours(id).InputCode = ""
        StylesDirty = True
        lstColours.Invalidate()
    End Sub

    Friend Sub SetFont(ByVal id As Integer, ByVal fnt As Font)
        Fonts(id).fnt = fnt
        StylesDirty = True
        lstFonts.Invalidate()
    End Sub

    ''' <summary>
    ''' typeID is the position in cmbLineType, which lists the names in AddLineStyle's order, so it
    ''' is also the DashStyle value (Solid 0 ... Custom 5).
    ''' </summary>
    Friend Sub SetLineStyle(ByVal id As Integer, ByVal typeID As Integer, ByVal thickness As Integer)
        LineStyle(id).LineTypeID = typeID
        LineStyle(id).LineTypename = cmbLineType.Items(typeID).ToString
        LineStyle(id).Thickness = thickness
        StylesDirty = True
        lstLineStyles.Invalidate()
    End Sub
#End Region

    ''' <summary>
    ''' Writes every style to style.txt in the program folder, the file LoadStyles reads at start.
    ''' </summary>
    Private Sub SaveStyles()
        System.IO.File.WriteAllText(pathProg & "style.txt", txtStyles())
        StylesDirty = False
    End Sub
End Class
