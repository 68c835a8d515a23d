' Prepares the input side of the analysis form and keeps its controls consistent with the chosen
' data layout. On load it fills the option combos, creates fresh input and output format
' structures and clears the student and item globals. Browsing for a data file records its folder
' and name stem, proposes output file names, and resets the controls so that fetching the input
' format is the only next step. The remaining handlers open the data file in Notepad or the
' startup folder in Explorer, and switch panels and width or decimal combos on and off as the
' input type, data representation or delimiter changes.
#Region "Imports statements"
Imports System
Imports System.IO
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Interaction
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Array

#End Region

Partial Public Class analysisForm
    Inherits System.Windows.Forms.Form

#Region "Variable Declarations"
    ' Strings

    ' Numerics

    ' Controls

#End Region

#Region "Initialize Form"


    Private Sub analysisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' Any runtime error below jumps to Err_Handler. The version comes from the update button's
        ' caption: removing "Version" from "Version 3.1" leaves " 3.1", which Val reads as 3.1. A
        ' caption that starts with other text gives 0.
        On Error GoTo Err_Handler

        'set current version display
        versionNumber = Val(Replace(Me.updateButton.Text, "Version", ""))

        'initialize controls
        Me.IdentifierLCombo.Items.Add("Auto")
        ' Index 0 is "Auto", so for any index n from 1 to 20 the selected identifier length equals
        ' n.
        For i = 1 To 20
            Me.IdentifierLCombo.Items.Add(i)
        Next
        Me.IdentifierLCombo.SelectedIndex = 0

        Me.numOptionsCombo.Items.Add("Auto-detect")
        ' As with the identifier combo, index 0 means auto-detect and index n means n options, up
        ' to 26.
        For i = 1 To 26
            Me.numOptionsCombo.Items.Add(i)
        Next
        Me.numOptionsCombo.SelectedIndex = 0
        Me.dwidthCombo.SelectedIndex = 0

        Me.inputTypeCombo.SelectedIndex = 0
        Me.delimiterCombo.SelectedIndex = 0
        Me.dataRepCombo.SelectedIndex = 0
        ' Indexes 0 to 5 equal that many decimal places, and index 6 is "Explicit".
        For i = 0 To 5
            Me.decCombo.Items.Add(i)
        Next
        Me.decCombo.Items.Add("Explicit")
        Me.decCombo.SelectedIndex = 0

        Me.widthCombo.SelectedIndex = 0

        Me.outCombo.SelectedIndex = 0

        Me.plot1SizeCombo.SelectedIndex = 0
        Me.plotbgColorCombo.SelectedIndex = 0

        ' runFormat.criteria is indexed by runFormat.unequalMode, so the mode must be a valid
        ' index into that array.
        Me.unequalLabel.Text = runFormat.numUnequalGroup & " Gps based on " & runFormat.criteria(runFormat.unequalMode)

        ' New structures replace any left from an earlier file, so no earlier format or results
        ' carry over.
        inputFormat = New ClassData.inputFormatStruct
        output = New ClassData.outputStruct
        outputFormat = New ClassData.outputFormatStruct

        '' set form size
        previousZoomSize = 1.0!
        ' previousZoomSize is fixed at 1, so the form is resized only when currentZoomSize differs
        ' from 1.
        If previousZoomSize = currentZoomSize Then
        Else
            reSizeObject.resizeForm(Me)
        End If

        'initialize globals
        studs = Nothing : items = Nothing

        ' Only a quintiles value of exactly 5 gives the quintile caption; any other value gives
        ' the quartile wording.
        If runFormat.quintiles = 5 Then
            Me.difQuinCheck.Text = "Difficulty Index vs Quintiles of Items"
        Else
            Me.difQuinCheck.Text = "Difficulty Index vs Quartiles of Items"
        End If

        Exit Sub

' Reports the error together with the form and method name, then leaves the Sub.
Err_Handler:   'error handling for file not found
888:    MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)

    End Sub

#End Region

#Region "Browse Directories"

    Private Sub browseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browseButton.Click
        Dim fileName As String
        Dim index As Integer
        Dim file As FileInfo
        Dim directory As IO.DirectoryInfo

        ' Falls back to the examples folder under the startup path when no folder is stored or the
        ' stored folder no longer exists.
        If Len(defaultDirectory) = 0 Then defaultDirectory = Application.StartupPath & "\examples"
        directory = New IO.DirectoryInfo(defaultDirectory)
        If directory.Exists = False Then defaultDirectory = Application.StartupPath & "\examples"

        'Browse for files
        On Error GoTo Err_Handler

        With Me.OpenFileDialog1
            .InitialDirectory = defaultDirectory
            .Multiselect = False
            .FileName = ""
            .Filter = "All Files(*.*)|*.*|Text Files(.txt)|*.txt|Dat Files(.dat)|*.dat|CSV Files(.csv)|*.csv"
        End With

        ' Cancelling leaves the file name, the stem and every control unchanged.
        If Me.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        'set input filename text field
        fileName = Me.OpenFileDialog1.FileName

        Me.inFileNameText.Text = fileName    ' display file name in caption

        '' parse out stem for report; default output directory to directory input file is in
        index = InStrRev(fileName, IO.Path.DirectorySeparatorChar)

        file = New FileInfo(fileName)
        defaultDirectory = file.DirectoryName

        ' The stem is the text after the last separator, cut at its last dot. For example,
        ' "C:\data\exam.v2.txt" gives "exam.v2", and a name with no dot is kept whole.
        fileStem = Mid(fileName, index + 1)
        If InStrRev(fileStem, ".") > 0 Then
            fileStem = Mid(fileStem, 1, InStrRev(fileStem, ".") - 1)
        End If

        ' A new file disables the run, output and specify controls and clears the format text, so
        ' work always restarts from getting the input format.
        Me.getInFormatButton.Enabled = True
        'set control attributes
        Me.changeSelectedButton.Enabled = False
        Me.runButton.Enabled = False
        Me.changePathButton.Enabled = False
        Me.specifyButton.Enabled = False
        Me.unequalLabel.Enabled = False
        Me.readOut1Button.Enabled = False
        Me.readOut2Button.Enabled = False
        Me.inputFormatText.Text = ""
        Me.inputTypeCombo.SelectedIndex = 0
        Me.delimiterCombo.SelectedIndex = 0
        Me.IdentifierLCombo.SelectedIndex = 0
        Me.CheckCriterion.Checked = False

        '' pre-load out directory and default output file names
        Me.outputPath.Text = file.DirectoryName
        ' For the stem "exam" these become "exam-INDB.TXT" and "exam-RPT.rtf" in the input file's
        ' folder.
        Me.OutfileName1.Text = fileStem & "-INDB.TXT"
        Me.OutFileName2.Text = fileStem & "-RPT.rtf"

        ' pass file stem and directory on to the input format
        inputFormat.fileStem = fileStem
        ' The output path box holds the input file's folder at this point, so inputDirectory is
        ' that folder.
        inputFormat.inputDirectory = Me.outputPath.Text

        ' Marks the scores as not yet read for the newly chosen file.
        inputFormat.inputScoresRead = False


        Exit Sub

Err_Handler:   'error handling for file not found
888:    MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)

    End Sub

    Private Sub gotoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gotoButton.Click
        Dim startProcess As System.Diagnostics.Process

        On Error GoTo Err_Handler

        ' Starts Explorer with /root set to the application's startup folder.
        startProcess = New System.Diagnostics.Process
        With startProcess.StartInfo
            .FileName = "explorer.exe"
            .Arguments = "/root," & Application.StartupPath
        End With
        startProcess.Start()


        Exit Sub

Err_Handler:   'error handling for file not found
888:    MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)

    End Sub

#End Region

#Region "BUTTON: Read OriginalDataFile"

    '' SELECT OUTPUT FILE TO BE DISPLAYED
    Private Sub readInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles readInButton.Click
        '' SELECT OUTPUT FILE TO BE DISPLAYED
        Dim startProcess As System.Diagnostics.Process

        On Error GoTo Err_Handler

        ' A blank or whitespace-only file box stops here with a message and starts nothing.
        If Len(Trim(inFileNameText.Text)) = 0 Then
            MsgBox("No input data file on the left selected.")
            Exit Sub
        End If

        startProcess = New System.Diagnostics.Process
        With startProcess.StartInfo
            .FileName = "notepad.exe"
            .Arguments = inFileNameText.Text
            .CreateNoWindow = False
            .WindowStyle = ProcessWindowStyle.Normal
            ' Starting through the shell with ErrorDialog set lets the system show its own dialog
            ' if the process cannot start.
            .UseShellExecute = True
            .ErrorDialog = True     'Allows a message box to pop up.
        End With
        startProcess.Start()

        Exit Sub

Err_Handler:   'error handling for file not found
888:    MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

#End Region

    Private Sub inputTypeCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inputTypeCombo.SelectedIndexChanged
        ' Index 0 is 1s and 0s, 1 is alphas, 2 is continuous, 3 is mixed, and any other index is
        ' cognitive. Branches 0 and 2 do not touch delimiterCombo.Enabled, so it keeps the state
        ' left by the previous selection.
        If Me.inputTypeCombo.SelectedIndex = 0 Then        'discrete 1s and 0s
            Me.dataRepCombo.Enabled = False
            Me.discretePanel.Enabled = False
            Me.continuousPanel.Enabled = False
            Me.specifyButton.Enabled = False
            Me.unequalLabel.Enabled = False
        ElseIf Me.inputTypeCombo.SelectedIndex = 1 Then    'discrete alphas
            Me.dataRepCombo.Enabled = True
            Me.discretePanel.Enabled = True
            Me.continuousPanel.Enabled = False
            Me.specifyButton.Enabled = False
            Me.unequalLabel.Enabled = False
            Me.delimiterCombo.Enabled = True

        ElseIf Me.inputTypeCombo.SelectedIndex = 2 Then    'continuous
            Me.discretePanel.Enabled = False
            Me.continuousPanel.Enabled = True
            Me.specifyButton.Enabled = True
            Me.unequalLabel.Enabled = True
            Me.delimiterCombo.Enabled = True
        ElseIf Me.inputTypeCombo.SelectedIndex = 3 Then    'mixed
            ' If this changes the index, dataRepCombo's handler runs and resets the data width to
            ' its first entry and disables it.
            Me.dataRepCombo.SelectedIndex = 0           'force to alphas for now
            Me.dataRepCombo.Enabled = False
            Me.discretePanel.Enabled = True
            Me.continuousPanel.Enabled = True
            Me.specifyButton.Enabled = True
            Me.unequalLabel.Enabled = True
            Me.delimiterCombo.Enabled = True
        Else      'cognitive
            Me.discretePanel.Enabled = False
            Me.continuousPanel.Enabled = False
            Me.specifyButton.Enabled = True      'force setting dimensions
            Me.unequalLabel.Enabled = True
            ' If the index changes, delimiterCombo's handler runs and disables the width, data
            ' width and decimal combos.
            Me.delimiterCombo.SelectedIndex = 1
            Me.delimiterCombo.Enabled = False
        End If
    End Sub

    Private Sub dataRepCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dataRepCombo.SelectedIndexChanged
        ' Alphas occupy one position, so the data width is held at its first entry and locked.
        If Me.dataRepCombo.SelectedIndex = 0 Then       'alphas must be one place
            Me.dwidthCombo.SelectedIndex = 0
            Me.dwidthCombo.Enabled = False
        Else
            Me.dwidthCombo.Enabled = True
        End If

    End Sub

    Private Sub delimiterCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delimiterCombo.SelectedIndexChanged
        ' Only the blank delimiter needs the data width, field width and decimal combos. Any other
        ' delimiter disables all three.
        If Me.delimiterCombo.SelectedIndex = 0 Then       'blank
            Me.dwidthCombo.Enabled = True
            Me.widthCombo.Enabled = True
            Me.decCombo.Enabled = True
        Else
            Me.dwidthCombo.Enabled = False
            Me.widthCombo.Enabled = False
            Me.decCombo.Enabled = False
        End If

    End Sub
End Class
