<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class unequalForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(unequalForm))
        Me.exitButton = New System.Windows.Forms.Button()
        Me.confirmButton = New System.Windows.Forms.Button()
        Me.ulimitLabel = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ulimitText = New System.Windows.Forms.TextBox()
        Me.unequalModeCombo = New System.Windows.Forms.ComboBox()
        Me.unequalCombo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'exitButton
        '
        Me.exitButton.Image = CType(resources.GetObject("exitButton.Image"), System.Drawing.Image)
        Me.exitButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.exitButton.Location = New System.Drawing.Point(15, 455)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(99, 54)
        Me.exitButton.TabIndex = 4
        Me.exitButton.Text = "Exit"
        Me.exitButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.exitButton.UseVisualStyleBackColor = True
        '
        'confirmButton
        '
        Me.confirmButton.Image = CType(resources.GetObject("confirmButton.Image"), System.Drawing.Image)
        Me.confirmButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.confirmButton.Location = New System.Drawing.Point(436, 455)
        Me.confirmButton.Name = "confirmButton"
        Me.confirmButton.Size = New System.Drawing.Size(136, 54)
        Me.confirmButton.TabIndex = 8
        Me.confirmButton.Text = "Confirm Change &&Exit"
        Me.confirmButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.confirmButton.UseVisualStyleBackColor = True
        '
        'ulimitLabel
        '
        Me.ulimitLabel.AutoSize = True
        Me.ulimitLabel.Location = New System.Drawing.Point(474, 61)
        Me.ulimitLabel.MinimumSize = New System.Drawing.Size(40, 15)
        Me.ulimitLabel.Name = "ulimitLabel"
        Me.ulimitLabel.Size = New System.Drawing.Size(40, 15)
        Me.ulimitLabel.TabIndex = 6
        Me.ulimitLabel.Text = "1"
        Me.ulimitLabel.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel1.Location = New System.Drawing.Point(136, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(273, 511)
        Me.Panel1.TabIndex = 5
        '
        'ulimitText
        '
        Me.ulimitText.Location = New System.Drawing.Point(477, 116)
        Me.ulimitText.Name = "ulimitText"
        Me.ulimitText.Size = New System.Drawing.Size(84, 22)
        Me.ulimitText.TabIndex = 7
        Me.ulimitText.Visible = False
        '
        'unequalModeCombo
        '
        Me.unequalModeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.unequalModeCombo.FormattingEnabled = True
        Me.unequalModeCombo.Items.AddRange(New Object() {"Percentile", "Percentage", "Z-score"})
        Me.unequalModeCombo.Location = New System.Drawing.Point(15, 125)
        Me.unequalModeCombo.Name = "unequalModeCombo"
        Me.unequalModeCombo.Size = New System.Drawing.Size(101, 23)
        Me.unequalModeCombo.TabIndex = 3
        '
        'unequalCombo
        '
        Me.unequalCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.unequalCombo.FormattingEnabled = True
        Me.unequalCombo.Items.AddRange(New Object() {"3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.unequalCombo.Location = New System.Drawing.Point(12, 53)
        Me.unequalCombo.Name = "unequalCombo"
        Me.unequalCombo.Size = New System.Drawing.Size(43, 23)
        Me.unequalCombo.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Number of Groups:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 107)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Grouping Criterion:"
        '
        'unequalForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 521)
        Me.Controls.Add(Me.ulimitText)
        Me.Controls.Add(Me.ulimitLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.unequalModeCombo)
        Me.Controls.Add(Me.unequalCombo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.confirmButton)
        Me.Controls.Add(Me.exitButton)
        Me.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Navy
        Me.Name = "unequalForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "unequalForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents exitButton As System.Windows.Forms.Button
    Friend WithEvents confirmButton As System.Windows.Forms.Button
    Friend WithEvents ulimitLabel As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents unequalModeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents unequalCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ulimitText As System.Windows.Forms.TextBox
End Class
