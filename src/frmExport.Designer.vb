<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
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
        Me.grpDelimiter = New System.Windows.Forms.GroupBox()
        Me.optDelTab = New System.Windows.Forms.RadioButton()
        Me.optDelComma = New System.Windows.Forms.RadioButton()
        Me.optDelSpace = New System.Windows.Forms.RadioButton()
        Me.optDelOther = New System.Windows.Forms.RadioButton()
        Me.txtDelOther = New System.Windows.Forms.TextBox()
        Me.grpInclude = New System.Windows.Forms.GroupBox()
        Me.chkHeader = New System.Windows.Forms.CheckBox()
        Me.chkRunInfo = New System.Windows.Forms.CheckBox()
        Me.chkColumnHeaders = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.grpDelimiter.SuspendLayout()
        Me.grpInclude.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDelimiter
        '
        Me.grpDelimiter.Controls.Add(Me.optDelTab)
        Me.grpDelimiter.Controls.Add(Me.optDelComma)
        Me.grpDelimiter.Controls.Add(Me.optDelSpace)
        Me.grpDelimiter.Controls.Add(Me.optDelOther)
        Me.grpDelimiter.Controls.Add(Me.txtDelOther)
        Me.grpDelimiter.Location = New System.Drawing.Point(12, 12)
        Me.grpDelimiter.Name = "grpDelimiter"
        Me.grpDelimiter.Size = New System.Drawing.Size(150, 124)
        Me.grpDelimiter.TabIndex = 0
        Me.grpDelimiter.TabStop = False
        Me.grpDelimiter.Text = "Delimiter"
        '
        'optDelTab
        '
        Me.optDelTab.AutoSize = True
        Me.optDelTab.Checked = True
        Me.optDelTab.Location = New System.Drawing.Point(12, 20)
        Me.optDelTab.Name = "optDelTab"
        Me.optDelTab.Size = New System.Drawing.Size(44, 17)
        Me.optDelTab.TabIndex = 0
        Me.optDelTab.TabStop = True
        Me.optDelTab.Text = "Tab"
        Me.optDelTab.UseVisualStyleBackColor = True
        '
        'optDelComma
        '
        Me.optDelComma.AutoSize = True
        Me.optDelComma.Location = New System.Drawing.Point(12, 44)
        Me.optDelComma.Name = "optDelComma"
        Me.optDelComma.Size = New System.Drawing.Size(60, 17)
        Me.optDelComma.TabIndex = 1
        Me.optDelComma.Text = "Comma"
        Me.optDelComma.UseVisualStyleBackColor = True
        '
        'optDelSpace
        '
        Me.optDelSpace.AutoSize = True
        Me.optDelSpace.Location = New System.Drawing.Point(12, 68)
        Me.optDelSpace.Name = "optDelSpace"
        Me.optDelSpace.Size = New System.Drawing.Size(56, 17)
        Me.optDelSpace.TabIndex = 2
        Me.optDelSpace.Text = "Space"
        Me.optDelSpace.UseVisualStyleBackColor = True
        '
        'optDelOther
        '
        Me.optDelOther.AutoSize = True
        Me.optDelOther.Location = New System.Drawing.Point(12, 92)
        Me.optDelOther.Name = "optDelOther"
        Me.optDelOther.Size = New System.Drawing.Size(51, 17)
        Me.optDelOther.TabIndex = 3
        Me.optDelOther.Text = "Other"
        Me.optDelOther.UseVisualStyleBackColor = True
        '
        'txtDelOther
        '
        Me.txtDelOther.Enabled = False
        Me.txtDelOther.Location = New System.Drawing.Point(80, 90)
        Me.txtDelOther.Name = "txtDelOther"
        Me.txtDelOther.Size = New System.Drawing.Size(50, 20)
        Me.txtDelOther.TabIndex = 4
        '
        'grpInclude
        '
        Me.grpInclude.Controls.Add(Me.chkHeader)
        Me.grpInclude.Controls.Add(Me.chkRunInfo)
        Me.grpInclude.Controls.Add(Me.chkColumnHeaders)
        Me.grpInclude.Location = New System.Drawing.Point(174, 12)
        Me.grpInclude.Name = "grpInclude"
        Me.grpInclude.Size = New System.Drawing.Size(150, 124)
        Me.grpInclude.TabIndex = 1
        Me.grpInclude.TabStop = False
        Me.grpInclude.Text = "Include"
        '
        'chkHeader
        '
        Me.chkHeader.AutoSize = True
        Me.chkHeader.Location = New System.Drawing.Point(12, 20)
        Me.chkHeader.Name = "chkHeader"
        Me.chkHeader.Size = New System.Drawing.Size(61, 17)
        Me.chkHeader.TabIndex = 0
        Me.chkHeader.Text = "Header"
        Me.chkHeader.UseVisualStyleBackColor = True
        '
        'chkRunInfo
        '
        Me.chkRunInfo.AutoSize = True
        Me.chkRunInfo.Location = New System.Drawing.Point(12, 44)
        Me.chkRunInfo.Name = "chkRunInfo"
        Me.chkRunInfo.Size = New System.Drawing.Size(100, 17)
        Me.chkRunInfo.TabIndex = 1
        Me.chkRunInfo.Text = "Run information"
        Me.chkRunInfo.UseVisualStyleBackColor = True
        '
        'chkColumnHeaders
        '
        Me.chkColumnHeaders.AutoSize = True
        Me.chkColumnHeaders.Checked = True
        Me.chkColumnHeaders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkColumnHeaders.Location = New System.Drawing.Point(12, 68)
        Me.chkColumnHeaders.Name = "chkColumnHeaders"
        Me.chkColumnHeaders.Size = New System.Drawing.Size(102, 17)
        Me.chkColumnHeaders.TabIndex = 2
        Me.chkColumnHeaders.Text = "Column headers"
        Me.chkColumnHeaders.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(168, 148)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(249, 148)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmExport
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(336, 183)
        Me.Controls.Add(Me.grpDelimiter)
        Me.Controls.Add(Me.grpInclude)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export ASCII"
        Me.grpDelimiter.ResumeLayout(False)
        Me.grpDelimiter.PerformLayout()
        Me.grpInclude.ResumeLayout(False)
        Me.grpInclude.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDelimiter As System.Windows.Forms.GroupBox
    Friend WithEvents optDelTab As System.Windows.Forms.RadioButton
    Friend WithEvents optDelComma As System.Windows.Forms.RadioButton
    Friend WithEvents optDelSpace As System.Windows.Forms.RadioButton
    Friend WithEvents optDelOther As System.Windows.Forms.RadioButton
    Friend WithEvents txtDelOther As System.Windows.Forms.TextBox
    Friend WithEvents grpInclude As System.Windows.Forms.GroupBox
    Friend WithEvents chkHeader As System.Windows.Forms.CheckBox
    Friend WithEvents chkRunInfo As System.Windows.Forms.CheckBox
    Friend WithEvents chkColumnHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
