Partial Class frmPLOTSY
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents optUpDown As System.Windows.Forms.RadioButton
    Friend WithEvents chkGraphOnly As System.Windows.Forms.CheckBox
    Friend WithEvents optOverlay As System.Windows.Forms.RadioButton
    Friend WithEvents optFour As System.Windows.Forms.RadioButton
    Friend WithEvents cmbLayout As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optVert As System.Windows.Forms.RadioButton
    Friend WithEvents optHorz As System.Windows.Forms.RadioButton
    Friend WithEvents optSingle As System.Windows.Forms.RadioButton
    Friend WithEvents lstDataSource As System.Windows.Forms.ListBox
    Friend WithEvents picGraph As System.Windows.Forms.PictureBox
    Friend WithEvents diaPrintPreview As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents docPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents watchTemp As System.IO.FileSystemWatcher
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents mnuToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNewGraphType As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOpenGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrintPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbViewDataSource As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mntFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmOpenGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsFile1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmSaveGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmExportGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsFile2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmPrintGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsFile3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmRecentFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsFile4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mntEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mntHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmHelpIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmHelpSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsHelp1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents diaPrint As System.Windows.Forms.PrintDialog
    Friend WithEvents chkScale As System.Windows.Forms.CheckBox
    Friend WithEvents diaPageSetup As System.Windows.Forms.PageSetupDialog
    Friend WithEvents tsmPageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpScreenLayout As System.Windows.Forms.GroupBox
    Friend WithEvents mntView As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
