' Code-behind for the analysis screen: button handlers open the parameter, group and IRT dialogs,
' choose the output folder and open finished output files, and readScores loads the student
' response file into the shared items, studs, inputFormat and output state. readScores takes its
' layout from the form's combo boxes and the item settings made beforehand, checks each record and
' converts every answer into weighted, unweighted and percentage scores. step4Reset then sizes the
' per-item quintile and group arrays from runFormat and zeroes the student totals. It needs
' readScores to have set numStudents first, because it clears only that many student records.
Imports System.IO
Partial Public Class analysisForm
    Inherits System.Windows.Forms.Form

    Private Sub changeRunButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles changeRunButton.Click
        On Error GoTo err_handler
        changeParameterForm.ShowDialog()
        ' The dialog may have changed the quintile count, so the check box caption is rebuilt
        ' after it closes; any value other than 5 is labelled as quartiles.
        If runFormat.quintiles = 5 Then
            difQuinCheck.Text = "Difficulty Index vs Quintiles of Items"
        Else
            difQuinCheck.Text = "Difficulty Index vs Quartiles of Items"
        End If
        ' The group label is refreshed from runFormat only while runFormat.unequal is False.
        If runFormat.unequal = False Then unequalLabel.Text = runFormat.numUnequalGroup & " Gps based on " & runFormat.criteria(runFormat.unequalMode)
        Exit Sub
err_handler:
888:    MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

    Private Sub specifyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles specifyButton.Click
        On Error GoTo err_handler
        unequalForm.ShowDialog()
        ' The label is rebuilt after the dialog, e.g. "3 Gps based on: " followed by the criteria
        ' entry picked by unequalMode.
        unequalLabel.Text = runFormat.numUnequalGroup & " Gps based on: " & runFormat.criteria(runFormat.unequalMode)
        Exit Sub
err_handler:
888:    MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

    Private Sub changePathButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles changePathButton.Click
        ' The browser opens on the current output folder, so closing it without a new choice
        ' leaves that folder selected.
        FolderBrowserDialog1.SelectedPath = outputPath.Text
        FolderBrowserDialog1.ShowDialog()
        ' An empty selection leaves the output path as it was.
        If Len(FolderBrowserDialog1.SelectedPath) > 0 Then outputPath.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    ' The read-only path boxes act as their buttons; Change Path only while it is enabled.
    Private Sub inFileNameText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inFileNameText.Click
        Call browseButton_Click(sender, e)
    End Sub

    Private Sub outputPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outputPath.Click
        If changePathButton.Enabled Then Call changePathButton_Click(sender, e)
    End Sub

    Private Sub readOut1Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles readOut1Button.Click
        ' The text output opens in Notepad and the second output in Word, each through readOutput.
        Call readOutput("notepad.exe", OutfileName1.Text)
    End Sub

    Private Sub readOut2Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles readOut2Button.Click
        Call readOutput("winword.exe", OutFileName2.Text)
    End Sub

    ''' <summary>
    ''' Opens an output file of the run in the given program, as the export screen's read button does.
    ''' </summary>
    Private Sub readOutput(ByVal program As String, ByVal fileName As String)
        Dim temName As String
        Dim startProcess As System.Diagnostics.Process
        On Error GoTo err_handler
        ' The file name is joined to the output folder shown on the form, so a changed path makes
        ' earlier output unfindable.
        temName = outputPath.Text & "\" & fileName
        ' A missing file gets a message, not a start attempt, so the program is never launched
        ' with a bad argument.
        If Not IO.File.Exists(temName) Then
            MsgBox("File: " & temName & " Not found.")
            Exit Sub
        End If
        startProcess = New System.Diagnostics.Process
        With startProcess.StartInfo
            .FileName = program
            .Arguments = temName
            ' Shell execution resolves the program name through the system.
            .UseShellExecute = True
            .ErrorDialog = True     'Allows a message box to pop up.
        End With
        startProcess.Start()
        Exit Sub
err_handler:
888:    MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

    Private Sub exitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exitButton.Click
        End
    End Sub

    Private Sub updateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updateButton.Click
        ' The version number is shown with one decimal place, e.g. 2 shows as 2.0.
        MsgBox("Exam Analysis Version " & Format(versionNumber, "0.0") & vbCrLf & "Updates are at WelnoTo.com/examAnalysis")
    End Sub

    ' IRT screen; the button stays hidden as the designer sets it.
    Private Sub irtButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles irtButton.Click
        On Error GoTo err_handler
        ' Any error from the dialog is reported in a message box instead of ending the program.
        irtForm.ShowDialog()
        Exit Sub
err_handler:
888:    MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

    ''' <summary>
    ''' Reads every student record from inputFileName into studs and scores it per item, and returns
    ''' True only when the whole file parses, the evaluation limit is not hit and at least 5
    ''' students were read. On any failure it shows a message and returns False, and the studs added
    ''' before the failing record stay in the list.
    ''' </summary>
    Public Function readScores() As Boolean
        On Error GoTo err_handler
        Dim i, j, w, n As Integer
        Dim ident As String
        Dim inch As String
        Dim arr() As String
        ReDim arr(0)
        Dim record_ As String
        Dim chopped() As String
        Dim eof_ As Boolean
        Dim lineCtr As Integer
        ' The file layout is taken from the combo boxes at call time; Val gives 0 for a blank
        ' width.
        inputFormat.delimiter = delimiterCombo.SelectedIndex
        inputFormat.cWidth = Val(widthCombo.Text)
        inputFormat.dPlace = decCombo.SelectedIndex
        inputFormat.dWidth = Val(dwidthCombo.Text)
        ' The count and each item's missing-answer tally restart at zero, so a second read does
        ' not add to the first.
        inputFormat.numStudents = 0
        For i = 0 To inputFormat.nItems - 1
            item = items(i)
            item.numNA = 0
            items(i) = item
        Next
        ' Only items with onFlag above 0 add to this total, which is the denominator for every
        ' percentageScores value below.
        output.rawWeightedTotal = 0
        For i = 0 To items.Count - 1
            If items(i).onFlag > 0 Then output.rawWeightedTotal = output.rawWeightedTotal + items(i).weight
        Next
        ' When a number of options is chosen, every item's maxChoice is set to it, and the read
        ' stops if an item already allows more choices.
        If numOptionsCombo.SelectedIndex > 0 Then
            For i = 0 To inputFormat.nItems - 1
                item = items(i)
                If item.maxChoice > Val(numOptionsCombo.Text) Then
                    MsgBox("Error in specifying max. choice. Value larger than max selected.")
                    Return False
                Else
                    item.maxChoice = Val(numOptionsCombo.Text)
                End If
                items(i) = item
            Next
        End If
        If Len(inputFileName) = 0 Then
            MsgBox("No input data file")
            Return False
        End If

        ' The reader is held in a shared field so every exit path can close it.
        fileReader = New StreamReader(inputFileName)

        eof_ = False
        lineCtr = 0
        ' Header pass. It skips blank lines, lines containing "WTS", "EXAM-NAME" or "IDS "
        ' anywhere (case-insensitive), and lines starting with "!". The first line that matches
        ' none of these is read and ends the loop, so record parsing begins on the line after it.
        Do While fileReader.EndOfStream = False And eof_ = False
            record_ = fileReader.ReadLine
            lineCtr = lineCtr + 1
            If Len(Trim(record_)) > 0 Then
                If InStr(1, UCase(record_), "WTS") = 0 And InStr(1, UCase(record_), "EXAM-NAME") = 0 And InStr(1, UCase(record_), "IDS ") = 0 And InStr(1, record_, "!") <> 1 Then eof_ = True
            End If
        Loop
        ' Record pass: each remaining non-blank line that does not start with "!" is one student.
        Do While fileReader.EndOfStream = False
            lineCtr = lineCtr + 1
            record_ = fileReader.ReadLine
            If Len(Trim(record_)) > 0 And InStr(1, record_, "!") <> 1 Then
                ident = ""
                ' In fixed-width files the id is the whole identifier field; with delimiters its
                ' last character is left out of the id.
                If inputFormat.identiferLength > 0 Then
                    If inputFormat.delimiter = 0 Then
                        ident = Mid(record_, 1, inputFormat.identiferLength)
                    Else
                        ident = Mid(record_, 1, inputFormat.identiferLength - 1)
                    End If
                End If
                ' The answers start after the identifier field; with an identifier length of 0 the
                ' whole line is kept.
                record_ = Mid(record_, inputFormat.identiferLength + 1)

                ' Fixed-width records shorter than expectedLength cannot be cut into items, so the
                ' read stops here.
                If inputFormat.delimiter = 0 And Len(record_) < inputFormat.expectedLength Then
                    MsgBox("Input data error (without delimiter, record length shorter than expected) at Line: " & lineCtr)
                    fileReader.Close()
                    Return False
                End If

                inputFormat.numStudents = inputFormat.numStudents + 1
                stud = New studStruct
                ' Each score array has one slot per item, indexed like items.
                ReDim stud.rawScores(inputFormat.nItems - 1)
                ReDim stud.rawAnswers(inputFormat.nItems - 1)
                ReDim stud.rawScoresUnweight(inputFormat.nItems - 1)
                ReDim stud.percentageScores(inputFormat.nItems - 1)
                ReDim stud.itemPercentScores(inputFormat.nItems - 1)
                stud.stId = ident
                If inputFormat.criterionScore = True Then
                    ' Only the end is trimmed: a blank first answer is a valid missing answer.
                    record_ = RTrim(record_)
                    ' Exactly one "#" is required: "AB C#85" gives answers "AB C" and a criterion
                    ' score of 85.
                    chopped = Split(record_, "#")
                    If UBound(chopped) <> 1 Then
                        MsgBox("Criterion score delimited by # expected at line:" & lineCtr)
                        fileReader.Close()
                        Return False
                    End If
                    record_ = chopped(0)
                    If IsNumeric(chopped(1)) = False Then
                        MsgBox("Numeric criterion score expected at line:" & lineCtr)
                        fileReader.Close()
                        Return False
                    End If

                    stud.criterionScore = Val(chopped(1))
                End If

                ' Fixed-width slicing: items of type 1 take cWidth characters and the others
                ' dWidth, e.g. widths 1, 2, 1 cut "A12B" into "A", "12", "B"; slicing stops at the
                ' end of the record or after nItems fields.
                If inputFormat.delimiter = 0 Then
                    w = 0
                    j = 0
                    Do While w <= Len(record_) - 1 And j <= inputFormat.nItems - 1
                        ReDim Preserve arr(j)
                        If items(j).itemType = 1 Then
                            n = inputFormat.cWidth
                        Else
                            n = inputFormat.dWidth
                        End If
                        inch = Mid(record_, w + 1, n)
                        arr(j) = inch
                        w = w + n
                        j = j + 1
                    Loop
                Else
                    If inputFormat.delimiter = 1 Then
                        arr = Split(record_, ",")
                    Else
                        If inputFormat.delimiter = 2 Then arr = Split(record_, "|")
                    End If
                End If

                ' Delimited records must split into exactly expectedArraySize fields, otherwise
                ' the record number is reported.
                If inputFormat.delimiter > 0 And (UBound(arr) + 1) <> inputFormat.expectedArraySize Then
                    MsgBox("Error in Input data record with delimiters at record:" & inputFormat.numStudents)
                    fileReader.Close()
                    Return False
                End If

                For j = 0 To inputFormat.nItems - 1
                    arr(j) = UCase(arr(j))
                    ' An empty field cannot be told apart from a missing column, so missing
                    ' answers must be a space or a symbol.
                    If Len(arr(j)) = 0 Then
                        MsgBox("Error:Null value detected in data record:" & inputFormat.numStudents & vbCrLf & "Missing data need to be represented by a nonalphanumeric character or a space.")
                        fileReader.Close()
                        Return False
                    End If
                    item = items(j)
                    ' Numeric scoring is used for type 1 items, and for type 0 items when the
                    ' fifth input type is selected; other items are marked against the key.
                    If items(j).itemType = 1 Or (items(j).itemType = 0 And inputTypeCombo.SelectedIndex = 4) Then
                        ' A non-numeric entry counts as not answered and scores 0.
                        If IsNumeric(arr(j)) Then
                            If Val(arr(j)) > items(j).fullRawScore Then
                                MsgBox("Raw score greater than full score detected at record:" & inputFormat.numStudents & ", Item:" & j + 1)
                                fileReader.Close()
                                Return False
                            End If
                            ' Dichotomous items accept only 0 or 1.
                            If items(j).itemType = 0 And (Val(arr(j)) < 0 Or Val(arr(j)) > 1) Then
                                MsgBox("Raw score = 1 or 0 expected for dichotomous scores at record:" & inputFormat.numStudents & ", Item:" & j + 1)
                                fileReader.Close()
                                Return False
                            End If
                            ' With a raw 3, fullRawScore 4, weight 2 and a weighted total of 10:
                            ' unweighted 0.75, weighted 1.5, item percent 75 and total percent 15.
                            stud.rawScoresUnweight(j) = Val(arr(j)) / items(j).fullRawScore
                            stud.rawScores(j) = (Val(arr(j)) / items(j).fullRawScore) * items(j).weight
                            stud.itemPercentScores(j) = (stud.rawScores(j) / items(j).weight) * 100
                            stud.percentageScores(j) = (stud.rawScores(j) / output.rawWeightedTotal) * 100
                        Else
                            stud.rawScores(j) = 0
                            item.numNA = item.numNA + 1
                        End If
                        stud.rawAnswers(j) = arr(j)
                    Else
                        ' The key comparison is exact after upper-casing, so "b" matches a key of
                        ' "B" but " B" does not.
                        stud.rawAnswers(j) = arr(j)
                        If items(j).correctAnswer = arr(j) Then
                            stud.rawScores(j) = 1 * items(j).weight
                            stud.rawScoresUnweight(j) = 1
                        Else
                            stud.rawScores(j) = 0
                            stud.rawScoresUnweight(j) = 0
                        End If
                        stud.itemPercentScores(j) = (stud.rawScores(j) / items(j).weight) * 100
                        stud.percentageScores(j) = (stud.rawScores(j) / output.rawWeightedTotal) * 100

                        ' Letter answers raise maxChoice to their alphabet position, e.g. "C"
                        ' gives 67 - 64 = 3; numeric answers raise it to their value; anything
                        ' else is counted as not answered.
                        If arr(j) >= "A" And arr(j) <= "Z" Then
                            If item.maxChoice < Asc(arr(j)) - 64 Then item.maxChoice = Asc(arr(j)) - 64
                        Else
                            If IsNumeric(arr(j)) Then
                                If items(j).maxChoice < Val(arr(j)) Then item.maxChoice = Val(arr(j))
                            Else
                                item.numNA = item.numNA + 1
                            End If
                        End If

                    End If
                    ' The item, with its updated missing count and maxChoice, is written back to
                    ' the shared list.
                    items(j) = item
                Next
                studs.Add(stud)
            End If
        Loop
        fileReader.Close()
        ' The evaluation copy rejects a file whose record count reaches maxRecord.
        If evaluationCopy = True Then
            If inputFormat.numStudents >= maxRecord Then
                MsgBox("Evaluation copy has limitation of " & maxRecord & " records.. Sorry.")
                Return False
            End If
        End If

        ' Files with fewer than 5 records are rejected after they are read.
        If inputFormat.numStudents < 5 Then
            MsgBox("Minimum of 5 student records required for analysis.")
            Return False
        End If
        ' This flag is set only on success, after every record has passed its checks.
        inputFormat.inputScoresRead = True
        Return True
err_handler:
888:    MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)
        fileReader.Close()
        Return False
    End Function

    ''' <summary>
    ''' Prepares a new analysis run: the per-item quintile and group arrays are resized to the
    ''' counts in runFormat, every student total is zeroed and the output arrays are redimensioned,
    ''' which clears any earlier results. Run it after readScores and after any change to quintiles
    ''' or numUnequalGroup, because the arrays take their sizes from those values.
    ''' </summary>
    Private Sub step4Reset()
        Dim i, j As Integer
        'set all item and studs statistics to zero
        For i = 0 To inputFormat.nItems - 1
            item = items(i)
            ' Each quintile array gets one slot per quintile, e.g. quintiles = 4 gives indexes 0
            ' to 3.
            ReDim item.quintDifs(runFormat.quintiles - 1)
            ReDim item.quintileUppers(runFormat.quintiles - 1)
            ReDim item.quintileOnFlags(runFormat.quintiles - 1)
            ReDim item.testScoreMean(runFormat.quintiles - 1)

            ' The group arrays follow the current unequal-group count.
            ReDim item.groupUpperBounds(runFormat.numUnequalGroup - 1)
            ReDim item.groupTestScoreMean(runFormat.numUnequalGroup - 1)
            ReDim item.groupOnFlags(runFormat.numUnequalGroup - 1)

            items(i) = item
        Next

        ' Only the summed totals and final scores are cleared; the per-item scores from readScores
        ' stay.
        For j = 0 To inputFormat.numStudents - 1
            studs(j).percentTotalScore = 0
            studs(j).rawTotalScore = 0
            studs(j).rawTotalScoreUnweight = 0
            studs(j).rawTotalScoreUnweightCon = 0
            studs(j).rawTotalScoreUnweightDis = 0
            studs(j).aFinalScore = 0
            studs(j).bFinalScore = 0
        Next
        ' Each item gets 27 answer-count slots, indexes 0 to 26.
        ReDim output.totalAnswerStat(inputFormat.nItems - 1, 26)
        ReDim output.studRanks(inputFormat.numStudents - 1)
        ReDim output.topTemIntegers(26)
        ReDim output.quintiles(inputFormat.nItems - 1, runFormat.quintiles - 1)
        ReDim output.topQuintiles(inputFormat.nItems - 1, runFormat.quintiles - 1)
        ReDim output.middleQuintiles(inputFormat.nItems - 1, runFormat.quintiles - 1)
        ReDim output.bottomQuintiles(inputFormat.nItems - 1, runFormat.quintiles - 1)
        ReDim output.testQuintiles(inputFormat.nItems - 1, runFormat.quintiles - 1)
        ReDim output.topTierNA(inputFormat.nItems - 1)
        ReDim output.middleTierNA(inputFormat.nItems - 1)
        ReDim output.bottomTierNA(inputFormat.nItems - 1)

        ' The group tables have one row per item and one column per unequal group.
        ReDim output.groups(inputFormat.nItems - 1, runFormat.numUnequalGroup - 1)
        ReDim output.topTGroups(inputFormat.nItems - 1, runFormat.numUnequalGroup - 1)
        ReDim output.middleTGroups(inputFormat.nItems - 1, runFormat.numUnequalGroup - 1)
        ReDim output.bottomTGroups(inputFormat.nItems - 1, runFormat.numUnequalGroup - 1)
        ReDim output.testGroups(inputFormat.nItems - 1, runFormat.numUnequalGroup - 1)

    End Sub
End Class
