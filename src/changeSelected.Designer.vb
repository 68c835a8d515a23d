<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class changeSelected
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(changeSelected))
        Me.exitButton = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.quitButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'exitButton
        '
        Me.exitButton.Image = CType(resources.GetObject("exitButton.Image"), System.Drawing.Image)
        Me.exitButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.exitButton.Location = New System.Drawing.Point(576, 451)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(121, 32)
        Me.exitButton.TabIndex = 2
        Me.exitButton.Text = "Update && Exit"
        Me.exitButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.exitButton.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Location = New System.Drawing.Point(6, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(691, 442)
        Me.Panel1.TabIndex = 0
        '
        'quitButton
        '
        Me.quitButton.Image = CType(resources.GetObject("quitButton.Image"), System.Drawing.Image)
        Me.quitButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.quitButton.Location = New System.Drawing.Point(6, 451)
        Me.quitButton.Name = "quitButton"
        Me.quitButton.Size = New System.Drawing.Size(82, 32)
        Me.quitButton.TabIndex = 1
        Me.quitButton.Text = "Exit"
        Me.quitButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.quitButton.UseVisualStyleBackColor = True
        '
        'changeSelected
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(704, 487)
        Me.Controls.Add(Me.quitButton)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.exitButton)
        Me.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Navy
        Me.Name = "changeSelected"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "changeSelected"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents exitButton As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents quitButton As System.Windows.Forms.Button
End Class
