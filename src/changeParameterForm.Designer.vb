<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class changeParameterForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(changeParameterForm))
        Me.confirmButton = New System.Windows.Forms.Button
        Me.exitButton = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.includeBisCombo = New System.Windows.Forms.ComboBox
        Me.dif0Text = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.rel0Text = New System.Windows.Forms.TextBox
        Me.cor0Text = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.dis0Text = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.dif1Text = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.includeExplainCombo = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.relContText = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.magnifierText = New System.Windows.Forms.TextBox
        Me.tierCombo = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.confirmSaveButton = New System.Windows.Forms.Button
        Me.quintileCombo = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.restoreButton = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'confirmButton
        '
        Me.confirmButton.Image = CType(resources.GetObject("confirmButton.Image"), System.Drawing.Image)
        Me.confirmButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.confirmButton.Location = New System.Drawing.Point(253, 457)
        Me.confirmButton.Name = "confirmButton"
        Me.confirmButton.Size = New System.Drawing.Size(126, 46)
        Me.confirmButton.TabIndex = 20
        Me.confirmButton.Text = "Confirm Change" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "&&Exit"
        Me.confirmButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.confirmButton.UseVisualStyleBackColor = True
        '
        'exitButton
        '
        Me.exitButton.Image = CType(resources.GetObject("exitButton.Image"), System.Drawing.Image)
        Me.exitButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.exitButton.Location = New System.Drawing.Point(12, 457)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(80, 46)
        Me.exitButton.TabIndex = 18
        Me.exitButton.Text = "Exit"
        Me.exitButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.exitButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 192)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 15)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Change Item Alert Threhold:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(48, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(212, 30)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "For discrete items, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "include Biserial Correlation in Report:"
        '
        'includeBisCombo
        '
        Me.includeBisCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.includeBisCombo.FormattingEnabled = True
        Me.includeBisCombo.Items.AddRange(New Object() {"No", "Yes"})
        Me.includeBisCombo.Location = New System.Drawing.Point(320, 122)
        Me.includeBisCombo.Name = "includeBisCombo"
        Me.includeBisCombo.Size = New System.Drawing.Size(68, 23)
        Me.includeBisCombo.TabIndex = 7
        '
        'dif0Text
        '
        Me.dif0Text.Location = New System.Drawing.Point(12, 38)
        Me.dif0Text.Name = "dif0Text"
        Me.dif0Text.Size = New System.Drawing.Size(68, 21)
        Me.dif0Text.TabIndex = 123
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Location = New System.Drawing.Point(37, 233)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(147, 15)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Difficulty Level (0 to100):"
        '
        'rel0Text
        '
        Me.rel0Text.Location = New System.Drawing.Point(12, 142)
        Me.rel0Text.Name = "rel0Text"
        Me.rel0Text.Size = New System.Drawing.Size(68, 21)
        Me.rel0Text.TabIndex = 131
        '
        'cor0Text
        '
        Me.cor0Text.Location = New System.Drawing.Point(12, 107)
        Me.cor0Text.Name = "cor0Text"
        Me.cor0Text.Size = New System.Drawing.Size(68, 21)
        Me.cor0Text.TabIndex = 128
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(37, 302)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(257, 15)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Pt.Biserial Correlation / Correlation (-1 to 1):"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Navy
        Me.Label14.Location = New System.Drawing.Point(37, 266)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(199, 15)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Discrimination Index (-100 to 100):"
        '
        'dis0Text
        '
        Me.dis0Text.Location = New System.Drawing.Point(12, 71)
        Me.dis0Text.Name = "dis0Text"
        Me.dis0Text.Size = New System.Drawing.Size(68, 21)
        Me.dis0Text.TabIndex = 132
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(37, 337)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(269, 15)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Item Reliability for dichotomous scores (-1 to 1):"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 15)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Change whole Report:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(136, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Change run parameters:"
        '
        'dif1Text
        '
        Me.dif1Text.Location = New System.Drawing.Point(101, 38)
        Me.dif1Text.Name = "dif1Text"
        Me.dif1Text.Size = New System.Drawing.Size(68, 21)
        Me.dif1Text.TabIndex = 135
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 15)
        Me.Label7.TabIndex = 136
        Me.Label7.Text = "Lower Limit:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(98, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 15)
        Me.Label8.TabIndex = 137
        Me.Label8.Text = "Upper Limit:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(48, 165)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 15)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Include explaination notes:"
        '
        'includeExplainCombo
        '
        Me.includeExplainCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.includeExplainCombo.FormattingEnabled = True
        Me.includeExplainCombo.Items.AddRange(New Object() {"No", "Yes"})
        Me.includeExplainCombo.Location = New System.Drawing.Point(320, 160)
        Me.includeExplainCombo.Name = "includeExplainCombo"
        Me.includeExplainCombo.Size = New System.Drawing.Size(68, 23)
        Me.includeExplainCombo.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(38, 366)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(216, 15)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Item Reliability for continuous scores:"
        '
        'relContText
        '
        Me.relContText.Location = New System.Drawing.Point(12, 174)
        Me.relContText.Name = "relContText"
        Me.relContText.Size = New System.Drawing.Size(68, 21)
        Me.relContText.TabIndex = 141
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(94, 385)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(205, 30)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "(Use Standard Deviation of " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "unweighted Scores  scaled out of -->)"
        '
        'magnifierText
        '
        Me.magnifierText.Location = New System.Drawing.Point(324, 399)
        Me.magnifierText.Name = "magnifierText"
        Me.magnifierText.Size = New System.Drawing.Size(68, 21)
        Me.magnifierText.TabIndex = 143
        '
        'tierCombo
        '
        Me.tierCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tierCombo.FormattingEnabled = True
        Me.tierCombo.Items.AddRange(New Object() {"27", "33.33"})
        Me.tierCombo.Location = New System.Drawing.Point(321, 29)
        Me.tierCombo.Name = "tierCombo"
        Me.tierCombo.Size = New System.Drawing.Size(67, 23)
        Me.tierCombo.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(49, 33)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(136, 15)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "3 Teirs (Top && Bottom):"
        '
        'confirmSaveButton
        '
        Me.confirmSaveButton.Image = CType(resources.GetObject("confirmSaveButton.Image"), System.Drawing.Image)
        Me.confirmSaveButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.confirmSaveButton.Location = New System.Drawing.Point(399, 457)
        Me.confirmSaveButton.Name = "confirmSaveButton"
        Me.confirmSaveButton.Size = New System.Drawing.Size(158, 46)
        Me.confirmSaveButton.TabIndex = 21
        Me.confirmSaveButton.Text = "Confirm Change" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Save Profile &&Exit"
        Me.confirmSaveButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.confirmSaveButton.UseVisualStyleBackColor = True
        '
        'quintileCombo
        '
        Me.quintileCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.quintileCombo.FormattingEnabled = True
        Me.quintileCombo.Items.AddRange(New Object() {"Quintiles (5)", "Quartiles (4)"})
        Me.quintileCombo.Location = New System.Drawing.Point(320, 67)
        Me.quintileCombo.Name = "quintileCombo"
        Me.quintileCombo.Size = New System.Drawing.Size(158, 23)
        Me.quintileCombo.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(46, 60)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(169, 30)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Percentile Gps for Item-Plots &" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "continuous score IND"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Panel1.Controls.Add(Me.dif0Text)
        Me.Panel1.Controls.Add(Me.cor0Text)
        Me.Panel1.Controls.Add(Me.rel0Text)
        Me.Panel1.Controls.Add(Me.dis0Text)
        Me.Panel1.Controls.Add(Me.dif1Text)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.relContText)
        Me.Panel1.Location = New System.Drawing.Point(313, 189)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(178, 201)
        Me.Panel1.TabIndex = 11
        '
        'restoreButton
        '
        Me.restoreButton.Image = CType(resources.GetObject("restoreButton.Image"), System.Drawing.Image)
        Me.restoreButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.restoreButton.Location = New System.Drawing.Point(110, 457)
        Me.restoreButton.Name = "restoreButton"
        Me.restoreButton.Size = New System.Drawing.Size(126, 46)
        Me.restoreButton.TabIndex = 19
        Me.restoreButton.Text = "Restore Default" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Settings"
        Me.restoreButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.restoreButton.UseVisualStyleBackColor = True
        '
        'changeParameterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 504)
        Me.Controls.Add(Me.restoreButton)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.quintileCombo)
        Me.Controls.Add(Me.confirmSaveButton)
        Me.Controls.Add(Me.tierCombo)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.magnifierText)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.includeExplainCombo)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.includeBisCombo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.confirmButton)
        Me.Controls.Add(Me.exitButton)
        Me.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Name = "changeParameterForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ChangeParameterForm"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents confirmButton As System.Windows.Forms.Button
    Friend WithEvents exitButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents includeBisCombo As System.Windows.Forms.ComboBox
    Friend WithEvents dif0Text As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents rel0Text As System.Windows.Forms.TextBox
    Friend WithEvents cor0Text As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents dis0Text As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dif1Text As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents includeExplainCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents relContText As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents magnifierText As System.Windows.Forms.TextBox
    Friend WithEvents tierCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents confirmSaveButton As System.Windows.Forms.Button
    Friend WithEvents quintileCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents restoreButton As System.Windows.Forms.Button
End Class
