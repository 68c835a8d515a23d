<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class analysisForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initialisers such as richTextBox1 run before this call, so they exist before any
    ''' designer control is created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed objects such
            ' as the container must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    '''GLOBALS:
    Dim richTextBox1 As New System.Windows.Forms.RichTextBox
    Dim fileStem As String
    ''' <summary>
    ''' Kept at form level so an open reader stays available across separate button handlers.
    ''' </summary>
    Dim fileReader As System.IO.StreamReader
    Dim inputFileName As String
    Dim versionNumber As Single
    Dim temInteger As Integer 'temporary integer
    Dim temSingle As Single 'temporary single
End Class
