Partial Class analysisForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(analysisForm))
        Me.widthCombo = New System.Windows.Forms.ComboBox
        Me.cwLabel = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.delimiterCombo = New System.Windows.Forms.ComboBox
        Me.IdentifierLCombo = New System.Windows.Forms.ComboBox
        Me.inputTypeCombo = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.inFileNameText = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.discretePanel = New System.Windows.Forms.Panel
        Me.dwLabel = New System.Windows.Forms.Label
        Me.dwidthCombo = New System.Windows.Forms.ComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.numOptionsCombo = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.dataRepCombo = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.continuousPanel = New System.Windows.Forms.Panel
        Me.Label25 = New System.Windows.Forms.Label
        Me.decCombo = New System.Windows.Forms.ComboBox
        Me.outCombo = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.inputFormatText = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.outputPath = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label20 = New System.Windows.Forms.Label
        Me.OutfileName1 = New System.Windows.Forms.TextBox
        Me.OutFileName2 = New System.Windows.Forms.TextBox
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.Label24 = New System.Windows.Forms.Label
        Me.unequalLabel = New System.Windows.Forms.Label
        Me.IRTCheck = New System.Windows.Forms.CheckBox
        Me.graphList = New System.Windows.Forms.ListBox
        Me.plotbgColorCombo = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.difQuinCheck = New System.Windows.Forms.CheckBox
        Me.plot1SizeCombo = New System.Windows.Forms.ComboBox
        Me.CheckCriterion = New System.Windows.Forms.CheckBox
        Me.messageLabel = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.gotoButton = New System.Windows.Forms.Button
        Me.irtButton = New System.Windows.Forms.Button
        Me.changeRunButton = New System.Windows.Forms.Button
        Me.exitButton = New System.Windows.Forms.Button
        Me.changePathButton = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.readOut2Button = New System.Windows.Forms.Button
        Me.readOut1Button = New System.Windows.Forms.Button
        Me.specifyButton = New System.Windows.Forms.Button
        Me.runButton = New System.Windows.Forms.Button
        Me.changeSelectedButton = New System.Windows.Forms.Button
        Me.getInFormatButton = New System.Windows.Forms.Button
        Me.readInButton = New System.Windows.Forms.Button
        Me.browseButton = New System.Windows.Forms.Button
        Me.updateButton = New System.Windows.Forms.Button
        Me.discretePanel.SuspendLayout()
        Me.continuousPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'widthCombo
        '
        Me.widthCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.widthCombo.FormattingEnabled = True
        Me.widthCombo.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.widthCombo.Location = New System.Drawing.Point(160, 68)
        Me.widthCombo.Name = "widthCombo"
        Me.widthCombo.Size = New System.Drawing.Size(89, 23)
        Me.widthCombo.TabIndex = 73
        '
        'cwLabel
        '
        Me.cwLabel.AutoSize = True
        Me.cwLabel.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cwLabel.Location = New System.Drawing.Point(18, 68)
        Me.cwLabel.Name = "cwLabel"
        Me.cwLabel.Size = New System.Drawing.Size(109, 15)
        Me.cwLabel.TabIndex = 69
        Me.cwLabel.Text = "Each Score Width:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(360, 108)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 15)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Delimiter:"
        '
        'delimiterCombo
        '
        Me.delimiterCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.delimiterCombo.FormattingEnabled = True
        Me.delimiterCombo.Items.AddRange(New Object() {"None", ",", "|"})
        Me.delimiterCombo.Location = New System.Drawing.Point(427, 104)
        Me.delimiterCombo.Name = "delimiterCombo"
        Me.delimiterCombo.Size = New System.Drawing.Size(55, 23)
        Me.delimiterCombo.TabIndex = 9
        '
        'IdentifierLCombo
        '
        Me.IdentifierLCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IdentifierLCombo.FormattingEnabled = True
        Me.IdentifierLCombo.Location = New System.Drawing.Point(599, 105)
        Me.IdentifierLCombo.Name = "IdentifierLCombo"
        Me.IdentifierLCombo.Size = New System.Drawing.Size(55, 23)
        Me.IdentifierLCombo.TabIndex = 11
        '
        'inputTypeCombo
        '
        Me.inputTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.inputTypeCombo.FormattingEnabled = True
        Me.inputTypeCombo.Items.AddRange(New Object() {"--", "Discrete", "Continuous", "Mixed", "Scores only"})
        Me.inputTypeCombo.Location = New System.Drawing.Point(270, 104)
        Me.inputTypeCombo.Name = "inputTypeCombo"
        Me.inputTypeCombo.Size = New System.Drawing.Size(87, 23)
        Me.inputTypeCombo.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(201, 107)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 15)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Data Type:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(492, 109)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(104, 15)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Identifier Length:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(66, 107)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(99, 17)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Input Format:"
        '
        'inFileNameText
        '
        Me.inFileNameText.BackColor = System.Drawing.SystemColors.ControlLight
        Me.inFileNameText.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inFileNameText.Location = New System.Drawing.Point(203, 40)
        Me.inFileNameText.Multiline = True
        Me.inFileNameText.Name = "inFileNameText"
        Me.inFileNameText.ReadOnly = True
        Me.inFileNameText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.inFileNameText.Size = New System.Drawing.Size(453, 58)
        Me.inFileNameText.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label4.Location = New System.Drawing.Point(2, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 19)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Step 2:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(2, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Step 1:"
        '
        'discretePanel
        '
        Me.discretePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.discretePanel.Controls.Add(Me.dwLabel)
        Me.discretePanel.Controls.Add(Me.dwidthCombo)
        Me.discretePanel.Controls.Add(Me.Label26)
        Me.discretePanel.Controls.Add(Me.numOptionsCombo)
        Me.discretePanel.Controls.Add(Me.Label13)
        Me.discretePanel.Controls.Add(Me.dataRepCombo)
        Me.discretePanel.Controls.Add(Me.Label8)
        Me.discretePanel.Enabled = False
        Me.discretePanel.Location = New System.Drawing.Point(203, 133)
        Me.discretePanel.Name = "discretePanel"
        Me.discretePanel.Size = New System.Drawing.Size(304, 108)
        Me.discretePanel.TabIndex = 14
        '
        'dwLabel
        '
        Me.dwLabel.AutoSize = True
        Me.dwLabel.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dwLabel.Location = New System.Drawing.Point(12, 80)
        Me.dwLabel.Name = "dwLabel"
        Me.dwLabel.Size = New System.Drawing.Size(109, 15)
        Me.dwLabel.TabIndex = 74
        Me.dwLabel.Text = "Each Score Width:"
        '
        'dwidthCombo
        '
        Me.dwidthCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dwidthCombo.Enabled = False
        Me.dwidthCombo.FormattingEnabled = True
        Me.dwidthCombo.Items.AddRange(New Object() {"1", "2"})
        Me.dwidthCombo.Location = New System.Drawing.Point(151, 77)
        Me.dwidthCombo.Name = "dwidthCombo"
        Me.dwidthCombo.Size = New System.Drawing.Size(137, 23)
        Me.dwidthCombo.TabIndex = 75
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(12, 28)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(86, 15)
        Me.Label26.TabIndex = 33
        Me.Label26.Text = "Max # options:"
        '
        'numOptionsCombo
        '
        Me.numOptionsCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.numOptionsCombo.FormattingEnabled = True
        Me.numOptionsCombo.Location = New System.Drawing.Point(151, 20)
        Me.numOptionsCombo.Name = "numOptionsCombo"
        Me.numOptionsCombo.Size = New System.Drawing.Size(137, 23)
        Me.numOptionsCombo.TabIndex = 32
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 5)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(107, 15)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "For Discrete Data,"
        '
        'dataRepCombo
        '
        Me.dataRepCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dataRepCombo.FormattingEnabled = True
        Me.dataRepCombo.Items.AddRange(New Object() {"Alphabetic", "Numeric"})
        Me.dataRepCombo.Location = New System.Drawing.Point(152, 49)
        Me.dataRepCombo.Name = "dataRepCombo"
        Me.dataRepCombo.Size = New System.Drawing.Size(136, 23)
        Me.dataRepCombo.TabIndex = 28
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 15)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Data Representation:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(18, 33)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 15)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "Decimal Places:"
        '
        'continuousPanel
        '
        Me.continuousPanel.AccessibleDescription = ""
        Me.continuousPanel.AccessibleName = ""
        Me.continuousPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.continuousPanel.Controls.Add(Me.Label25)
        Me.continuousPanel.Controls.Add(Me.Label15)
        Me.continuousPanel.Controls.Add(Me.decCombo)
        Me.continuousPanel.Controls.Add(Me.cwLabel)
        Me.continuousPanel.Controls.Add(Me.widthCombo)
        Me.continuousPanel.Enabled = False
        Me.continuousPanel.Location = New System.Drawing.Point(516, 133)
        Me.continuousPanel.Name = "continuousPanel"
        Me.continuousPanel.Size = New System.Drawing.Size(257, 108)
        Me.continuousPanel.TabIndex = 15
        Me.continuousPanel.Tag = "Continuous data"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(13, 5)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(123, 15)
        Me.Label25.TabIndex = 74
        Me.Label25.Text = "For Continuous Data,"
        '
        'decCombo
        '
        Me.decCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.decCombo.FormattingEnabled = True
        Me.decCombo.Location = New System.Drawing.Point(160, 33)
        Me.decCombo.Name = "decCombo"
        Me.decCombo.Size = New System.Drawing.Size(89, 23)
        Me.decCombo.TabIndex = 30
        '
        'outCombo
        '
        Me.outCombo.Enabled = False
        Me.outCombo.FormattingEnabled = True
        Me.outCombo.Items.AddRange(New Object() {"Default"})
        Me.outCombo.Location = New System.Drawing.Point(429, 505)
        Me.outCombo.Name = "outCombo"
        Me.outCombo.Size = New System.Drawing.Size(83, 23)
        Me.outCombo.TabIndex = 41
        Me.outCombo.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(329, 508)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(91, 15)
        Me.Label19.TabIndex = 40
        Me.Label19.Text = "Output Format:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label19.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(76, 355)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(114, 15)
        Me.Label18.TabIndex = 26
        Me.Label18.Text = "Run Parameters >>"
        '
        'inputFormatText
        '
        Me.inputFormatText.BackColor = System.Drawing.SystemColors.ControlLight
        Me.inputFormatText.Location = New System.Drawing.Point(203, 248)
        Me.inputFormatText.Multiline = True
        Me.inputFormatText.Name = "inputFormatText"
        Me.inputFormatText.ReadOnly = True
        Me.inputFormatText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.inputFormatText.Size = New System.Drawing.Size(568, 40)
        Me.inputFormatText.TabIndex = 18
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label5.Location = New System.Drawing.Point(3, 309)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 19)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Step 4:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(3, 245)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 19)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Step 3:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Maroon
        Me.Label23.Location = New System.Drawing.Point(109, 508)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(198, 15)
        Me.Label23.TabIndex = 39
        Me.Label23.Text = "(C) WelnoTo.com 10 Jun 2022 (xAny)"
        '
        'outputPath
        '
        Me.outputPath.BackColor = System.Drawing.SystemColors.ControlLight
        Me.outputPath.Location = New System.Drawing.Point(7, 446)
        Me.outputPath.Multiline = True
        Me.outputPath.Name = "outputPath"
        Me.outputPath.ReadOnly = True
        Me.outputPath.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.outputPath.Size = New System.Drawing.Size(292, 56)
        Me.outputPath.TabIndex = 32
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 402)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 19)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Output Files:"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(304, 420)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(64, 15)
        Me.Label20.TabIndex = 31
        Me.Label20.Text = "File name:"
        '
        'OutfileName1
        '
        Me.OutfileName1.Location = New System.Drawing.Point(304, 443)
        Me.OutfileName1.Multiline = True
        Me.OutfileName1.Name = "OutfileName1"
        Me.OutfileName1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.OutfileName1.Size = New System.Drawing.Size(248, 29)
        Me.OutfileName1.TabIndex = 33
        '
        'OutFileName2
        '
        Me.OutFileName2.Location = New System.Drawing.Point(304, 476)
        Me.OutFileName2.Multiline = True
        Me.OutFileName2.Name = "OutFileName2"
        Me.OutFileName2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.OutFileName2.Size = New System.Drawing.Size(247, 26)
        Me.OutFileName2.TabIndex = 36
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(44, 427)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(77, 15)
        Me.Label24.TabIndex = 29
        Me.Label24.Text = "Output Path:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'unequalLabel
        '
        Me.unequalLabel.AutoSize = True
        Me.unequalLabel.Enabled = False
        Me.unequalLabel.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.unequalLabel.Location = New System.Drawing.Point(568, 332)
        Me.unequalLabel.Name = "unequalLabel"
        Me.unequalLabel.Size = New System.Drawing.Size(57, 15)
        Me.unequalLabel.TabIndex = 23
        Me.unequalLabel.Text = "based on:"
        '
        'IRTCheck
        '
        Me.IRTCheck.AutoSize = True
        Me.IRTCheck.Location = New System.Drawing.Point(251, 99)
        Me.IRTCheck.Name = "IRTCheck"
        Me.IRTCheck.Size = New System.Drawing.Size(90, 19)
        Me.IRTCheck.TabIndex = 116
        Me.IRTCheck.Text = "IRT Graphs"
        Me.IRTCheck.UseVisualStyleBackColor = True
        Me.IRTCheck.Visible = False
        '
        'graphList
        '
        Me.graphList.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graphList.FormattingEnabled = True
        Me.graphList.ItemHeight = 15
        Me.graphList.Items.AddRange(New Object() {"Freqency Histogram", "Difficulty Index vs Pt.Biserial/Correlation", "Difficulty Index vs Discrimination Index", "Discrimination Index vs Pt.Biserial/Correlation", "Difficulty Index vs Biserial/Correlation", "Discrimination Index vs Biserial/Correlation", "Difficulty Index vs Corrected Pt.Biserial/Correlation", "Discrimination Index vs Corrected Pt.Biserial/Correlation", "Difficulty Index vs Corrected Biserial/Correlation", "Discrimination Index vs Corrected Biserial/Correlation"})
        Me.graphList.Location = New System.Drawing.Point(4, 31)
        Me.graphList.Name = "graphList"
        Me.graphList.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.graphList.Size = New System.Drawing.Size(340, 64)
        Me.graphList.TabIndex = 118
        '
        'plotbgColorCombo
        '
        Me.plotbgColorCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.plotbgColorCombo.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.plotbgColorCombo.FormattingEnabled = True
        Me.plotbgColorCombo.Items.AddRange(New Object() {"whiteSmoke", "white", "lightGrey"})
        Me.plotbgColorCombo.Location = New System.Drawing.Point(130, 4)
        Me.plotbgColorCombo.Name = "plotbgColorCombo"
        Me.plotbgColorCombo.Size = New System.Drawing.Size(102, 21)
        Me.plotbgColorCombo.TabIndex = 119
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(4, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(123, 13)
        Me.Label10.TabIndex = 120
        Me.Label10.Text = "Graph(s) Background:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.difQuinCheck)
        Me.Panel1.Controls.Add(Me.plotbgColorCombo)
        Me.Panel1.Controls.Add(Me.IRTCheck)
        Me.Panel1.Controls.Add(Me.graphList)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.plot1SizeCombo)
        Me.Panel1.Location = New System.Drawing.Point(201, 294)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(351, 123)
        Me.Panel1.TabIndex = 21
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(236, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 15)
        Me.Label14.TabIndex = 124
        Me.Label14.Text = "Zoom:"
        '
        'difQuinCheck
        '
        Me.difQuinCheck.AutoSize = True
        Me.difQuinCheck.Location = New System.Drawing.Point(7, 98)
        Me.difQuinCheck.Name = "difQuinCheck"
        Me.difQuinCheck.Size = New System.Drawing.Size(225, 19)
        Me.difQuinCheck.TabIndex = 123
        Me.difQuinCheck.Text = "Difficulty Index vs Quintiles of Items"
        Me.difQuinCheck.UseVisualStyleBackColor = True
        '
        'plot1SizeCombo
        '
        Me.plot1SizeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.plot1SizeCombo.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.plot1SizeCombo.FormattingEnabled = True
        Me.plot1SizeCombo.Items.AddRange(New Object() {"x 1.0", "x 1.5"})
        Me.plot1SizeCombo.Location = New System.Drawing.Point(281, 4)
        Me.plot1SizeCombo.Name = "plot1SizeCombo"
        Me.plot1SizeCombo.Size = New System.Drawing.Size(60, 22)
        Me.plot1SizeCombo.TabIndex = 122
        '
        'CheckCriterion
        '
        Me.CheckCriterion.AutoSize = True
        Me.CheckCriterion.Location = New System.Drawing.Point(661, 109)
        Me.CheckCriterion.Name = "CheckCriterion"
        Me.CheckCriterion.Size = New System.Drawing.Size(113, 19)
        Me.CheckCriterion.TabIndex = 12
        Me.CheckCriterion.Text = "Criterion Score"
        Me.CheckCriterion.UseVisualStyleBackColor = True
        '
        'messageLabel
        '
        Me.messageLabel.AutoSize = True
        Me.messageLabel.Font = New System.Drawing.Font("Times New Roman", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.messageLabel.ForeColor = System.Drawing.Color.Maroon
        Me.messageLabel.Location = New System.Drawing.Point(29, 374)
        Me.messageLabel.Name = "messageLabel"
        Me.messageLabel.Size = New System.Drawing.Size(64, 19)
        Me.messageLabel.TabIndex = 27
        Me.messageLabel.Text = "Message"
        Me.messageLabel.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.title
        Me.PictureBox2.Location = New System.Drawing.Point(206, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(286, 31)
        Me.PictureBox2.TabIndex = 125
        Me.PictureBox2.TabStop = False
        '
        'gotoButton
        '
        Me.gotoButton.BackColor = System.Drawing.SystemColors.Control
        Me.gotoButton.Image = CType(resources.GetObject("gotoButton.Image"), System.Drawing.Image)
        Me.gotoButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.gotoButton.Location = New System.Drawing.Point(558, 391)
        Me.gotoButton.Name = "gotoButton"
        Me.gotoButton.Size = New System.Drawing.Size(208, 26)
        Me.gotoButton.TabIndex = 25
        Me.gotoButton.Text = "Goto Installed Directory"
        Me.gotoButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.gotoButton.UseVisualStyleBackColor = False
        '
        'irtButton
        '
        Me.irtButton.BackColor = System.Drawing.SystemColors.Control
        Me.irtButton.Image = CType(resources.GetObject("irtButton.Image"), System.Drawing.Image)
        Me.irtButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.irtButton.Location = New System.Drawing.Point(710, 438)
        Me.irtButton.Name = "irtButton"
        Me.irtButton.Size = New System.Drawing.Size(60, 32)
        Me.irtButton.TabIndex = 35
        Me.irtButton.Text = "IRT"
        Me.irtButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.irtButton.UseVisualStyleBackColor = False
        Me.irtButton.Visible = False
        '
        'changeRunButton
        '
        Me.changeRunButton.BackColor = System.Drawing.SystemColors.Control
        Me.changeRunButton.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.changeRunButton.Image = CType(resources.GetObject("changeRunButton.Image"), System.Drawing.Image)
        Me.changeRunButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.changeRunButton.Location = New System.Drawing.Point(558, 357)
        Me.changeRunButton.Name = "changeRunButton"
        Me.changeRunButton.Size = New System.Drawing.Size(208, 30)
        Me.changeRunButton.TabIndex = 24
        Me.changeRunButton.Text = "Change run Parameters"
        Me.changeRunButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.changeRunButton.UseVisualStyleBackColor = False
        '
        'exitButton
        '
        Me.exitButton.BackColor = System.Drawing.SystemColors.Control
        Me.exitButton.Image = CType(resources.GetObject("exitButton.Image"), System.Drawing.Image)
        Me.exitButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.exitButton.Location = New System.Drawing.Point(697, 477)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(73, 41)
        Me.exitButton.TabIndex = 38
        Me.exitButton.Text = "Exit"
        Me.exitButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.exitButton.UseVisualStyleBackColor = False
        '
        'changePathButton
        '
        Me.changePathButton.BackColor = System.Drawing.SystemColors.Control
        Me.changePathButton.Enabled = False
        Me.changePathButton.Image = CType(resources.GetObject("changePathButton.Image"), System.Drawing.Image)
        Me.changePathButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.changePathButton.Location = New System.Drawing.Point(160, 418)
        Me.changePathButton.Name = "changePathButton"
        Me.changePathButton.Size = New System.Drawing.Size(116, 26)
        Me.changePathButton.TabIndex = 30
        Me.changePathButton.Text = "Change Path:"
        Me.changePathButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.changePathButton.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(158, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(38, 32)
        Me.PictureBox1.TabIndex = 103
        Me.PictureBox1.TabStop = False
        '
        'readOut2Button
        '
        Me.readOut2Button.BackColor = System.Drawing.SystemColors.Control
        Me.readOut2Button.Enabled = False
        Me.readOut2Button.Image = CType(resources.GetObject("readOut2Button.Image"), System.Drawing.Image)
        Me.readOut2Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.readOut2Button.Location = New System.Drawing.Point(556, 476)
        Me.readOut2Button.Name = "readOut2Button"
        Me.readOut2Button.Size = New System.Drawing.Size(138, 41)
        Me.readOut2Button.TabIndex = 37
        Me.readOut2Button.Text = "Read Output RPT" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with Word"
        Me.readOut2Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.readOut2Button.UseVisualStyleBackColor = False
        '
        'readOut1Button
        '
        Me.readOut1Button.BackColor = System.Drawing.SystemColors.Control
        Me.readOut1Button.Enabled = False
        Me.readOut1Button.Image = CType(resources.GetObject("readOut1Button.Image"), System.Drawing.Image)
        Me.readOut1Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.readOut1Button.Location = New System.Drawing.Point(556, 428)
        Me.readOut1Button.Name = "readOut1Button"
        Me.readOut1Button.Size = New System.Drawing.Size(138, 42)
        Me.readOut1Button.TabIndex = 34
        Me.readOut1Button.Text = "Read Output INDB" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with Notepad" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.readOut1Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.readOut1Button.UseVisualStyleBackColor = False
        '
        'specifyButton
        '
        Me.specifyButton.BackColor = System.Drawing.SystemColors.Control
        Me.specifyButton.Enabled = False
        Me.specifyButton.Image = CType(resources.GetObject("specifyButton.Image"), System.Drawing.Image)
        Me.specifyButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.specifyButton.Location = New System.Drawing.Point(558, 295)
        Me.specifyButton.Name = "specifyButton"
        Me.specifyButton.Size = New System.Drawing.Size(208, 30)
        Me.specifyButton.TabIndex = 22
        Me.specifyButton.Text = "Grounps (Continuous/Scores):"
        Me.specifyButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.specifyButton.UseVisualStyleBackColor = False
        '
        'runButton
        '
        Me.runButton.BackColor = System.Drawing.SystemColors.Control
        Me.runButton.Enabled = False
        Me.runButton.Image = CType(resources.GetObject("runButton.Image"), System.Drawing.Image)
        Me.runButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.runButton.Location = New System.Drawing.Point(63, 304)
        Me.runButton.Name = "runButton"
        Me.runButton.Size = New System.Drawing.Size(134, 43)
        Me.runButton.TabIndex = 20
        Me.runButton.Text = "Run"
        Me.runButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.runButton.UseVisualStyleBackColor = False
        '
        'changeSelectedButton
        '
        Me.changeSelectedButton.BackColor = System.Drawing.SystemColors.Control
        Me.changeSelectedButton.Enabled = False
        Me.changeSelectedButton.Image = CType(resources.GetObject("changeSelectedButton.Image"), System.Drawing.Image)
        Me.changeSelectedButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.changeSelectedButton.Location = New System.Drawing.Point(62, 244)
        Me.changeSelectedButton.Name = "changeSelectedButton"
        Me.changeSelectedButton.Size = New System.Drawing.Size(135, 43)
        Me.changeSelectedButton.TabIndex = 17
        Me.changeSelectedButton.Text = "Change Selected Items"
        Me.changeSelectedButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.changeSelectedButton.UseVisualStyleBackColor = False
        '
        'getInFormatButton
        '
        Me.getInFormatButton.BackColor = System.Drawing.SystemColors.Control
        Me.getInFormatButton.Enabled = False
        Me.getInFormatButton.Image = CType(resources.GetObject("getInFormatButton.Image"), System.Drawing.Image)
        Me.getInFormatButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.getInFormatButton.Location = New System.Drawing.Point(61, 135)
        Me.getInFormatButton.Name = "getInFormatButton"
        Me.getInFormatButton.Size = New System.Drawing.Size(138, 70)
        Me.getInFormatButton.TabIndex = 13
        Me.getInFormatButton.Text = "Get Input Data with" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "specifications >>"
        Me.getInFormatButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.getInFormatButton.UseVisualStyleBackColor = False
        '
        'readInButton
        '
        Me.readInButton.BackColor = System.Drawing.SystemColors.Control
        Me.readInButton.Image = CType(resources.GetObject("readInButton.Image"), System.Drawing.Image)
        Me.readInButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.readInButton.Location = New System.Drawing.Point(662, 40)
        Me.readInButton.Name = "readInButton"
        Me.readInButton.Size = New System.Drawing.Size(111, 43)
        Me.readInButton.TabIndex = 3
        Me.readInButton.Text = "Read Input" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with Notepad"
        Me.readInButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.readInButton.UseVisualStyleBackColor = False
        '
        'browseButton
        '
        Me.browseButton.BackColor = System.Drawing.SystemColors.Control
        Me.browseButton.Image = CType(resources.GetObject("browseButton.Image"), System.Drawing.Image)
        Me.browseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.browseButton.Location = New System.Drawing.Point(64, 46)
        Me.browseButton.Name = "browseButton"
        Me.browseButton.Size = New System.Drawing.Size(133, 43)
        Me.browseButton.TabIndex = 1
        Me.browseButton.Text = "Browse to select " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Input Data File:"
        Me.browseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.browseButton.UseVisualStyleBackColor = False
        '
        'updateButton
        '
        Me.updateButton.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.updateButton.Location = New System.Drawing.Point(8, 504)
        Me.updateButton.Name = "updateButton"
        Me.updateButton.Size = New System.Drawing.Size(93, 20)
        Me.updateButton.TabIndex = 126
        Me.updateButton.Text = "Version 1.0"
        Me.updateButton.UseVisualStyleBackColor = True
        '
        'analysisForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(778, 530)
        Me.Controls.Add(Me.updateButton)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.gotoButton)
        Me.Controls.Add(Me.messageLabel)
        Me.Controls.Add(Me.CheckCriterion)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.irtButton)
        Me.Controls.Add(Me.changeRunButton)
        Me.Controls.Add(Me.unequalLabel)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.exitButton)
        Me.Controls.Add(Me.OutFileName2)
        Me.Controls.Add(Me.OutfileName1)
        Me.Controls.Add(Me.changePathButton)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.outputPath)
        Me.Controls.Add(Me.readOut2Button)
        Me.Controls.Add(Me.readOut1Button)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.specifyButton)
        Me.Controls.Add(Me.outCombo)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.inputFormatText)
        Me.Controls.Add(Me.runButton)
        Me.Controls.Add(Me.changeSelectedButton)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.discretePanel)
        Me.Controls.Add(Me.continuousPanel)
        Me.Controls.Add(Me.getInFormatButton)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.delimiterCombo)
        Me.Controls.Add(Me.IdentifierLCombo)
        Me.Controls.Add(Me.inputTypeCombo)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.inFileNameText)
        Me.Controls.Add(Me.readInButton)
        Me.Controls.Add(Me.browseButton)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "analysisForm"
        Me.Text = "Exam Analysis"
        Me.discretePanel.ResumeLayout(False)
        Me.discretePanel.PerformLayout()
        Me.continuousPanel.ResumeLayout(False)
        Me.continuousPanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
