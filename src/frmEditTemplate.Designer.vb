Partial Class frmEditTemplate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbsEditGraph = New System.Windows.Forms.TabControl()
        Me.tabGraph = New System.Windows.Forms.TabPage()
        Me.grpInfo = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtGraphName = New System.Windows.Forms.TextBox()
        Me.lblGraphApp = New System.Windows.Forms.Label()
        Me.lblGraphAppType = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblSavedOn = New System.Windows.Forms.Label()
        Me.lblFileNameCap = New System.Windows.Forms.Label()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.lblFileNamePath = New System.Windows.Forms.Label()
        Me.lblpath = New System.Windows.Forms.Label()
        Me.grpTitle = New System.Windows.Forms.GroupBox()
        Me.lblTitle1 = New System.Windows.Forms.Label()
        Me.txtGraphTitle = New System.Windows.Forms.TextBox()
        Me.lblTitle2 = New System.Windows.Forms.Label()
        Me.cmbColorTitle = New System.Windows.Forms.ComboBox()
        Me.lblTitle3 = New System.Windows.Forms.Label()
        Me.cmbFontTitle = New System.Windows.Forms.ComboBox()
        Me.lblTitle4 = New System.Windows.Forms.Label()
        Me.numTitleHeight = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabAxes = New System.Windows.Forms.TabPage()
        Me.lblAxes = New System.Windows.Forms.Label()
        Me.cmbAxes = New System.Windows.Forms.ComboBox()
        Me.lbUnits = New System.Windows.Forms.Label()
        Me.lblAxesUnits = New System.Windows.Forms.Label()
        Me.grpYAxis = New System.Windows.Forms.GroupBox()
        Me.butAddYAxis = New System.Windows.Forms.Button()
        Me.butPromote1 = New System.Windows.Forms.Button()
        Me.butPromote2 = New System.Windows.Forms.Button()
        Me.grpAxisTitle = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtAxisTitle = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbColorAT = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbFontAT = New System.Windows.Forms.ComboBox()
        Me.grpAxisSize = New System.Windows.Forms.GroupBox()
        Me.lblAxisSize = New System.Windows.Forms.Label()
        Me.numAxisSize = New System.Windows.Forms.NumericUpDown()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.grpAxisScale = New System.Windows.Forms.GroupBox()
        Me.chkMinMax = New System.Windows.Forms.CheckBox()
        Me.lblScaleMin = New System.Windows.Forms.Label()
        Me.numScaleMin = New System.Windows.Forms.NumericUpDown()
        Me.lblScaleMax = New System.Windows.Forms.Label()
        Me.numScaleMax = New System.Windows.Forms.NumericUpDown()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.numScaleStep = New System.Windows.Forms.NumericUpDown()
        Me.lblScaleAuto = New System.Windows.Forms.Label()
        Me.chkLockScaleX = New System.Windows.Forms.CheckBox()
        Me.grpAxislabels = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmbColorAS = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmbFontAS = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmbFormat = New System.Windows.Forms.ComboBox()
        Me.lblDivisor = New System.Windows.Forms.Label()
        Me.cmbDivisor = New System.Windows.Forms.ComboBox()
        Me.grpAxisGrid = New System.Windows.Forms.GroupBox()
        Me.chkGridOn = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmbColorAG = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmbLineStyleAG = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbMinor = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.numTickSizeLeft = New System.Windows.Forms.NumericUpDown()
        Me.numTickSizeRight = New System.Windows.Forms.NumericUpDown()
        Me.lblInches = New System.Windows.Forms.Label()
        Me.tabSeries = New System.Windows.Forms.TabPage()
        Me.grpGraph = New System.Windows.Forms.GroupBox()
        Me.lblGraphType = New System.Windows.Forms.Label()
        Me.lstGraphTemplateType = New System.Windows.Forms.ComboBox()
        Me.lblxpos = New System.Windows.Forms.Label()
        Me.cmbXPos = New System.Windows.Forms.ComboBox()
        Me.lstSeries = New System.Windows.Forms.ListBox()
        Me.cmdSelectColumns = New System.Windows.Forms.Button()
        Me.cmdThemeSelect = New System.Windows.Forms.Button()
        Me.cmdThemeAdd = New System.Windows.Forms.Button()
        Me.grpSeriesTheme = New System.Windows.Forms.GroupBox()
        Me.lblLabel = New System.Windows.Forms.Label()
        Me.txtSeriesname = New System.Windows.Forms.TextBox()
        Me.lblYColID = New System.Windows.Forms.Label()
        Me.cmbYPos = New System.Windows.Forms.ComboBox()
        Me.lblYAxis = New System.Windows.Forms.Label()
        Me.cmbYAxis = New System.Windows.Forms.ComboBox()
        Me.lbltheme = New System.Windows.Forms.Label()
        Me.cmbTheme = New System.Windows.Forms.ComboBox()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.txtThemeStr = New System.Windows.Forms.TextBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.cmbSeriesType = New System.Windows.Forms.ComboBox()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.cmbSeriesColor = New System.Windows.Forms.ComboBox()
        Me.lblLineStyle = New System.Windows.Forms.Label()
        Me.cmbSeriesLineStyle = New System.Windows.Forms.ComboBox()
        Me.lblSymbol = New System.Windows.Forms.Label()
        Me.cmbSymbol = New System.Windows.Forms.ComboBox()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.numSymbolSize = New System.Windows.Forms.NumericUpDown()
        Me.cmdDeleteTheme = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.hlp = New System.Windows.Forms.HelpProvider()
        Me.tbsEditGraph.SuspendLayout()
        Me.tabGraph.SuspendLayout()
        Me.grpInfo.SuspendLayout()
        Me.grpTitle.SuspendLayout()
        CType(Me.numTitleHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAxes.SuspendLayout()
        Me.grpYAxis.SuspendLayout()
        Me.grpAxisTitle.SuspendLayout()
        Me.grpAxisSize.SuspendLayout()
        CType(Me.numAxisSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAxisScale.SuspendLayout()
        CType(Me.numScaleMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numScaleMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numScaleStep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAxislabels.SuspendLayout()
        Me.grpAxisGrid.SuspendLayout()
        CType(Me.numTickSizeLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTickSizeRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSeries.SuspendLayout()
        Me.grpGraph.SuspendLayout()
        Me.grpSeriesTheme.SuspendLayout()
        CType(Me.numSymbolSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbsEditGraph
        '
        Me.tbsEditGraph.Controls.Add(Me.tabGraph)
        Me.tbsEditGraph.Controls.Add(Me.tabAxes)
        Me.tbsEditGraph.Controls.Add(Me.tabSeries)
        Me.tbsEditGraph.Location = New System.Drawing.Point(8, 8)
        Me.tbsEditGraph.Name = "tbsEditGraph"
        Me.tbsEditGraph.SelectedIndex = 0
        Me.tbsEditGraph.Size = New System.Drawing.Size(544, 468)
        Me.tbsEditGraph.TabIndex = 0
        '
        'tabGraph
        '
        Me.tabGraph.Controls.Add(Me.grpTitle)
        Me.tabGraph.Controls.Add(Me.grpInfo)
        Me.tabGraph.Location = New System.Drawing.Point(4, 22)
        Me.tabGraph.Name = "tabGraph"
        Me.tabGraph.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGraph.Size = New System.Drawing.Size(536, 442)
        Me.tabGraph.TabIndex = 0
        Me.tabGraph.Text = "Graph"
        Me.tabGraph.UseVisualStyleBackColor = True
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.lblpath)
        Me.grpInfo.Controls.Add(Me.lblFileNamePath)
        Me.grpInfo.Controls.Add(Me.lblFilename)
        Me.grpInfo.Controls.Add(Me.lblFileNameCap)
        Me.grpInfo.Controls.Add(Me.lblSavedOn)
        Me.grpInfo.Controls.Add(Me.Label5)
        Me.grpInfo.Controls.Add(Me.lblGraphAppType)
        Me.grpInfo.Controls.Add(Me.lblGraphApp)
        Me.grpInfo.Controls.Add(Me.txtGraphName)
        Me.grpInfo.Controls.Add(Me.Label3)
        Me.grpInfo.Location = New System.Drawing.Point(6, 6)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(524, 152)
        Me.grpInfo.TabIndex = 0
        Me.grpInfo.TabStop = False
        Me.grpInfo.Text = "Template"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Name:"
        '
        'txtGraphName
        '
        Me.txtGraphName.Location = New System.Drawing.Point(100, 22)
        Me.txtGraphName.Name = "txtGraphName"
        Me.txtGraphName.Size = New System.Drawing.Size(414, 20)
        Me.txtGraphName.TabIndex = 1
        '
        'lblGraphApp
        '
        Me.lblGraphApp.AutoSize = True
        Me.lblGraphApp.Location = New System.Drawing.Point(10, 52)
        Me.lblGraphApp.Name = "lblGraphApp"
        Me.lblGraphApp.Size = New System.Drawing.Size(73, 13)
        Me.lblGraphApp.TabIndex = 2
        Me.lblGraphApp.Text = "Application:"
        '
        'lblGraphAppType
        '
        Me.lblGraphAppType.AutoSize = True
        Me.lblGraphAppType.Location = New System.Drawing.Point(100, 52)
        Me.lblGraphAppType.Name = "lblGraphAppType"
        Me.lblGraphAppType.Size = New System.Drawing.Size(0, 13)
        Me.lblGraphAppType.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Saved on:"
        '
        'lblSavedOn
        '
        Me.lblSavedOn.AutoSize = True
        Me.lblSavedOn.Location = New System.Drawing.Point(100, 74)
        Me.lblSavedOn.Name = "lblSavedOn"
        Me.lblSavedOn.Size = New System.Drawing.Size(0, 13)
        Me.lblSavedOn.TabIndex = 5
        '
        'lblFileNameCap
        '
        Me.lblFileNameCap.AutoSize = True
        Me.lblFileNameCap.Location = New System.Drawing.Point(10, 96)
        Me.lblFileNameCap.Name = "lblFileNameCap"
        Me.lblFileNameCap.Size = New System.Drawing.Size(61, 13)
        Me.lblFileNameCap.TabIndex = 6
        Me.lblFileNameCap.Text = "File name:"
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(100, 96)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(0, 13)
        Me.lblFilename.TabIndex = 7
        '
        'lblFileNamePath
        '
        Me.lblFileNamePath.AutoSize = True
        Me.lblFileNamePath.Location = New System.Drawing.Point(10, 118)
        Me.lblFileNamePath.Name = "lblFileNamePath"
        Me.lblFileNamePath.Size = New System.Drawing.Size(43, 13)
        Me.lblFileNamePath.TabIndex = 8
        Me.lblFileNamePath.Text = "Folder:"
        '
        'lblpath
        '
        Me.lblpath.AutoEllipsis = True
        Me.lblpath.Location = New System.Drawing.Point(100, 118)
        Me.lblpath.Name = "lblpath"
        Me.lblpath.Size = New System.Drawing.Size(414, 26)
        Me.lblpath.TabIndex = 9
        '
        'grpTitle
        '
        Me.grpTitle.Controls.Add(Me.Label1)
        Me.grpTitle.Controls.Add(Me.numTitleHeight)
        Me.grpTitle.Controls.Add(Me.lblTitle4)
        Me.grpTitle.Controls.Add(Me.cmbFontTitle)
        Me.grpTitle.Controls.Add(Me.lblTitle3)
        Me.grpTitle.Controls.Add(Me.cmbColorTitle)
        Me.grpTitle.Controls.Add(Me.lblTitle2)
        Me.grpTitle.Controls.Add(Me.txtGraphTitle)
        Me.grpTitle.Controls.Add(Me.lblTitle1)
        Me.grpTitle.Location = New System.Drawing.Point(6, 164)
        Me.grpTitle.Name = "grpTitle"
        Me.grpTitle.Size = New System.Drawing.Size(524, 146)
        Me.grpTitle.TabIndex = 1
        Me.grpTitle.TabStop = False
        Me.grpTitle.Text = "Title"
        '
        'lblTitle1
        '
        Me.lblTitle1.AutoSize = True
        Me.lblTitle1.Location = New System.Drawing.Point(10, 25)
        Me.lblTitle1.Name = "lblTitle1"
        Me.lblTitle1.Size = New System.Drawing.Size(31, 13)
        Me.lblTitle1.TabIndex = 0
        Me.lblTitle1.Text = "Text:"
        '
        'txtGraphTitle
        '
        Me.txtGraphTitle.AcceptsReturn = True
        Me.txtGraphTitle.Location = New System.Drawing.Point(100, 22)
        Me.txtGraphTitle.Multiline = True
        Me.txtGraphTitle.Name = "txtGraphTitle"
        Me.txtGraphTitle.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtGraphTitle.Size = New System.Drawing.Size(414, 46)
        Me.txtGraphTitle.TabIndex = 1
        '
        'lblTitle2
        '
        Me.lblTitle2.AutoSize = True
        Me.lblTitle2.Location = New System.Drawing.Point(10, 81)
        Me.lblTitle2.Name = "lblTitle2"
        Me.lblTitle2.Size = New System.Drawing.Size(43, 13)
        Me.lblTitle2.TabIndex = 2
        Me.lblTitle2.Text = "Colour:"
        '
        'cmbColorTitle
        '
        Me.cmbColorTitle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbColorTitle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColorTitle.FormattingEnabled = True
        Me.cmbColorTitle.ItemHeight = 18
        Me.cmbColorTitle.Location = New System.Drawing.Point(100, 77)
        Me.cmbColorTitle.Name = "cmbColorTitle"
        Me.cmbColorTitle.Size = New System.Drawing.Size(200, 24)
        Me.cmbColorTitle.TabIndex = 3
        '
        'lblTitle3
        '
        Me.lblTitle3.AutoSize = True
        Me.lblTitle3.Location = New System.Drawing.Point(10, 113)
        Me.lblTitle3.Name = "lblTitle3"
        Me.lblTitle3.Size = New System.Drawing.Size(31, 13)
        Me.lblTitle3.TabIndex = 4
        Me.lblTitle3.Text = "Font:"
        '
        'cmbFontTitle
        '
        Me.cmbFontTitle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFontTitle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontTitle.FormattingEnabled = True
        Me.cmbFontTitle.ItemHeight = 24
        Me.cmbFontTitle.Location = New System.Drawing.Point(100, 107)
        Me.cmbFontTitle.Name = "cmbFontTitle"
        Me.cmbFontTitle.Size = New System.Drawing.Size(200, 30)
        Me.cmbFontTitle.TabIndex = 5
        '
        'lblTitle4
        '
        Me.lblTitle4.AutoSize = True
        Me.lblTitle4.Location = New System.Drawing.Point(320, 81)
        Me.lblTitle4.Name = "lblTitle4"
        Me.lblTitle4.Size = New System.Drawing.Size(43, 13)
        Me.lblTitle4.TabIndex = 6
        Me.lblTitle4.Text = "Height:"
        '
        'numTitleHeight
        '
        Me.numTitleHeight.DecimalPlaces = 2
        Me.numTitleHeight.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.numTitleHeight.Location = New System.Drawing.Point(370, 79)
        Me.numTitleHeight.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numTitleHeight.Name = "numTitleHeight"
        Me.numTitleHeight.Size = New System.Drawing.Size(60, 20)
        Me.numTitleHeight.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(436, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "inches"
        '
        'tabAxes
        '
        Me.tabAxes.Controls.Add(Me.grpAxisGrid)
        Me.tabAxes.Controls.Add(Me.grpAxislabels)
        Me.tabAxes.Controls.Add(Me.grpAxisScale)
        Me.tabAxes.Controls.Add(Me.grpAxisSize)
        Me.tabAxes.Controls.Add(Me.grpAxisTitle)
        Me.tabAxes.Controls.Add(Me.grpYAxis)
        Me.tabAxes.Controls.Add(Me.lblAxesUnits)
        Me.tabAxes.Controls.Add(Me.lbUnits)
        Me.tabAxes.Controls.Add(Me.cmbAxes)
        Me.tabAxes.Controls.Add(Me.lblAxes)
        Me.tabAxes.Location = New System.Drawing.Point(4, 22)
        Me.tabAxes.Name = "tabAxes"
        Me.tabAxes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAxes.Size = New System.Drawing.Size(536, 442)
        Me.tabAxes.TabIndex = 1
        Me.tabAxes.Text = "Axes"
        Me.tabAxes.UseVisualStyleBackColor = True
        '
        'lblAxes
        '
        Me.lblAxes.AutoSize = True
        Me.lblAxes.Location = New System.Drawing.Point(8, 13)
        Me.lblAxes.Name = "lblAxes"
        Me.lblAxes.Size = New System.Drawing.Size(31, 13)
        Me.lblAxes.TabIndex = 0
        Me.lblAxes.Text = "Axis:"
        '
        'cmbAxes
        '
        Me.cmbAxes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAxes.FormattingEnabled = True
        Me.cmbAxes.Location = New System.Drawing.Point(44, 10)
        Me.cmbAxes.Name = "cmbAxes"
        Me.cmbAxes.Size = New System.Drawing.Size(60, 21)
        Me.cmbAxes.TabIndex = 1
        '
        'lbUnits
        '
        Me.lbUnits.AutoSize = True
        Me.lbUnits.Location = New System.Drawing.Point(120, 13)
        Me.lbUnits.Name = "lbUnits"
        Me.lbUnits.Size = New System.Drawing.Size(37, 13)
        Me.lbUnits.TabIndex = 2
        Me.lbUnits.Text = "Units:"
        '
        'lblAxesUnits
        '
        Me.lblAxesUnits.AutoSize = True
        Me.lblAxesUnits.Location = New System.Drawing.Point(160, 13)
        Me.lblAxesUnits.Name = "lblAxesUnits"
        Me.lblAxesUnits.Size = New System.Drawing.Size(0, 13)
        Me.lblAxesUnits.TabIndex = 3
        '
        'grpYAxis
        '
        Me.grpYAxis.Controls.Add(Me.butPromote2)
        Me.grpYAxis.Controls.Add(Me.butPromote1)
        Me.grpYAxis.Controls.Add(Me.butAddYAxis)
        Me.grpYAxis.Location = New System.Drawing.Point(290, 2)
        Me.grpYAxis.Name = "grpYAxis"
        Me.grpYAxis.Size = New System.Drawing.Size(240, 44)
        Me.grpYAxis.TabIndex = 4
        Me.grpYAxis.TabStop = False
        Me.grpYAxis.Text = "Y Axes"
        '
        'butAddYAxis
        '
        Me.butAddYAxis.Location = New System.Drawing.Point(6, 14)
        Me.butAddYAxis.Name = "butAddYAxis"
        Me.butAddYAxis.Size = New System.Drawing.Size(76, 24)
        Me.butAddYAxis.TabIndex = 0
        Me.butAddYAxis.Text = "Add Y Axis"
        Me.butAddYAxis.UseVisualStyleBackColor = True
        '
        'butPromote1
        '
        Me.butPromote1.Location = New System.Drawing.Point(84, 14)
        Me.butPromote1.Name = "butPromote1"
        Me.butPromote1.Size = New System.Drawing.Size(74, 24)
        Me.butPromote1.TabIndex = 1
        Me.butPromote1.Tag = "1"
        Me.butPromote1.Text = "Make Y1"
        Me.butPromote1.UseVisualStyleBackColor = True
        '
        'butPromote2
        '
        Me.butPromote2.Location = New System.Drawing.Point(160, 14)
        Me.butPromote2.Name = "butPromote2"
        Me.butPromote2.Size = New System.Drawing.Size(74, 24)
        Me.butPromote2.TabIndex = 2
        Me.butPromote2.Tag = "2"
        Me.butPromote2.Text = "Make Y2"
        Me.butPromote2.UseVisualStyleBackColor = True
        '
        'grpAxisTitle
        '
        Me.grpAxisTitle.Controls.Add(Me.cmbFontAT)
        Me.grpAxisTitle.Controls.Add(Me.Label19)
        Me.grpAxisTitle.Controls.Add(Me.cmbColorAT)
        Me.grpAxisTitle.Controls.Add(Me.Label18)
        Me.grpAxisTitle.Controls.Add(Me.txtAxisTitle)
        Me.grpAxisTitle.Controls.Add(Me.Label20)
        Me.grpAxisTitle.Location = New System.Drawing.Point(6, 50)
        Me.grpAxisTitle.Name = "grpAxisTitle"
        Me.grpAxisTitle.Size = New System.Drawing.Size(380, 86)
        Me.grpAxisTitle.TabIndex = 5
        Me.grpAxisTitle.TabStop = False
        Me.grpAxisTitle.Text = "Title"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 23)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(31, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Text:"
        '
        'txtAxisTitle
        '
        Me.txtAxisTitle.Location = New System.Drawing.Point(60, 20)
        Me.txtAxisTitle.Name = "txtAxisTitle"
        Me.txtAxisTitle.Size = New System.Drawing.Size(310, 20)
        Me.txtAxisTitle.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 54)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(43, 13)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Colour:"
        '
        'cmbColorAT
        '
        Me.cmbColorAT.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbColorAT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColorAT.FormattingEnabled = True
        Me.cmbColorAT.ItemHeight = 18
        Me.cmbColorAT.Location = New System.Drawing.Point(60, 50)
        Me.cmbColorAT.Name = "cmbColorAT"
        Me.cmbColorAT.Size = New System.Drawing.Size(130, 24)
        Me.cmbColorAT.TabIndex = 3
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(198, 54)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(31, 13)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Font:"
        '
        'cmbFontAT
        '
        Me.cmbFontAT.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFontAT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontAT.FormattingEnabled = True
        Me.cmbFontAT.ItemHeight = 24
        Me.cmbFontAT.Location = New System.Drawing.Point(232, 47)
        Me.cmbFontAT.Name = "cmbFontAT"
        Me.cmbFontAT.Size = New System.Drawing.Size(138, 30)
        Me.cmbFontAT.TabIndex = 5
        '
        'grpAxisSize
        '
        Me.grpAxisSize.Controls.Add(Me.Label30)
        Me.grpAxisSize.Controls.Add(Me.numAxisSize)
        Me.grpAxisSize.Controls.Add(Me.lblAxisSize)
        Me.grpAxisSize.Location = New System.Drawing.Point(392, 50)
        Me.grpAxisSize.Name = "grpAxisSize"
        Me.grpAxisSize.Size = New System.Drawing.Size(138, 86)
        Me.grpAxisSize.TabIndex = 6
        Me.grpAxisSize.TabStop = False
        Me.grpAxisSize.Text = "Size"
        '
        'lblAxisSize
        '
        Me.lblAxisSize.AutoSize = True
        Me.lblAxisSize.Location = New System.Drawing.Point(8, 25)
        Me.lblAxisSize.Name = "lblAxisSize"
        Me.lblAxisSize.Size = New System.Drawing.Size(43, 13)
        Me.lblAxisSize.TabIndex = 0
        Me.lblAxisSize.Text = "Height:"
        '
        'numAxisSize
        '
        Me.numAxisSize.DecimalPlaces = 2
        Me.numAxisSize.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.numAxisSize.Location = New System.Drawing.Point(60, 23)
        Me.numAxisSize.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numAxisSize.Name = "numAxisSize"
        Me.numAxisSize.Size = New System.Drawing.Size(68, 20)
        Me.numAxisSize.TabIndex = 1
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(60, 50)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(37, 13)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "inches"
        '
        'grpAxisScale
        '
        Me.grpAxisScale.Controls.Add(Me.chkLockScaleX)
        Me.grpAxisScale.Controls.Add(Me.lblScaleAuto)
        Me.grpAxisScale.Controls.Add(Me.numScaleStep)
        Me.grpAxisScale.Controls.Add(Me.Label32)
        Me.grpAxisScale.Controls.Add(Me.numScaleMax)
        Me.grpAxisScale.Controls.Add(Me.lblScaleMax)
        Me.grpAxisScale.Controls.Add(Me.numScaleMin)
        Me.grpAxisScale.Controls.Add(Me.lblScaleMin)
        Me.grpAxisScale.Controls.Add(Me.chkMinMax)
        Me.grpAxisScale.Location = New System.Drawing.Point(6, 140)
        Me.grpAxisScale.Name = "grpAxisScale"
        Me.grpAxisScale.Size = New System.Drawing.Size(258, 160)
        Me.grpAxisScale.TabIndex = 7
        Me.grpAxisScale.TabStop = False
        Me.grpAxisScale.Text = "Scale"
        '
        'chkMinMax
        '
        Me.chkMinMax.AutoSize = True
        Me.chkMinMax.Location = New System.Drawing.Point(10, 19)
        Me.chkMinMax.Name = "chkMinMax"
        Me.chkMinMax.Size = New System.Drawing.Size(159, 17)
        Me.chkMinMax.TabIndex = 0
        Me.chkMinMax.Text = "Set minimum and maximum"
        Me.chkMinMax.UseVisualStyleBackColor = True
        '
        'lblScaleMin
        '
        Me.lblScaleMin.AutoSize = True
        Me.lblScaleMin.Enabled = False
        Me.lblScaleMin.Location = New System.Drawing.Point(26, 47)
        Me.lblScaleMin.Name = "lblScaleMin"
        Me.lblScaleMin.Size = New System.Drawing.Size(49, 13)
        Me.lblScaleMin.TabIndex = 1
        Me.lblScaleMin.Text = "Minimum:"
        '
        'numScaleMin
        '
        Me.numScaleMin.DecimalPlaces = 3
        Me.numScaleMin.Enabled = False
        Me.numScaleMin.Location = New System.Drawing.Point(100, 45)
        Me.numScaleMin.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.numScaleMin.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
        Me.numScaleMin.Name = "numScaleMin"
        Me.numScaleMin.Size = New System.Drawing.Size(148, 20)
        Me.numScaleMin.TabIndex = 2
        '
        'lblScaleMax
        '
        Me.lblScaleMax.AutoSize = True
        Me.lblScaleMax.Enabled = False
        Me.lblScaleMax.Location = New System.Drawing.Point(26, 73)
        Me.lblScaleMax.Name = "lblScaleMax"
        Me.lblScaleMax.Size = New System.Drawing.Size(49, 13)
        Me.lblScaleMax.TabIndex = 3
        Me.lblScaleMax.Text = "Maximum:"
        '
        'numScaleMax
        '
        Me.numScaleMax.DecimalPlaces = 3
        Me.numScaleMax.Enabled = False
        Me.numScaleMax.Location = New System.Drawing.Point(100, 71)
        Me.numScaleMax.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.numScaleMax.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
        Me.numScaleMax.Name = "numScaleMax"
        Me.numScaleMax.Size = New System.Drawing.Size(148, 20)
        Me.numScaleMax.TabIndex = 4
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(10, 99)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(31, 13)
        Me.Label32.TabIndex = 5
        Me.Label32.Text = "Step:"
        '
        'numScaleStep
        '
        Me.numScaleStep.DecimalPlaces = 3
        Me.numScaleStep.Location = New System.Drawing.Point(100, 97)
        Me.numScaleStep.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.numScaleStep.Name = "numScaleStep"
        Me.numScaleStep.Size = New System.Drawing.Size(148, 20)
        Me.numScaleStep.TabIndex = 6
        '
        'lblScaleAuto
        '
        Me.lblScaleAuto.AutoSize = True
        Me.lblScaleAuto.Location = New System.Drawing.Point(100, 118)
        Me.lblScaleAuto.Name = "lblScaleAuto"
        Me.lblScaleAuto.Size = New System.Drawing.Size(79, 13)
        Me.lblScaleAuto.TabIndex = 7
        Me.lblScaleAuto.Text = "0 = automatic"
        '
        'chkLockScaleX
        '
        Me.chkLockScaleX.AutoSize = True
        Me.chkLockScaleX.Location = New System.Drawing.Point(10, 136)
        Me.chkLockScaleX.Name = "chkLockScaleX"
        Me.chkLockScaleX.Size = New System.Drawing.Size(141, 17)
        Me.chkLockScaleX.TabIndex = 8
        Me.chkLockScaleX.Text = "Same scale as X axis"
        Me.chkLockScaleX.UseVisualStyleBackColor = True
        '
        'grpAxislabels
        '
        Me.grpAxislabels.Controls.Add(Me.cmbDivisor)
        Me.grpAxislabels.Controls.Add(Me.lblDivisor)
        Me.grpAxislabels.Controls.Add(Me.cmbFormat)
        Me.grpAxislabels.Controls.Add(Me.Label33)
        Me.grpAxislabels.Controls.Add(Me.cmbFontAS)
        Me.grpAxislabels.Controls.Add(Me.Label23)
        Me.grpAxislabels.Controls.Add(Me.cmbColorAS)
        Me.grpAxislabels.Controls.Add(Me.Label31)
        Me.grpAxislabels.Location = New System.Drawing.Point(270, 140)
        Me.grpAxislabels.Name = "grpAxislabels"
        Me.grpAxislabels.Size = New System.Drawing.Size(260, 160)
        Me.grpAxislabels.TabIndex = 8
        Me.grpAxislabels.TabStop = False
        Me.grpAxislabels.Text = "Labels"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(10, 24)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(43, 13)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Colour:"
        '
        'cmbColorAS
        '
        Me.cmbColorAS.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbColorAS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColorAS.FormattingEnabled = True
        Me.cmbColorAS.ItemHeight = 18
        Me.cmbColorAS.Location = New System.Drawing.Point(70, 20)
        Me.cmbColorAS.Name = "cmbColorAS"
        Me.cmbColorAS.Size = New System.Drawing.Size(180, 24)
        Me.cmbColorAS.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(10, 56)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(31, 13)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Font:"
        '
        'cmbFontAS
        '
        Me.cmbFontAS.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFontAS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontAS.FormattingEnabled = True
        Me.cmbFontAS.ItemHeight = 24
        Me.cmbFontAS.Location = New System.Drawing.Point(70, 50)
        Me.cmbFontAS.Name = "cmbFontAS"
        Me.cmbFontAS.Size = New System.Drawing.Size(180, 30)
        Me.cmbFontAS.TabIndex = 3
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(10, 92)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(43, 13)
        Me.Label33.TabIndex = 4
        Me.Label33.Text = "Format:"
        '
        'cmbFormat
        '
        Me.cmbFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFormat.FormattingEnabled = True
        Me.cmbFormat.Items.AddRange(New Object() {"Automatic", "0", "#,0", "0.0", "0.00", "0.000"})
        Me.cmbFormat.Location = New System.Drawing.Point(70, 89)
        Me.cmbFormat.Name = "cmbFormat"
        Me.cmbFormat.Size = New System.Drawing.Size(180, 21)
        Me.cmbFormat.TabIndex = 5
        '
        'lblDivisor
        '
        Me.lblDivisor.AutoSize = True
        Me.lblDivisor.Location = New System.Drawing.Point(10, 122)
        Me.lblDivisor.Name = "lblDivisor"
        Me.lblDivisor.Size = New System.Drawing.Size(49, 13)
        Me.lblDivisor.TabIndex = 6
        Me.lblDivisor.Text = "Divisor:"
        '
        'cmbDivisor
        '
        Me.cmbDivisor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDivisor.FormattingEnabled = True
        Me.cmbDivisor.Items.AddRange(New Object() {"Automatic", "1", "10", "100", "1000", "10000", "100000", "1000000"})
        Me.cmbDivisor.Location = New System.Drawing.Point(70, 119)
        Me.cmbDivisor.Name = "cmbDivisor"
        Me.cmbDivisor.Size = New System.Drawing.Size(180, 21)
        Me.cmbDivisor.TabIndex = 7
        '
        'grpAxisGrid
        '
        Me.grpAxisGrid.Controls.Add(Me.lblInches)
        Me.grpAxisGrid.Controls.Add(Me.numTickSizeRight)
        Me.grpAxisGrid.Controls.Add(Me.numTickSizeLeft)
        Me.grpAxisGrid.Controls.Add(Me.Label28)
        Me.grpAxisGrid.Controls.Add(Me.cmbMinor)
        Me.grpAxisGrid.Controls.Add(Me.Label8)
        Me.grpAxisGrid.Controls.Add(Me.cmbLineStyleAG)
        Me.grpAxisGrid.Controls.Add(Me.Label27)
        Me.grpAxisGrid.Controls.Add(Me.cmbColorAG)
        Me.grpAxisGrid.Controls.Add(Me.Label25)
        Me.grpAxisGrid.Controls.Add(Me.chkGridOn)
        Me.grpAxisGrid.Location = New System.Drawing.Point(6, 306)
        Me.grpAxisGrid.Name = "grpAxisGrid"
        Me.grpAxisGrid.Size = New System.Drawing.Size(524, 126)
        Me.grpAxisGrid.TabIndex = 9
        Me.grpAxisGrid.TabStop = False
        Me.grpAxisGrid.Text = "Grid and Ticks"
        '
        'chkGridOn
        '
        Me.chkGridOn.AutoSize = True
        Me.chkGridOn.Location = New System.Drawing.Point(10, 20)
        Me.chkGridOn.Name = "chkGridOn"
        Me.chkGridOn.Size = New System.Drawing.Size(111, 17)
        Me.chkGridOn.TabIndex = 0
        Me.chkGridOn.Text = "Show grid lines"
        Me.chkGridOn.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(10, 50)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(43, 13)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Colour:"
        '
        'cmbColorAG
        '
        Me.cmbColorAG.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbColorAG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColorAG.FormattingEnabled = True
        Me.cmbColorAG.ItemHeight = 18
        Me.cmbColorAG.Location = New System.Drawing.Point(70, 46)
        Me.cmbColorAG.Name = "cmbColorAG"
        Me.cmbColorAG.Size = New System.Drawing.Size(170, 24)
        Me.cmbColorAG.TabIndex = 2
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(10, 82)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(31, 13)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "Line:"
        '
        'cmbLineStyleAG
        '
        Me.cmbLineStyleAG.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLineStyleAG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineStyleAG.FormattingEnabled = True
        Me.cmbLineStyleAG.ItemHeight = 18
        Me.cmbLineStyleAG.Location = New System.Drawing.Point(70, 78)
        Me.cmbLineStyleAG.Name = "cmbLineStyleAG"
        Me.cmbLineStyleAG.Size = New System.Drawing.Size(170, 24)
        Me.cmbLineStyleAG.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(260, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Minor ticks:"
        '
        'cmbMinor
        '
        Me.cmbMinor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMinor.FormattingEnabled = True
        Me.cmbMinor.Items.AddRange(New Object() {"None", "2", "5", "10"})
        Me.cmbMinor.Location = New System.Drawing.Point(360, 21)
        Me.cmbMinor.Name = "cmbMinor"
        Me.cmbMinor.Size = New System.Drawing.Size(70, 21)
        Me.cmbMinor.TabIndex = 6
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(260, 52)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(109, 13)
        Me.Label28.TabIndex = 7
        Me.Label28.Text = "Ticks left, right:"
        '
        'numTickSizeLeft
        '
        Me.numTickSizeLeft.DecimalPlaces = 3
        Me.numTickSizeLeft.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.numTickSizeLeft.Location = New System.Drawing.Point(360, 50)
        Me.numTickSizeLeft.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numTickSizeLeft.Name = "numTickSizeLeft"
        Me.numTickSizeLeft.Size = New System.Drawing.Size(54, 20)
        Me.numTickSizeLeft.TabIndex = 8
        '
        'numTickSizeRight
        '
        Me.numTickSizeRight.DecimalPlaces = 3
        Me.numTickSizeRight.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.numTickSizeRight.Location = New System.Drawing.Point(418, 50)
        Me.numTickSizeRight.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numTickSizeRight.Name = "numTickSizeRight"
        Me.numTickSizeRight.Size = New System.Drawing.Size(54, 20)
        Me.numTickSizeRight.TabIndex = 9
        '
        'lblInches
        '
        Me.lblInches.AutoSize = True
        Me.lblInches.Location = New System.Drawing.Point(476, 52)
        Me.lblInches.Name = "lblInches"
        Me.lblInches.Size = New System.Drawing.Size(37, 13)
        Me.lblInches.TabIndex = 10
        Me.lblInches.Text = "inches"
        '
        'tabSeries
        '
        Me.tabSeries.Controls.Add(Me.grpSeriesTheme)
        Me.tabSeries.Controls.Add(Me.cmdThemeAdd)
        Me.tabSeries.Controls.Add(Me.cmdThemeSelect)
        Me.tabSeries.Controls.Add(Me.cmdSelectColumns)
        Me.tabSeries.Controls.Add(Me.lstSeries)
        Me.tabSeries.Controls.Add(Me.grpGraph)
        Me.tabSeries.Location = New System.Drawing.Point(4, 22)
        Me.tabSeries.Name = "tabSeries"
        Me.tabSeries.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSeries.Size = New System.Drawing.Size(536, 442)
        Me.tabSeries.TabIndex = 2
        Me.tabSeries.Text = "Series"
        Me.tabSeries.UseVisualStyleBackColor = True
        '
        'grpGraph
        '
        Me.grpGraph.Controls.Add(Me.cmbXPos)
        Me.grpGraph.Controls.Add(Me.lblxpos)
        Me.grpGraph.Controls.Add(Me.lstGraphTemplateType)
        Me.grpGraph.Controls.Add(Me.lblGraphType)
        Me.grpGraph.Location = New System.Drawing.Point(6, 6)
        Me.grpGraph.Name = "grpGraph"
        Me.grpGraph.Size = New System.Drawing.Size(524, 50)
        Me.grpGraph.TabIndex = 0
        Me.grpGraph.TabStop = False
        Me.grpGraph.Text = "Graph"
        '
        'lblGraphType
        '
        Me.lblGraphType.AutoSize = True
        Me.lblGraphType.Location = New System.Drawing.Point(10, 22)
        Me.lblGraphType.Name = "lblGraphType"
        Me.lblGraphType.Size = New System.Drawing.Size(31, 13)
        Me.lblGraphType.TabIndex = 0
        Me.lblGraphType.Text = "Type:"
        '
        'lstGraphTemplateType
        '
        Me.lstGraphTemplateType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstGraphTemplateType.FormattingEnabled = True
        Me.lstGraphTemplateType.Location = New System.Drawing.Point(60, 19)
        Me.lstGraphTemplateType.Name = "lstGraphTemplateType"
        Me.lstGraphTemplateType.Size = New System.Drawing.Size(150, 21)
        Me.lstGraphTemplateType.TabIndex = 1
        '
        'lblxpos
        '
        Me.lblxpos.AutoSize = True
        Me.lblxpos.Location = New System.Drawing.Point(250, 22)
        Me.lblxpos.Name = "lblxpos"
        Me.lblxpos.Size = New System.Drawing.Size(43, 13)
        Me.lblxpos.TabIndex = 2
        Me.lblxpos.Text = "X Axis:"
        '
        'cmbXPos
        '
        Me.cmbXPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbXPos.FormattingEnabled = True
        Me.cmbXPos.Location = New System.Drawing.Point(320, 19)
        Me.cmbXPos.Name = "cmbXPos"
        Me.cmbXPos.Size = New System.Drawing.Size(194, 21)
        Me.cmbXPos.TabIndex = 3
        '
        'lstSeries
        '
        Me.lstSeries.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstSeries.FormattingEnabled = True
        Me.lstSeries.IntegralHeight = False
        Me.lstSeries.ItemHeight = 20
        Me.lstSeries.Location = New System.Drawing.Point(6, 62)
        Me.lstSeries.Name = "lstSeries"
        Me.lstSeries.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSeries.Size = New System.Drawing.Size(400, 124)
        Me.lstSeries.TabIndex = 1
        '
        'cmdSelectColumns
        '
        Me.cmdSelectColumns.Location = New System.Drawing.Point(414, 62)
        Me.cmdSelectColumns.Name = "cmdSelectColumns"
        Me.cmdSelectColumns.Size = New System.Drawing.Size(116, 26)
        Me.cmdSelectColumns.TabIndex = 2
        Me.cmdSelectColumns.Text = "Select Series..."
        Me.cmdSelectColumns.UseVisualStyleBackColor = True
        '
        'cmdThemeSelect
        '
        Me.cmdThemeSelect.Location = New System.Drawing.Point(414, 94)
        Me.cmdThemeSelect.Name = "cmdThemeSelect"
        Me.cmdThemeSelect.Size = New System.Drawing.Size(116, 26)
        Me.cmdThemeSelect.TabIndex = 3
        Me.cmdThemeSelect.Text = "Select Themes..."
        Me.cmdThemeSelect.UseVisualStyleBackColor = True
        '
        'cmdThemeAdd
        '
        Me.cmdThemeAdd.Location = New System.Drawing.Point(414, 126)
        Me.cmdThemeAdd.Name = "cmdThemeAdd"
        Me.cmdThemeAdd.Size = New System.Drawing.Size(116, 26)
        Me.cmdThemeAdd.TabIndex = 4
        Me.cmdThemeAdd.Text = "Add Theme"
        Me.cmdThemeAdd.UseVisualStyleBackColor = True
        '
        'grpSeriesTheme
        '
        Me.grpSeriesTheme.Controls.Add(Me.cmdDeleteTheme)
        Me.grpSeriesTheme.Controls.Add(Me.numSymbolSize)
        Me.grpSeriesTheme.Controls.Add(Me.lblSize)
        Me.grpSeriesTheme.Controls.Add(Me.cmbSymbol)
        Me.grpSeriesTheme.Controls.Add(Me.lblSymbol)
        Me.grpSeriesTheme.Controls.Add(Me.cmbSeriesLineStyle)
        Me.grpSeriesTheme.Controls.Add(Me.lblLineStyle)
        Me.grpSeriesTheme.Controls.Add(Me.cmbSeriesColor)
        Me.grpSeriesTheme.Controls.Add(Me.lblColor)
        Me.grpSeriesTheme.Controls.Add(Me.cmbSeriesType)
        Me.grpSeriesTheme.Controls.Add(Me.lblType)
        Me.grpSeriesTheme.Controls.Add(Me.txtThemeStr)
        Me.grpSeriesTheme.Controls.Add(Me.lblFilter)
        Me.grpSeriesTheme.Controls.Add(Me.cmbTheme)
        Me.grpSeriesTheme.Controls.Add(Me.lbltheme)
        Me.grpSeriesTheme.Controls.Add(Me.cmbYAxis)
        Me.grpSeriesTheme.Controls.Add(Me.lblYAxis)
        Me.grpSeriesTheme.Controls.Add(Me.cmbYPos)
        Me.grpSeriesTheme.Controls.Add(Me.lblYColID)
        Me.grpSeriesTheme.Controls.Add(Me.txtSeriesname)
        Me.grpSeriesTheme.Controls.Add(Me.lblLabel)
        Me.grpSeriesTheme.Location = New System.Drawing.Point(6, 192)
        Me.grpSeriesTheme.Name = "grpSeriesTheme"
        Me.grpSeriesTheme.Size = New System.Drawing.Size(524, 222)
        Me.grpSeriesTheme.TabIndex = 5
        Me.grpSeriesTheme.TabStop = False
        Me.grpSeriesTheme.Text = "Selected Series"
        '
        'lblLabel
        '
        Me.lblLabel.AutoSize = True
        Me.lblLabel.Location = New System.Drawing.Point(10, 25)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(37, 13)
        Me.lblLabel.TabIndex = 0
        Me.lblLabel.Text = "Label:"
        '
        'txtSeriesname
        '
        Me.txtSeriesname.Location = New System.Drawing.Point(90, 22)
        Me.txtSeriesname.Name = "txtSeriesname"
        Me.txtSeriesname.Size = New System.Drawing.Size(424, 20)
        Me.txtSeriesname.TabIndex = 1
        '
        'lblYColID
        '
        Me.lblYColID.AutoSize = True
        Me.lblYColID.Location = New System.Drawing.Point(10, 53)
        Me.lblYColID.Name = "lblYColID"
        Me.lblYColID.Size = New System.Drawing.Size(55, 13)
        Me.lblYColID.TabIndex = 2
        Me.lblYColID.Text = "Y Column:"
        '
        'cmbYPos
        '
        Me.cmbYPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYPos.FormattingEnabled = True
        Me.cmbYPos.Location = New System.Drawing.Point(90, 50)
        Me.cmbYPos.Name = "cmbYPos"
        Me.cmbYPos.Size = New System.Drawing.Size(160, 21)
        Me.cmbYPos.TabIndex = 3
        '
        'lblYAxis
        '
        Me.lblYAxis.AutoSize = True
        Me.lblYAxis.Location = New System.Drawing.Point(270, 53)
        Me.lblYAxis.Name = "lblYAxis"
        Me.lblYAxis.Size = New System.Drawing.Size(43, 13)
        Me.lblYAxis.TabIndex = 4
        Me.lblYAxis.Text = "Y Axis:"
        '
        'cmbYAxis
        '
        Me.cmbYAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYAxis.FormattingEnabled = True
        Me.cmbYAxis.Location = New System.Drawing.Point(354, 50)
        Me.cmbYAxis.Name = "cmbYAxis"
        Me.cmbYAxis.Size = New System.Drawing.Size(160, 21)
        Me.cmbYAxis.TabIndex = 5
        '
        'lbltheme
        '
        Me.lbltheme.AutoSize = True
        Me.lbltheme.Location = New System.Drawing.Point(10, 81)
        Me.lbltheme.Name = "lbltheme"
        Me.lbltheme.Size = New System.Drawing.Size(37, 13)
        Me.lbltheme.TabIndex = 6
        Me.lbltheme.Text = "Theme:"
        '
        'cmbTheme
        '
        Me.cmbTheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTheme.FormattingEnabled = True
        Me.cmbTheme.Location = New System.Drawing.Point(90, 78)
        Me.cmbTheme.Name = "cmbTheme"
        Me.cmbTheme.Size = New System.Drawing.Size(160, 21)
        Me.cmbTheme.TabIndex = 7
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(270, 81)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(73, 13)
        Me.lblFilter.TabIndex = 8
        Me.lblFilter.Text = "Theme value:"
        '
        'txtThemeStr
        '
        Me.txtThemeStr.Location = New System.Drawing.Point(354, 78)
        Me.txtThemeStr.Name = "txtThemeStr"
        Me.txtThemeStr.Size = New System.Drawing.Size(160, 20)
        Me.txtThemeStr.TabIndex = 9
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(10, 109)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(31, 13)
        Me.lblType.TabIndex = 10
        Me.lblType.Text = "Type:"
        '
        'cmbSeriesType
        '
        Me.cmbSeriesType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeriesType.FormattingEnabled = True
        Me.cmbSeriesType.Location = New System.Drawing.Point(90, 106)
        Me.cmbSeriesType.Name = "cmbSeriesType"
        Me.cmbSeriesType.Size = New System.Drawing.Size(160, 21)
        Me.cmbSeriesType.TabIndex = 11
        '
        'lblColor
        '
        Me.lblColor.AutoSize = True
        Me.lblColor.Location = New System.Drawing.Point(270, 110)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(43, 13)
        Me.lblColor.TabIndex = 12
        Me.lblColor.Text = "Colour:"
        '
        'cmbSeriesColor
        '
        Me.cmbSeriesColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSeriesColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeriesColor.FormattingEnabled = True
        Me.cmbSeriesColor.ItemHeight = 18
        Me.cmbSeriesColor.Location = New System.Drawing.Point(354, 106)
        Me.cmbSeriesColor.Name = "cmbSeriesColor"
        Me.cmbSeriesColor.Size = New System.Drawing.Size(160, 24)
        Me.cmbSeriesColor.TabIndex = 13
        '
        'lblLineStyle
        '
        Me.lblLineStyle.AutoSize = True
        Me.lblLineStyle.Location = New System.Drawing.Point(10, 142)
        Me.lblLineStyle.Name = "lblLineStyle"
        Me.lblLineStyle.Size = New System.Drawing.Size(31, 13)
        Me.lblLineStyle.TabIndex = 14
        Me.lblLineStyle.Text = "Line:"
        '
        'cmbSeriesLineStyle
        '
        Me.cmbSeriesLineStyle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSeriesLineStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeriesLineStyle.FormattingEnabled = True
        Me.cmbSeriesLineStyle.ItemHeight = 18
        Me.cmbSeriesLineStyle.Location = New System.Drawing.Point(90, 138)
        Me.cmbSeriesLineStyle.Name = "cmbSeriesLineStyle"
        Me.cmbSeriesLineStyle.Size = New System.Drawing.Size(160, 24)
        Me.cmbSeriesLineStyle.TabIndex = 15
        '
        'lblSymbol
        '
        Me.lblSymbol.AutoSize = True
        Me.lblSymbol.Location = New System.Drawing.Point(270, 143)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(43, 13)
        Me.lblSymbol.TabIndex = 16
        Me.lblSymbol.Text = "Symbol:"
        '
        'cmbSymbol
        '
        Me.cmbSymbol.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSymbol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSymbol.DropDownWidth = 220
        Me.cmbSymbol.FormattingEnabled = True
        Me.cmbSymbol.ItemHeight = 20
        Me.cmbSymbol.Location = New System.Drawing.Point(354, 138)
        Me.cmbSymbol.Name = "cmbSymbol"
        Me.cmbSymbol.Size = New System.Drawing.Size(160, 26)
        Me.cmbSymbol.TabIndex = 17
        '
        'lblSize
        '
        Me.lblSize.AutoSize = True
        Me.lblSize.Location = New System.Drawing.Point(10, 174)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(73, 13)
        Me.lblSize.TabIndex = 18
        Me.lblSize.Text = "Symbol size:"
        '
        'numSymbolSize
        '
        Me.numSymbolSize.Location = New System.Drawing.Point(90, 172)
        Me.numSymbolSize.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numSymbolSize.Name = "numSymbolSize"
        Me.numSymbolSize.Size = New System.Drawing.Size(60, 20)
        Me.numSymbolSize.TabIndex = 19
        Me.numSymbolSize.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'cmdDeleteTheme
        '
        Me.cmdDeleteTheme.Location = New System.Drawing.Point(394, 184)
        Me.cmdDeleteTheme.Name = "cmdDeleteTheme"
        Me.cmdDeleteTheme.Size = New System.Drawing.Size(120, 26)
        Me.cmdDeleteTheme.TabIndex = 20
        Me.cmdDeleteTheme.Text = "Delete Series"
        Me.cmdDeleteTheme.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(396, 484)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 26)
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(477, 484)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 26)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmEditTemplate
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(560, 518)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.tbsEditGraph)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditTemplate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Graph Template"
        Me.tbsEditGraph.ResumeLayout(False)
        Me.tabGraph.ResumeLayout(False)
        Me.grpInfo.ResumeLayout(False)
        Me.grpInfo.PerformLayout()
        Me.grpTitle.ResumeLayout(False)
        Me.grpTitle.PerformLayout()
        CType(Me.numTitleHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAxes.ResumeLayout(False)
        Me.tabAxes.PerformLayout()
        Me.grpYAxis.ResumeLayout(False)
        Me.grpAxisTitle.ResumeLayout(False)
        Me.grpAxisTitle.PerformLayout()
        Me.grpAxisSize.ResumeLayout(False)
        Me.grpAxisSize.PerformLayout()
        CType(Me.numAxisSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAxisScale.ResumeLayout(False)
        Me.grpAxisScale.PerformLayout()
        CType(Me.numScaleMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numScaleMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numScaleStep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAxislabels.ResumeLayout(False)
        Me.grpAxislabels.PerformLayout()
        Me.grpAxisGrid.ResumeLayout(False)
        Me.grpAxisGrid.PerformLayout()
        CType(Me.numTickSizeLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTickSizeRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSeries.ResumeLayout(False)
        Me.grpGraph.ResumeLayout(False)
        Me.grpGraph.PerformLayout()
        Me.grpSeriesTheme.ResumeLayout(False)
        Me.grpSeriesTheme.PerformLayout()
        CType(Me.numSymbolSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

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
