Partial Class frmEditTemplate
    Inherits System.Windows.Forms.Form

    Friend WithEvents tbsEditGraph As System.Windows.Forms.TabControl
    Friend WithEvents tabGraph As System.Windows.Forms.TabPage
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblSavedOn As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblGraphAppType As System.Windows.Forms.Label
    Friend WithEvents lblGraphApp As System.Windows.Forms.Label
    Friend WithEvents grpTitle As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTitle4 As System.Windows.Forms.Label
    Friend WithEvents lblTitle3 As System.Windows.Forms.Label
    WithEvents numTitleHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTitle2 As System.Windows.Forms.Label
    WithEvents cmbFontTitle As System.Windows.Forms.ComboBox
    WithEvents cmbColorTitle As System.Windows.Forms.ComboBox
    WithEvents txtGraphTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle1 As System.Windows.Forms.Label
    Friend WithEvents tabAxes As System.Windows.Forms.TabPage
    Friend WithEvents lblAxes As System.Windows.Forms.Label
    Friend WithEvents grpAxisSize As System.Windows.Forms.GroupBox
    WithEvents numAxisSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAxisSize As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents grpAxislabels As System.Windows.Forms.GroupBox
    Friend WithEvents lblScaleAuto As System.Windows.Forms.Label
    WithEvents cmbColorAS As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    WithEvents cmbFontAS As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents numScaleStep As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpAxisGrid As System.Windows.Forms.GroupBox
    WithEvents cmbMinor As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkGridOn As System.Windows.Forms.CheckBox
    Friend WithEvents lblInches As System.Windows.Forms.Label
    WithEvents cmbLineStyleAG As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    WithEvents cmbColorAG As System.Windows.Forms.ComboBox
    WithEvents numTickSizeLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents grpAxisScale As System.Windows.Forms.GroupBox
    Friend WithEvents chkLockScaleX As System.Windows.Forms.CheckBox
    Friend WithEvents lblScaleMin As System.Windows.Forms.Label
    Friend WithEvents chkMinMax As System.Windows.Forms.CheckBox
    Friend WithEvents numScaleMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents numScaleMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblScaleMax As System.Windows.Forms.Label
    Friend WithEvents grpAxisTitle As System.Windows.Forms.GroupBox
    WithEvents cmbColorAT As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    WithEvents txtAxisTitle As System.Windows.Forms.TextBox

End Class
