''' <summary>
''' Exports the loaded student data to a comma- or bar-delimited text file and can open the result
''' in Notepad. On load, the form fills the folder and file name from inputFormat and enables the
''' export panel only when studs holds at least one entry. The choice in rawCombo controls whether
''' optionCombo can be used, and which per-student array the export writes: answers, unweighted
''' scores or weighted scores. The export writes "!" header lines describing the settings, then one
''' line per student. Closing the form returns to the main form by clicking its menu item.
''' </summary>
Public Class otherToolsForm
    ' Export Other Tools
    Dim path As String
    
    Public Sub setPath(ByVal _path As String)
        path = _path
    End Sub

    Private Sub otherToolsForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        On Error GoTo 888
        ' The later studs check overrides this one, so the panel is enabled whenever studs has
        ' entries, even with an empty input directory.
        If Len(inputFormat.inputDirectory) = 0 Then
            exportPanel.Enabled = False
            inputDataLabel.Text = "No Input data read in. (Data read in after Step 4)"
        End If

        pathText.Text = inputFormat.inputDirectory
        ' A file stem of "exam1" gives the default name "exam1-OUT.txt".
        exportFN.Text = inputFormat.fileStem + "-OUT.txt"

        rawCombo.SelectedIndex = 0
        If studs Is Nothing Then
            exportPanel.Enabled = False
            inputDataLabel.Text = "No Input data read in. (Data read in after Step 4)"
        Else
            If studs.Count < 1 Then
                exportPanel.Enabled = False
                inputDataLabel.Text = "No Input data read in. (Data read in after Step 4)"
            Else
                exportPanel.Enabled = True
                inputDataLabel.Text = "Input data: " + inputFormat.fileStem
            End If
        End If

        delimiterCombo.SelectedIndex = 0
        optionCombo.SelectedIndex = 0

        If inputFormat.criterionScore Then
            criteriaCheck.Visible = True

        End If

        If inputFormat.weightsOn Then
            ' The added item becomes index 2, and the export checks Items.Count > 2 to tell
            ' whether weights exist.
            rawCombo.Items.Add("Raw data (weighted)")
        End If

        rawCombo.SelectedIndex = 1
        'Resize objects when form first Load
        previousZoomSize = 1
        ' Resizing happens only when the current zoom differs from the base size of 1 set just
        ' above.
        If previousZoomSize <> currentZoomSize Then
            reSizeObject.resizeForm(Me)
        End If
        Exit Sub
888:
        ' Any runtime error ends here and reports the form name, the method name and the error
        ' text.
        MsgBox(Me.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name + "::" + Err.Description)
    End Sub

    Private Sub changePathButton_Click(sender As Object, e As EventArgs) Handles changePathButton.Click
        On Error GoTo 888
        FolderBrowserDialog1.SelectedPath = pathText.Text
        FolderBrowserDialog1.ShowDialog()
        ' This only skips an empty path; otherwise the folder box takes whatever the dialog ends
        ' with.
        If Len(FolderBrowserDialog1.SelectedPath) > 0 Then
            pathText.Text = FolderBrowserDialog1.SelectedPath
        End If
        Exit Sub
888:
        MsgBox(Me.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name + "::" + Err.Description)
    End Sub

    Private Sub rawCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rawCombo.SelectedIndexChanged
        ' Raw answers carry no totals, so the option is forced to index 1 (no totals) and locked.
        If rawCombo.SelectedIndex = 0 Then
            optionCombo.SelectedIndex = 1
            optionCombo.Enabled = False
        Else
            optionCombo.Enabled = True
        End If
    End Sub

    Private Sub exportButton_Click(sender As Object, e As EventArgs) Handles exportButton.Click
        Dim outputString As String = ""
        Dim delimString As String = ","
        Dim outFS As IO.StreamWriter
        Dim pathString As String
        Dim h As Integer
        Dim i As Integer
        Dim proh() As Char
        On Error GoTo 888

        ' The name is trimmed before the checks, so a name of only spaces fails the empty-name
        ' test.
        exportFN.Text = Trim(exportFN.Text)
        ' These are the characters Windows forbids in file names.
        proh = {"/"c, "\"c, ":"c, "*"c, "?"c, "<"c, ">"c, "|"c, """"c}
        For h = 0 To UBound(proh)
            If InStr(exportFN.Text, proh(h)) > 0 Then
                MsgBox("File name cannot use / \ : * ? < > | """)
                Exit Sub
            End If
        Next
        If Len(exportFN.Text) < 1 Then
            MsgBox("Please enter output file name.")
            Exit Sub
        End If
        pathString = pathText.Text + "\" + exportFN.Text
        If System.IO.File.Exists(pathString) Then
            temInteger = MsgBox("File already existed. Overwrite ? ", vbYesNo)
            ' Answering No leaves the existing file untouched.
            If temInteger = vbNo Then
                Exit Sub
            End If
        End If

        ' False means an existing file is overwritten rather than appended to.
        outFS = New System.IO.StreamWriter(pathString, False)
        If delimiterCombo.SelectedIndex = 0 Then
            delimString = ","
        Else
            delimString = "|"
        End If
        If Len(inputFormat.examName) > 0 Then
            outFS.WriteLine("! Exam-name: " + inputFormat.examName)
        End If
        If Len(inputFormat.iDString) > 0 Then
            outFS.WriteLine("! IDS: " + inputFormat.iDString)
        End If

        If Len(inputFormat.wtString) > 0 Then
            outFS.WriteLine("! Weights: " + inputFormat.wtString)
        Else
            ' When wtString is empty, a line saying that each item counts as one mark is written
            ' instead.
            outFS.WriteLine("! No Weights applied: default 1 mark as full mark for each item")
        End If

        If rawCombo.SelectedIndex = 0 Then
            outFS.WriteLine("! Original answer/scores in order of student total scores")
        ElseIf rawCombo.SelectedIndex = 1 Then
            outFS.WriteLine("! Scores in order of student total scores")
            If rawCombo.Items.Count > 2 Then
                outFS.WriteLine("! Weights not applied in the scores")
            End If

        ElseIf rawCombo.SelectedIndex = 2 Then
            outFS.WriteLine("! Weighted scores in order of student total scores")

        End If
        If optionCombo.SelectedIndex = 0 Then
            outFS.WriteLine("! include total scores ")
        End If
        If criteriaCheck.Checked Then
            outFS.WriteLine("! include criterion scores #xx")
        End If

        If rawCombo.SelectedIndex = 0 Then
            ' The header row starts with spaces as wide as the identifier column. With width 3,
            ' delimiter 0, a comma and answers {"A","B"}, it becomes "    A,B". With a nonzero
            ' delimiter it becomes "   ,A,B".
            outputString = StrDup(inputFormat.identiferLength, " ")
            For i = 0 To UBound(inputFormat.answers)
                If (i = 0) And (inputFormat.delimiter = 0) Then
                    If Len(outputString) > 0 Then
                        outputString = outputString + " "
                    End If
                Else
                    outputString = outputString + delimString
                End If
                outputString = outputString + inputFormat.answers(i)

            Next
            outFS.WriteLine(outputString)
            outputString = ""
            For i = 0 To studs.Count - 1
                ' Each line starts with the student ID. The delimiter is added only when the line
                ' is already non-empty, so an empty ID gives no leading delimiter.
                outputString = studs(i).stId

                For j = 0 To inputFormat.nItems - 1
                    If Len(outputString) > 0 Then

                        outputString = outputString + delimString
                    End If
                    outputString = outputString + studs(i).rawAnswers(j)
                Next
                ' The criterion score is added after "#" with no delimiter, for example
                ' "S01,A,C#12".
                If criteriaCheck.Checked Then outputString = outputString & "#" & studs(i).criterionScore
                outFS.WriteLine(outputString)
            Next

        ElseIf rawCombo.SelectedIndex = 1 Then
            ' raw score
            For i = 0 To studs.Count - 1
                outputString = studs(i).stId
                For j = 0 To inputFormat.nItems - 1
                    If Len(outputString) > 0 Then
                        outputString = outputString + delimString
                    End If

                    ' Index 1 writes the unweighted item scores, and index 2 below writes the
                    ' weighted ones. Each takes its total from the matching total field, passed
                    ' through roundup.
                    outputString = outputString & studs(i).rawScoresUnweight(j)
                Next
                If optionCombo.SelectedIndex = 0 Then
                    ' include total score
                    outputString = outputString & delimString & roundup(studs(i).rawTotalScoreUnweight)
                End If
                If criteriaCheck.Checked Then outputString = outputString & "#" & studs(i).criterionScore

                outFS.WriteLine(outputString)
            Next
        ElseIf rawCombo.SelectedIndex = 2 Then
            For i = 0 To studs.Count - 1
                outputString = studs(i).stId
                For j = 0 To inputFormat.nItems - 1
                    If Len(outputString) > 0 Then
                        outputString = outputString + delimString
                    End If

                    outputString = outputString & studs(i).rawScores(j)
                Next
                If optionCombo.SelectedIndex = 0 Then
                    ' include total score
                    outputString = outputString & delimString & roundup(studs(i).rawTotalScore)
                End If
                If criteriaCheck.Checked Then outputString = outputString & "#" & studs(i).criterionScore

                outFS.WriteLine(outputString)
            Next

        End If
        ' The writer must be closed before the success message so that the file is flushed.
        outFS.Close()
        MsgBox("Export finished.")
        Exit Sub
888:
        ' outFS is Nothing when the error happens before the writer is created. Otherwise closing
        ' it here releases the file handle.
        If Not outFS Is Nothing Then outFS.Close()
        MsgBox(Me.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name + "::" + Err.Description)
    End Sub

    Private Sub readOutButton_Click(sender As Object, e As EventArgs) Handles readOutButton.Click
        Dim temName As String
        On Error GoTo 888
        ' The path comes from the current text boxes, so it points to whatever name is showing,
        ' not necessarily the last file exported.
        temName = pathText.Text + "\" + exportFN.Text
        If Len(Trim(temName)) = 0 Then
            MsgBox("No output file found.")
            Exit Sub
        End If
        If Not System.IO.File.Exists(temName) Then
            MsgBox("File: " + temName + " Not found.")
            Exit Sub
        End If
        Dim temProcess As System.Diagnostics.Process = New System.Diagnostics.Process()
        With temProcess.StartInfo
            .FileName = "notepad.exe"
            .Arguments = temName
            .CreateNoWindow = False
            .WindowStyle = ProcessWindowStyle.Normal
            ' The process starts through the shell; ErrorDialog makes Windows show a message if
            ' Notepad cannot be launched.
            .UseShellExecute = True
            .ErrorDialog = True
        End With
        temProcess.Start()

        Exit Sub
888:
        MsgBox(Me.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name + "::" + Err.Description)
    End Sub

    Private Sub exitButton_Click(sender As Object, e As EventArgs) Handles exitButton.Click
        Me.Close()

        ' After this form closes, clicking the main form's menu item returns the user to the exam
        ' analysis view.
        topForm.ExamAnalysisToolStripMenuItem.PerformClick()
    End Sub
End Class
