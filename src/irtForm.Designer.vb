<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class irtForm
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
        Me.exitButton = New System.Windows.Forms.Button()
        Me.estimateButton = New System.Windows.Forms.Button()
        Me.realButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'exitButton
        '
        Me.exitButton.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exitButton.ForeColor = System.Drawing.Color.Navy
        Me.exitButton.Location = New System.Drawing.Point(98, 218)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(112, 49)
        Me.exitButton.TabIndex = 0
        Me.exitButton.Text = "Exit"
        Me.exitButton.UseVisualStyleBackColor = True
        '
        'estimateButton
        '
        Me.estimateButton.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.estimateButton.ForeColor = System.Drawing.Color.Navy
        Me.estimateButton.Location = New System.Drawing.Point(98, 140)
        Me.estimateButton.Name = "estimateButton"
        Me.estimateButton.Size = New System.Drawing.Size(112, 47)
        Me.estimateButton.TabIndex = 1
        Me.estimateButton.Text = "Estimate Theta"
        Me.estimateButton.UseVisualStyleBackColor = True
        '
        'realButton
        '
        Me.realButton.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.realButton.ForeColor = System.Drawing.Color.Navy
        Me.realButton.Location = New System.Drawing.Point(98, 58)
        Me.realButton.Name = "realButton"
        Me.realButton.Size = New System.Drawing.Size(112, 47)
        Me.realButton.TabIndex = 3
        Me.realButton.Text = "Real Theta"
        Me.realButton.UseVisualStyleBackColor = True
        '
        'irtForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(312, 326)
        Me.Controls.Add(Me.realButton)
        Me.Controls.Add(Me.estimateButton)
        Me.Controls.Add(Me.exitButton)
        Me.Name = "irtForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "irtForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents exitButton As System.Windows.Forms.Button
    Friend WithEvents estimateButton As System.Windows.Forms.Button
    Friend WithEvents realButton As System.Windows.Forms.Button
End Class
