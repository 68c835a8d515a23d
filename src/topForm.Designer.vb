<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class topForm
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(topForm))
    Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
    Me.ExamAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ExportEtcToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ConvertDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ExportDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.X15ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.X12ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.X10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ChangeLicenseInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.UserGuideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.QuitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.SeeInstallationPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.MenuStrip1.SuspendLayout()
    Me.SuspendLayout()
    '
    'MenuStrip1
    '
    Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExamAnalysisToolStripMenuItem, Me.ExportEtcToolStripMenuItem, Me.ZoomToolStripMenuItem, Me.HelpToolStripMenuItem, Me.QuitToolStripMenuItem})
    Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
    Me.MenuStrip1.Name = "MenuStrip1"
    Me.MenuStrip1.Size = New System.Drawing.Size(784, 24)
    Me.MenuStrip1.TabIndex = 61
    Me.MenuStrip1.Text = "MenuStrip1"
    '
    'ExamAnalysisToolStripMenuItem
    '
    Me.ExamAnalysisToolStripMenuItem.Name = "ExamAnalysisToolStripMenuItem"
    Me.ExamAnalysisToolStripMenuItem.Size = New System.Drawing.Size(96, 20)
    Me.ExamAnalysisToolStripMenuItem.Text = "Exam. Analysis"
    '
    'ExportEtcToolStripMenuItem
    '
    Me.ExportEtcToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConvertDataToolStripMenuItem, Me.ExportDataToolStripMenuItem})
    Me.ExportEtcToolStripMenuItem.Name = "ExportEtcToolStripMenuItem"
    Me.ExportEtcToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
    Me.ExportEtcToolStripMenuItem.Text = "Tools"
    '
    'ConvertDataToolStripMenuItem
    '
    Me.ConvertDataToolStripMenuItem.Name = "ConvertDataToolStripMenuItem"
    Me.ConvertDataToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
    Me.ConvertDataToolStripMenuItem.Text = "Convert Data"
    '
    'ExportDataToolStripMenuItem
    '
    Me.ExportDataToolStripMenuItem.Name = "ExportDataToolStripMenuItem"
    Me.ExportDataToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
    Me.ExportDataToolStripMenuItem.Text = "Export Data"
    '
    'ZoomToolStripMenuItem
    '
    Me.ZoomToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.X15ToolStripMenuItem, Me.X12ToolStripMenuItem, Me.X10ToolStripMenuItem})
    Me.ZoomToolStripMenuItem.Name = "ZoomToolStripMenuItem"
    Me.ZoomToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
    Me.ZoomToolStripMenuItem.Text = "Zoom"
    '
    'X15ToolStripMenuItem
    '
    Me.X15ToolStripMenuItem.Name = "X15ToolStripMenuItem"
    Me.X15ToolStripMenuItem.Size = New System.Drawing.Size(97, 22)
    Me.X15ToolStripMenuItem.Text = "x 1.5"
    '
    'X12ToolStripMenuItem
    '
    Me.X12ToolStripMenuItem.Name = "X12ToolStripMenuItem"
    Me.X12ToolStripMenuItem.Size = New System.Drawing.Size(97, 22)
    Me.X12ToolStripMenuItem.Text = "x 1.2"
    '
    'X10ToolStripMenuItem
    '
    Me.X10ToolStripMenuItem.Name = "X10ToolStripMenuItem"
    Me.X10ToolStripMenuItem.Size = New System.Drawing.Size(97, 22)
    Me.X10ToolStripMenuItem.Text = "x 1.0"
    '
    'HelpToolStripMenuItem
    '
    Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChangeLicenseInfoToolStripMenuItem, Me.UserGuideToolStripMenuItem, Me.SeeInstallationPathToolStripMenuItem})
    Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
    Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
    Me.HelpToolStripMenuItem.Text = "Help"
    '
    'ChangeLicenseInfoToolStripMenuItem
    '
    Me.ChangeLicenseInfoToolStripMenuItem.Name = "ChangeLicenseInfoToolStripMenuItem"
    Me.ChangeLicenseInfoToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
    Me.ChangeLicenseInfoToolStripMenuItem.Text = "Change License Info"
    '
    'UserGuideToolStripMenuItem
    '
    Me.UserGuideToolStripMenuItem.Name = "UserGuideToolStripMenuItem"
    Me.UserGuideToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
    Me.UserGuideToolStripMenuItem.Text = "User Guide"
    '
    'QuitToolStripMenuItem
    '
    Me.QuitToolStripMenuItem.Name = "QuitToolStripMenuItem"
    Me.QuitToolStripMenuItem.Size = New System.Drawing.Size(42, 20)
    Me.QuitToolStripMenuItem.Text = "Quit"
    '
    'SeeInstallationPathToolStripMenuItem
    '
    Me.SeeInstallationPathToolStripMenuItem.Name = "SeeInstallationPathToolStripMenuItem"
    Me.SeeInstallationPathToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
    Me.SeeInstallationPathToolStripMenuItem.Text = "See Installation Path"
    '
    'topForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(784, 562)
    Me.Controls.Add(Me.MenuStrip1)
    Me.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.IsMdiContainer = True
    Me.Name = "topForm"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "ExamAnalysis"
    Me.MenuStrip1.ResumeLayout(False)
    Me.MenuStrip1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
  Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents QuitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ExamAnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ChangeLicenseInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents UserGuideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ExportEtcToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ConvertDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ExportDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents X15ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents X12ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents X10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents SeeInstallationPathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
