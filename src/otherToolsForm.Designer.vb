<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class otherToolsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(otherToolsForm))
        Me.exportFN = New System.Windows.Forms.TextBox()
        Me.exportButton = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.pathText = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.exitButton = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.rawCombo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.exportPanel = New System.Windows.Forms.Panel()
        Me.readOutButton = New System.Windows.Forms.Button()
        Me.changePathButton = New System.Windows.Forms.Button()
        Me.inputDataLabel = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.delimiterCombo = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.optionCombo = New System.Windows.Forms.ComboBox()
        Me.criteriaCheck = New System.Windows.Forms.CheckBox()
        Me.exportPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'exportFN
        '
        Me.exportFN.Location = New System.Drawing.Point(35, 176)
        Me.exportFN.Multiline = True
        Me.exportFN.Name = "exportFN"
        Me.exportFN.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.exportFN.Size = New System.Drawing.Size(410, 38)
        Me.exportFN.TabIndex = 114
        '
        'exportButton
        '
        Me.exportButton.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exportButton.Image = CType(resources.GetObject("exportButton.Image"), System.Drawing.Image)
        Me.exportButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.exportButton.Location = New System.Drawing.Point(35, 229)
        Me.exportButton.Name = "exportButton"
        Me.exportButton.Size = New System.Drawing.Size(218, 70)
        Me.exportButton.TabIndex = 113
        Me.exportButton.Text = "Export"
        Me.exportButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.exportButton.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(32, 149)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(102, 15)
        Me.Label20.TabIndex = 115
        Me.Label20.Text = "Output file name:"
        '
        'pathText
        '
        Me.pathText.Location = New System.Drawing.Point(35, 69)
        Me.pathText.Multiline = True
        Me.pathText.Name = "pathText"
        Me.pathText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.pathText.Size = New System.Drawing.Size(410, 67)
        Me.pathText.TabIndex = 116
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 15)
        Me.Label1.TabIndex = 117
        Me.Label1.Text = "Output Path:"
        '
        'exitButton
        '
        Me.exitButton.Image = CType(resources.GetObject("exitButton.Image"), System.Drawing.Image)
        Me.exitButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.exitButton.Location = New System.Drawing.Point(564, 382)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(131, 49)
        Me.exitButton.TabIndex = 10
        Me.exitButton.Text = "Exit"
        Me.exitButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.exitButton.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(40, 86)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 19)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Output Data Type:"
        '
        'rawCombo
        '
        Me.rawCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.rawCombo.FormattingEnabled = True
        Me.rawCombo.Items.AddRange(New Object() {"Original Answer/Score", "RawScore"})
        Me.rawCombo.Location = New System.Drawing.Point(197, 86)
        Me.rawCombo.Name = "rawCombo"
        Me.rawCombo.Size = New System.Drawing.Size(304, 23)
        Me.rawCombo.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(27, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Export Data:"
        '
        'exportPanel
        '
        Me.exportPanel.Controls.Add(Me.readOutButton)
        Me.exportPanel.Controls.Add(Me.changePathButton)
        Me.exportPanel.Controls.Add(Me.pathText)
        Me.exportPanel.Controls.Add(Me.exportButton)
        Me.exportPanel.Controls.Add(Me.exportFN)
        Me.exportPanel.Controls.Add(Me.Label20)
        Me.exportPanel.Controls.Add(Me.Label1)
        Me.exportPanel.Location = New System.Drawing.Point(31, 138)
        Me.exportPanel.Name = "exportPanel"
        Me.exportPanel.Size = New System.Drawing.Size(470, 312)
        Me.exportPanel.TabIndex = 4
        '
        'readOutButton
        '
        Me.readOutButton.Image = CType(resources.GetObject("readOutButton.Image"), System.Drawing.Image)
        Me.readOutButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.readOutButton.Location = New System.Drawing.Point(314, 244)
        Me.readOutButton.Name = "readOutButton"
        Me.readOutButton.Size = New System.Drawing.Size(131, 43)
        Me.readOutButton.TabIndex = 126
        Me.readOutButton.Text = "Read output with Notepad"
        Me.readOutButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.readOutButton.UseVisualStyleBackColor = True
        '
        'changePathButton
        '
        Me.changePathButton.Image = CType(resources.GetObject("changePathButton.Image"), System.Drawing.Image)
        Me.changePathButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.changePathButton.Location = New System.Drawing.Point(301, 19)
        Me.changePathButton.Name = "changePathButton"
        Me.changePathButton.Size = New System.Drawing.Size(144, 37)
        Me.changePathButton.TabIndex = 121
        Me.changePathButton.Text = "Change Path:"
        Me.changePathButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.changePathButton.UseVisualStyleBackColor = True
        '
        'inputDataLabel
        '
        Me.inputDataLabel.AutoSize = True
        Me.inputDataLabel.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inputDataLabel.Location = New System.Drawing.Point(39, 45)
        Me.inputDataLabel.Name = "inputDataLabel"
        Me.inputDataLabel.Size = New System.Drawing.Size(86, 19)
        Me.inputDataLabel.TabIndex = 1
        Me.inputDataLabel.Text = "Input Data:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(541, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 15)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Delimiter: "
        '
        'delimiterCombo
        '
        Me.delimiterCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.delimiterCombo.FormattingEnabled = True
        Me.delimiterCombo.Items.AddRange(New Object() {"Comma ,", "Pipe |"})
        Me.delimiterCombo.Location = New System.Drawing.Point(621, 89)
        Me.delimiterCombo.Name = "delimiterCombo"
        Me.delimiterCombo.Size = New System.Drawing.Size(127, 23)
        Me.delimiterCombo.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(541, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 15)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Options: "
        '
        'optionCombo
        '
        Me.optionCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.optionCombo.FormattingEnabled = True
        Me.optionCombo.Items.AddRange(New Object() {"include total score", "exclude total score"})
        Me.optionCombo.Location = New System.Drawing.Point(621, 130)
        Me.optionCombo.Name = "optionCombo"
        Me.optionCombo.Size = New System.Drawing.Size(127, 23)
        Me.optionCombo.TabIndex = 8
        '
        'criteriaCheck
        '
        Me.criteriaCheck.AutoSize = True
        Me.criteriaCheck.Location = New System.Drawing.Point(591, 179)
        Me.criteriaCheck.Name = "criteriaCheck"
        Me.criteriaCheck.Size = New System.Drawing.Size(157, 19)
        Me.criteriaCheck.TabIndex = 9
        Me.criteriaCheck.Text = "include criterion scores"
        Me.criteriaCheck.UseVisualStyleBackColor = True
        Me.criteriaCheck.Visible = False
        '
        'otherToolsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(770, 530)
        Me.Controls.Add(Me.criteriaCheck)
        Me.Controls.Add(Me.optionCombo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.delimiterCombo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.inputDataLabel)
        Me.Controls.Add(Me.exportPanel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.rawCombo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.exitButton)
        Me.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "otherToolsForm"
        Me.Text = "otherToolsForm"
        Me.exportPanel.ResumeLayout(False)
        Me.exportPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents exportFN As System.Windows.Forms.TextBox
    Friend WithEvents exportButton As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents pathText As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents exitButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents rawCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents exportPanel As System.Windows.Forms.Panel
    Friend WithEvents inputDataLabel As System.Windows.Forms.Label
    Friend WithEvents readOutButton As System.Windows.Forms.Button
    Friend WithEvents changePathButton As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents delimiterCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents optionCombo As System.Windows.Forms.ComboBox
    Friend WithEvents criteriaCheck As System.Windows.Forms.CheckBox
End Class
