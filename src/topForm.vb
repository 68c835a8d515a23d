''' <summary>
''' Serves as the MDI main window that unlocks the program and swaps one child screen at a time into
''' itself. On load it decrypts a settings file into license lines and an analysis profile. It then
''' checks the license, fills the shared runFormat settings and opens the analysis screen. Menu
''' handlers close the screen held in currentForm and embed another. They keep the active screen's
''' menu item disabled and the rest enabled, and rescale the current screen when a zoom level is
''' picked.
''' </summary>
Public Class topForm


  Private Sub topForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim SystemId, inStream, myString As String
    Dim msg, myStr() As String
    Dim yesno As Integer

    On Error GoTo topError
    SystemId = "SALT-PLACEHOLDER"  'salt to start off decryption.
    ' Key and IV are each built by TruncateHash, sized in bytes from the provider's KeySize and
    ' BlockSize, which are given in bits.
    TripleDes.Key = TruncateHash(SystemId, TripleDes.KeySize \ 8)
    TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)

    Dim file As New System.IO.StreamReader(Application.StartupPath & "\EA-System.txt")
    myString = file.ReadToEnd()
    inStream = decrypt(myString)
    file.Close()
    ' The decrypted text is two records split by Chr(30). The first holds Chr(10)-separated
    ' license lines and the second holds the profile. If there is no separator, myStr(1) raises an
    ' error that lands in topError.
    myStr = (Split(inStream, Chr(30)))
    myString = myStr(1)
    systemInfo = Split(myStr(0), Chr(10))

    ' The first line is upper-cased before the split, so the license is stored in upper case. The
    ' marker must occur exactly once to give two parts; the UserName marker below is matched
    ' case-sensitively.
    myStr = Split(UCase(systemInfo(0)), "LICENSE: ")
    If Not UBound(myStr) = 1 Then msg = MsgBox("Wrong License.") : Exit Sub
    license = myStr(1)
    myStr = Split(systemInfo(1), "UserName: ")
    If Not UBound(myStr) = 1 Then msg = MsgBox("Wrong License.") : Exit Sub
    username = myStr(1)

    ' This literal marks the evaluation copy. Load goes on whether or not the user activates; a
    ' yesno of 6 is vbYes.
    If license = "EA-9999-9999" Then
      evaluationCopy = True
      yesno = MsgBox("Evaluation Copy with restrictions of Max " & CStr(maxRecord) & " records." & vbCrLf & "Activate software with license? ", vbYesNo)
      If yesno = 6 Then enterLicenseForm.ShowDialog()
    Else
      ' On a failed check Load exits after the optional dialog, so runFormat is left unset and no
      ' screen is opened.
      If Not checkLicense(license) Then
        yesno = MsgBox("Sorry, Invalid License. Enter license?", vbYesNo)
        If yesno = 6 Then
          enterLicenseForm.ShowDialog()
        End If
        Exit Sub
      End If
    End If

    ' The profile is comma-separated numbers indexed 0 to 10, and Val turns a non-numeric field
    ' into 0. Field 1 is taken from 5, so 0 gives 5 groups and 1 gives 4.
    myString = Replace(myString, "Profile:", "")
    myStr = Split(myString, ",")
    runFormat = New ClassData.runFormatStruct
    runFormat.tierPercent = Val(myStr(0))
    runFormat.quintiles = 5 - Val(myStr(1))
    runFormat.includeBiser = Val(myStr(2))
    runFormat.includeExplain = Val(myStr(3))
    runFormat.difLevelLimits(0) = Val(myStr(4))
    runFormat.difLevelLimits(1) = Val(myStr(5))
    runFormat.disIndexLimits(0) = Val(myStr(6))
    runFormat.correlationLimits(0) = Val(myStr(7))
    runFormat.reliability(0) = Val(myStr(8))
    runFormat.reliabilityCont(0) = Val(myStr(9))
    runFormat.magnifier = Val(myStr(10))
    runFormat.numUnequalGroup = runFormat.quintiles
    runFormat.unequalMode = 0
    runFormat.criteria(0) = "Percentile"
    runFormat.criteria(1) = "Percentage"
    runFormat.criteria(2) = "Z-score"

    ' Portions are cumulative upper bounds of equal groups. Five groups give 0.2 to 1.0; any other
    ' count gets four quarter steps, which matches the 4-group case.
    ReDim runFormat.unequalPortions(0 To runFormat.numUnequalGroup - 1)
    If runFormat.numUnequalGroup = 5 Then
      runFormat.unequalPortions(0) = 0.2
      runFormat.unequalPortions(1) = 0.4
      runFormat.unequalPortions(2) = 0.6
      runFormat.unequalPortions(3) = 0.8
      runFormat.unequalPortions(4) = 1.0
    Else
      runFormat.unequalPortions(0) = 0.25
      runFormat.unequalPortions(1) = 0.5
      runFormat.unequalPortions(2) = 0.75
      runFormat.unequalPortions(3) = 1.0
    End If

    ' Called directly so currentForm is set before any other menu handler can close it.
    ExamAnalysisToolStripMenuItem_Click(sender, e) ' always start with analysis screen.
    Exit Sub
topError:
888:
    MsgBox("TopForm: " & Err.Description)
  End Sub
  ''' <summary>
  ''' Re-enables all three screen items; each caller then disables its own item, so only the active
  ''' screen's entry stays greyed out.
  ''' </summary>
  Private Sub unSuppress()

    ConvertDataToolStripMenuItem.Enabled = True
    ExportDataToolStripMenuItem.Enabled = True
    ExamAnalysisToolStripMenuItem.Enabled = True
  End Sub

  Private Sub ExamAnalysisToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExamAnalysisToolStripMenuItem.Click

    ' currentForm is Nothing on the first call from Load, hence the check.
    If Not currentForm Is Nothing Then currentForm.Close()
    currentForm = analysisForm
    analysisForm.MdiParent = Me   'sets form to be embedded into topForm.
    analysisForm.Show()
    analysisForm.Top = 0
    analysisForm.Left = 0
    Call unSuppress()
    ExamAnalysisToolStripMenuItem.Enabled = False

  End Sub
  Private Sub ExportDataToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportDataToolStripMenuItem.Click
    ' studs must exist and hold at least one entry before export is allowed.
    If studs Is Nothing Then
      MsgBox("Data read in can be exported only after Step 4.")
      Exit Sub
    End If
    If studs.Count < 1 Then
      MsgBox("Data read in can be exported only after Step 4.")
      Exit Sub
    End If
    ' Relies on currentForm having been set by the analysis screen opened during Load.
    currentForm.Close()
    currentForm = otherToolsForm
    otherToolsForm.MdiParent = Me   'sets form to be embedded into topForm.
    otherToolsForm.Show()
    otherToolsForm.Top = 0
    otherToolsForm.Left = 0
    Call unSuppress()
    ExportDataToolStripMenuItem.Enabled = False
  End Sub
  Private Sub ConvertDataToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConvertDataToolStripMenuItem.Click
    currentForm.Close()
    currentForm = convertForm
    convertForm.MdiParent = Me    'sets form to be embedded into topForm.
    convertForm.Show()
    convertForm.Top = 0
    convertForm.Left = 0
    Call unSuppress()
    ConvertDataToolStripMenuItem.Enabled = False
  End Sub

  Private Sub ChangeLicenseInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeLicenseInfoToolStripMenuItem.Click
    enterLicenseForm.ShowDialog()
  End Sub

  Private Sub ZoomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomToolStripMenuItem.Click
    ' Runs as the Zoom menu opens and disables the item matching the current scale. Only exact
    ' values 1.0, 1.2 and 1.5 match, so any other value disables nothing.
    If currentZoomSize = 1.0 Then
      X10ToolStripMenuItem.Enabled = False
    ElseIf currentZoomSize = 1.2 Then
      X12ToolStripMenuItem.Enabled = False
    ElseIf currentZoomSize = 1.5 Then
      X15ToolStripMenuItem.Enabled = False
    End If
  End Sub


  Private Sub X15ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X15ToolStripMenuItem.Click
    Dim i As Integer
    ' Original sizes of topForm are recorded once, on the first zoom choice, with reSizeObject
    ' created lazily. The shared flag stops later zooms from recording already-scaled sizes.
    If Not originalSizesLoaded Then
      If reSizeObject Is Nothing Then reSizeObject = New ClassReSize()
      reSizeObject.recordOriginalSizes(Me)
      originalSizesLoaded = True
    End If

    ZoomToolStripMenuItem.Enabled = True
    ' Re-enables every zoom level before the chosen one is disabled below.
    For i = 0 To ZoomToolStripMenuItem.DropDownItems.Count - 1
      ZoomToolStripMenuItem.DropDownItems(i).Enabled = True

    Next

    ' Stores the scale that the Zoom menu handler later compares against to grey out this item.
    currentZoomSize = 1.5
    reSizeObject.resizeForm(currentForm)
    X15ToolStripMenuItem.Enabled = False

  End Sub

  Private Sub X12ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X12ToolStripMenuItem.Click
    Dim i As Integer
    If Not originalSizesLoaded Then
      If reSizeObject Is Nothing Then reSizeObject = New ClassReSize()
      reSizeObject.recordOriginalSizes(Me)
      originalSizesLoaded = True
    End If

    ZoomToolStripMenuItem.Enabled = True
    For i = 0 To ZoomToolStripMenuItem.DropDownItems.Count - 1
      ZoomToolStripMenuItem.DropDownItems(i).Enabled = True

    Next

    currentZoomSize = 1.2
    reSizeObject.resizeForm(currentForm)
    X12ToolStripMenuItem.Enabled = False

  End Sub

  Private Sub X10ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X10ToolStripMenuItem.Click
    Dim i As Integer
    If Not originalSizesLoaded Then
      If reSizeObject Is Nothing Then reSizeObject = New ClassReSize()
      reSizeObject.recordOriginalSizes(Me)
      originalSizesLoaded = True
    End If

    ZoomToolStripMenuItem.Enabled = True
    For i = 0 To ZoomToolStripMenuItem.DropDownItems.Count - 1
      ZoomToolStripMenuItem.DropDownItems(i).Enabled = True

    Next

    currentZoomSize = 1.0
    reSizeObject.resizeForm(currentForm)
    X10ToolStripMenuItem.Enabled = False

  End Sub

  ''' <summary>
  ''' Process.Start opens the PDF with its associated viewer. A missing file or viewer raises an
  ''' error that is shown by the handler below.
  ''' </summary>
  Private Sub UserGuideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserGuideToolStripMenuItem.Click
    Dim fname As String
    Dim objApp As Process
    On Error GoTo userGuideErr
    fname = Application.StartupPath & "\ExamAnalysis-UserGuide.pdf"
    objApp = System.Diagnostics.Process.Start(fname)
    Exit Sub
userGuideErr:
888:
    MsgBox("TopForm: " & Err.Description)
  End Sub

  Private Sub SeeInstallationPathToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeeInstallationPathToolStripMenuItem.Click
    MsgBox("Installation path (useful information for update etc):" & vbCrLf & Application.StartupPath)
  End Sub

  ''' <summary>
  ''' The End statement stops the program at once, without raising the forms' closing events.
  ''' </summary>
  Private Sub QuitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitToolStripMenuItem.Click
    End

  End Sub
End Class
