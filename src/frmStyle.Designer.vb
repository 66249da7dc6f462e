<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStyle
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblColours = New System.Windows.Forms.Label()
        Me.lstColours = New System.Windows.Forms.ListBox()
        Me.cmdEditColour = New System.Windows.Forms.Button()
        Me.lblFonts = New System.Windows.Forms.Label()
        Me.lstFonts = New System.Windows.Forms.ListBox()
        Me.cmdEditFont = New System.Windows.Forms.Button()
        Me.lblLineStyles = New System.Windows.Forms.Label()
        Me.lstLineStyles = New System.Windows.Forms.ListBox()
        Me.lblLineType = New System.Windows.Forms.Label()
        Me.cmbLineType = New System.Windows.Forms.ComboBox()
        Me.lblThickness = New System.Windows.Forms.Label()
        Me.numThickness = New System.Windows.Forms.NumericUpDown()
        Me.cmdSetLineStyle = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.dlgColour = New System.Windows.Forms.ColorDialog()
        Me.dlgFont = New System.Windows.Forms.FontDialog()
        CType(Me.numThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblColours
        '
        Me.lblColours.AutoSize = True
        Me.lblColours.Location = New System.Drawing.Point(12, 9)
        Me.lblColours.Name = "lblColours"
        Me.lblColours.Size = New System.Drawing.Size(42, 13)
        Me.lblColours.TabIndex = 0
        Me.lblColours.Text = "Colours"
        '
        'lstColours
        '
        Me.lstColours.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstColours.FormattingEnabled = True
        Me.lstColours.IntegralHeight = False
        Me.lstColours.ItemHeight = 18
        Me.lstColours.Location = New System.Drawing.Point(12, 25)
        Me.lstColours.Name = "lstColours"
        Me.lstColours.Size = New System.Drawing.Size(190, 280)
        Me.lstColours.TabIndex = 1
        '
        'cmdEditColour
        '
        Me.cmdEditColour.Location = New System.Drawing.Point(12, 311)
        Me.cmdEditColour.Name = "cmdEditColour"
        Me.cmdEditColour.Size = New System.Drawing.Size(190, 23)
        Me.cmdEditColour.TabIndex = 2
        Me.cmdEditColour.Text = "Edit Colour..."
        Me.cmdEditColour.UseVisualStyleBackColor = True
        '
        'lblFonts
        '
        Me.lblFonts.AutoSize = True
        Me.lblFonts.Location = New System.Drawing.Point(214, 9)
        Me.lblFonts.Name = "lblFonts"
        Me.lblFonts.Size = New System.Drawing.Size(33, 13)
        Me.lblFonts.TabIndex = 3
        Me.lblFonts.Text = "Fonts"
        '
        'lstFonts
        '
        Me.lstFonts.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstFonts.FormattingEnabled = True
        Me.lstFonts.IntegralHeight = False
        Me.lstFonts.ItemHeight = 26
        Me.lstFonts.Location = New System.Drawing.Point(214, 25)
        Me.lstFonts.Name = "lstFonts"
        Me.lstFonts.Size = New System.Drawing.Size(190, 280)
        Me.lstFonts.TabIndex = 4
        '
        'cmdEditFont
        '
        Me.cmdEditFont.Location = New System.Drawing.Point(214, 311)
        Me.cmdEditFont.Name = "cmdEditFont"
        Me.cmdEditFont.Size = New System.Drawing.Size(190, 23)
        Me.cmdEditFont.TabIndex = 5
        Me.cmdEditFont.Text = "Edit Font..."
        Me.cmdEditFont.UseVisualStyleBackColor = True
        '
        'lblLineStyles
        '
        Me.lblLineStyles.AutoSize = True
        Me.lblLineStyles.Location = New System.Drawing.Point(416, 9)
        Me.lblLineStyles.Name = "lblLineStyles"
        Me.lblLineStyles.Size = New System.Drawing.Size(59, 13)
        Me.lblLineStyles.TabIndex = 6
        Me.lblLineStyles.Text = "Line Styles"
        '
        'lstLineStyles
        '
        Me.lstLineStyles.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstLineStyles.FormattingEnabled = True
        Me.lstLineStyles.IntegralHeight = False
        Me.lstLineStyles.ItemHeight = 18
        Me.lstLineStyles.Location = New System.Drawing.Point(416, 25)
        Me.lstLineStyles.Name = "lstLineStyles"
        Me.lstLineStyles.Size = New System.Drawing.Size(190, 220)
        Me.lstLineStyles.TabIndex = 7
        '
        'lblLineType
        '
        Me.lblLineType.AutoSize = True
        Me.lblLineType.Location = New System.Drawing.Point(416, 256)
        Me.lblLineType.Name = "lblLineType"
        Me.lblLineType.Size = New System.Drawing.Size(31, 13)
        Me.lblLineType.TabIndex = 8
        Me.lblLineType.Text = "Type"
        '
        'cmbLineType
        '
        Me.cmbLineType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineType.FormattingEnabled = True
        Me.cmbLineType.Items.AddRange(New Object() {"Solid", "Dash", "Dot", "DashDot", "DashDotDot", "Custom"})
        Me.cmbLineType.Location = New System.Drawing.Point(506, 253)
        Me.cmbLineType.Name = "cmbLineType"
        Me.cmbLineType.Size = New System.Drawing.Size(100, 21)
        Me.cmbLineType.TabIndex = 9
        '
        'lblThickness
        '
        Me.lblThickness.AutoSize = True
        Me.lblThickness.Location = New System.Drawing.Point(416, 284)
        Me.lblThickness.Name = "lblThickness"
        Me.lblThickness.Size = New System.Drawing.Size(84, 13)
        Me.lblThickness.TabIndex = 10
        Me.lblThickness.Text = "Thickness (1/10)"
        '
        'numThickness
        '
        Me.numThickness.Location = New System.Drawing.Point(506, 282)
        Me.numThickness.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.numThickness.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numThickness.Name = "numThickness"
        Me.numThickness.Size = New System.Drawing.Size(100, 20)
        Me.numThickness.TabIndex = 11
        Me.numThickness.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'cmdSetLineStyle
        '
        Me.cmdSetLineStyle.Location = New System.Drawing.Point(416, 311)
        Me.cmdSetLineStyle.Name = "cmdSetLineStyle"
        Me.cmdSetLineStyle.Size = New System.Drawing.Size(190, 23)
        Me.cmdSetLineStyle.TabIndex = 12
        Me.cmdSetLineStyle.Text = "Set Line Style"
        Me.cmdSetLineStyle.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdClose.Location = New System.Drawing.Point(531, 350)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 13
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'dlgColour
        '
        Me.dlgColour.FullOpen = True
        '
        'dlgFont
        '
        Me.dlgFont.ShowEffects = False
        '
        'frmStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(618, 385)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSetLineStyle)
        Me.Controls.Add(Me.numThickness)
        Me.Controls.Add(Me.lblThickness)
        Me.Controls.Add(Me.cmbLineType)
        Me.Controls.Add(Me.lblLineType)
        Me.Controls.Add(Me.lstLineStyles)
        Me.Controls.Add(Me.lblLineStyles)
        Me.Controls.Add(Me.cmdEditFont)
        Me.Controls.Add(Me.lstFonts)
        Me.Controls.Add(Me.lblFonts)
        Me.Controls.Add(Me.cmdEditColour)
        Me.Controls.Add(Me.lstColours)
        Me.Controls.Add(Me.lblColours)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStyle"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Styles"
        CType(Me.numThickness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblColours As System.Windows.Forms.Label
    Friend WithEvents lstColours As System.Windows.Forms.ListBox
    Friend WithEvents cmdEditColour As System.Windows.Forms.Button
    Friend WithEvents lblFonts As System.Windows.Forms.Label
    Friend WithEvents lstFonts As System.Windows.Forms.ListBox
    Friend WithEvents cmdEditFont As System.Windows.Forms.Button
    Friend WithEvents lblLineStyles As System.Windows.Forms.Label
    Friend WithEvents lstLineStyles As System.Windows.Forms.ListBox
    Friend WithEvents lblLineType As System.Windows.Forms.Label
    Friend WithEvents cmbLineType As System.Windows.Forms.ComboBox
    Friend WithEvents lblThickness As System.Windows.Forms.Label
    Friend WithEvents numThickness As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdSetLineStyle As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents dlgColour As System.Windows.Forms.ColorDialog
    Friend WithEvents dlgFont As System.Windows.Forms.FontDialog
End Class
