<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class convertForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(convertForm))
        Me.browseButton = New System.Windows.Forms.Button()
        Me.inputFileLabel = New System.Windows.Forms.TextBox()
        Me.outfileText = New System.Windows.Forms.TextBox()
        Me.importFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.convertButton = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.readInputButton = New System.Windows.Forms.Button()
        Me.exitButton = New System.Windows.Forms.Button()
        Me.readOutFileButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.finalOutputFileName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.skipColumnText = New System.Windows.Forms.TextBox()
        Me.CandOutfile = New System.Windows.Forms.TextBox()
        Me.topicLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.changePathButton = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'browseButton
        '
        Me.browseButton.Image = CType(resources.GetObject("browseButton.Image"), System.Drawing.Image)
        Me.browseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.browseButton.Location = New System.Drawing.Point(7, 130)
        Me.browseButton.Name = "browseButton"
        Me.browseButton.Size = New System.Drawing.Size(139, 53)
        Me.browseButton.TabIndex = 2
        Me.browseButton.Text = "Get Input file"
        Me.browseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.browseButton.UseVisualStyleBackColor = True
        '
        'inputFileLabel
        '
        Me.inputFileLabel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.inputFileLabel.Location = New System.Drawing.Point(165, 131)
        Me.inputFileLabel.Multiline = True
        Me.inputFileLabel.Name = "inputFileLabel"
        Me.inputFileLabel.ReadOnly = True
        Me.inputFileLabel.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.inputFileLabel.Size = New System.Drawing.Size(483, 55)
        Me.inputFileLabel.TabIndex = 3
        '
        'outfileText
        '
        Me.outfileText.BackColor = System.Drawing.SystemColors.ControlLight
        Me.outfileText.Location = New System.Drawing.Point(165, 273)
        Me.outfileText.Multiline = True
        Me.outfileText.Name = "outfileText"
        Me.outfileText.ReadOnly = True
        Me.outfileText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.outfileText.Size = New System.Drawing.Size(382, 55)
        Me.outfileText.TabIndex = 9
        '
        'importFileDialog
        '
        Me.importFileDialog.FileName = "OpenFileDialog1"
        '
        'convertButton
        '
        Me.convertButton.Image = CType(resources.GetObject("convertButton.Image"), System.Drawing.Image)
        Me.convertButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.convertButton.Location = New System.Drawing.Point(7, 331)
        Me.convertButton.Name = "convertButton"
        Me.convertButton.Size = New System.Drawing.Size(139, 53)
        Me.convertButton.TabIndex = 12
        Me.convertButton.Text = "Convert"
        Me.convertButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.convertButton.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(166, 248)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(151, 15)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Intended Output file name:"
        '
        'readInputButton
        '
        Me.readInputButton.Image = CType(resources.GetObject("readInputButton.Image"), System.Drawing.Image)
        Me.readInputButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.readInputButton.Location = New System.Drawing.Point(654, 131)
        Me.readInputButton.Name = "readInputButton"
        Me.readInputButton.Size = New System.Drawing.Size(114, 50)
        Me.readInputButton.TabIndex = 4
        Me.readInputButton.Text = "Read the file" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with Notepad"
        Me.readInputButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.readInputButton.UseVisualStyleBackColor = True
        '
        'exitButton
        '
        Me.exitButton.Image = CType(resources.GetObject("exitButton.Image"), System.Drawing.Image)
        Me.exitButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.exitButton.Location = New System.Drawing.Point(654, 470)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(114, 48)
        Me.exitButton.TabIndex = 16
        Me.exitButton.Text = "Exit"
        Me.exitButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.exitButton.UseVisualStyleBackColor = True
        '
        'readOutFileButton
        '
        Me.readOutFileButton.Image = CType(resources.GetObject("readOutFileButton.Image"), System.Drawing.Image)
        Me.readOutFileButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.readOutFileButton.Location = New System.Drawing.Point(654, 386)
        Me.readOutFileButton.Name = "readOutFileButton"
        Me.readOutFileButton.Size = New System.Drawing.Size(114, 50)
        Me.readOutFileButton.TabIndex = 15
        Me.readOutFileButton.Text = "Read the file" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with Notepad"
        Me.readOutFileButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.readOutFileButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(162, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 15)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Input file name:"
        '
        'finalOutputFileName
        '
        Me.finalOutputFileName.BackColor = System.Drawing.SystemColors.ControlLight
        Me.finalOutputFileName.Location = New System.Drawing.Point(168, 387)
        Me.finalOutputFileName.Multiline = True
        Me.finalOutputFileName.Name = "finalOutputFileName"
        Me.finalOutputFileName.ReadOnly = True
        Me.finalOutputFileName.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.finalOutputFileName.Size = New System.Drawing.Size(480, 55)
        Me.finalOutputFileName.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(166, 360)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 15)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Output file name:"
        '
        'skipColumnText
        '
        Me.skipColumnText.Location = New System.Drawing.Point(423, 194)
        Me.skipColumnText.Multiline = True
        Me.skipColumnText.Name = "skipColumnText"
        Me.skipColumnText.Size = New System.Drawing.Size(345, 41)
        Me.skipColumnText.TabIndex = 6
        '
        'CandOutfile
        '
        Me.CandOutfile.Location = New System.Drawing.Point(553, 274)
        Me.CandOutfile.Multiline = True
        Me.CandOutfile.Name = "CandOutfile"
        Me.CandOutfile.Size = New System.Drawing.Size(215, 41)
        Me.CandOutfile.TabIndex = 11
        '
        'topicLabel
        '
        Me.topicLabel.AutoSize = True
        Me.topicLabel.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.topicLabel.Location = New System.Drawing.Point(12, 7)
        Me.topicLabel.Name = "topicLabel"
        Me.topicLabel.Size = New System.Drawing.Size(654, 95)
        Me.topicLabel.TabIndex = 0
        Me.topicLabel.Text = resources.GetString("topicLabel.Text")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(169, 194)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(220, 30)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Columns to be skipped from conversion" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to alphabets, e.g 1-8, 12, 28"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(556, 254)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 15)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "file name:"
        '
        'changePathButton
        '
        Me.changePathButton.Enabled = False
        Me.changePathButton.Image = CType(resources.GetObject("changePathButton.Image"), System.Drawing.Image)
        Me.changePathButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.changePathButton.Location = New System.Drawing.Point(478, 246)
        Me.changePathButton.Name = "changePathButton"
        Me.changePathButton.Size = New System.Drawing.Size(66, 26)
        Me.changePathButton.TabIndex = 8
        Me.changePathButton.Text = "Path:"
        Me.changePathButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.changePathButton.UseVisualStyleBackColor = True
        '
        'convertForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(775, 530)
        Me.Controls.Add(Me.changePathButton)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.topicLabel)
        Me.Controls.Add(Me.CandOutfile)
        Me.Controls.Add(Me.skipColumnText)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.finalOutputFileName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.readOutFileButton)
        Me.Controls.Add(Me.exitButton)
        Me.Controls.Add(Me.readInputButton)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.convertButton)
        Me.Controls.Add(Me.outfileText)
        Me.Controls.Add(Me.inputFileLabel)
        Me.Controls.Add(Me.browseButton)
        Me.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "convertForm"
        Me.Text = "convertForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents browseButton As System.Windows.Forms.Button
    Friend WithEvents inputFileLabel As System.Windows.Forms.TextBox
    Friend WithEvents outfileText As System.Windows.Forms.TextBox
    Friend WithEvents importFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents convertButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents readInputButton As System.Windows.Forms.Button
    Friend WithEvents exitButton As System.Windows.Forms.Button
    Friend WithEvents readOutFileButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents finalOutputFileName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents skipColumnText As System.Windows.Forms.TextBox
    Friend WithEvents CandOutfile As System.Windows.Forms.TextBox
    Friend WithEvents topicLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents changePathButton As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
