' Reads the chosen score file's header lines, answer line and first data record. From these it
' builds the shared inputFormat, the items list and the runFormat analysis settings, then enables
' the later steps on the form. getInFormatButton_Click must run first. It rebuilds items and sets
' inputFormat.formatString, the text that changeSelectedButton_Click later extends with the list
' of skipped items. Both handlers clear inputFormat.inputScoresRead, so the scores are read again
' after any format change.
Imports System.IO
Partial Public Class analysisForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each validation failure shows a message and exits early. Runtime errors jump to ErrorMsg,
    ''' and Err 9 (subscript out of range) gets an extra hint about the continuous width.
    ''' </summary>
    Private Sub getInFormatButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles getInFormatButton.Click

        Dim tempDataLine As String = ""
        Dim firstDataLine As String = ""
        Dim tempArray() As String
        Dim dataArray() As String
        Dim weightsArray() As String
        Dim idArray() As String
        Dim answerLine As String
        Dim tempInputDirectory, tempFileStem As String
        Dim isDataStart As Boolean
        Dim weightsString As String = ""
        Dim numStartBlanksAnswerline As Integer
        Dim i, fileSize, k, n, width As Integer
        Dim numWeightsFound As Single
        On Error GoTo ErrorMsg
        ReDim tempArray(0)
        If (Len(inFileNameText.Text) = 0) Then
            MsgBox("No input data file detected.")
            Exit Sub
        End If

        ' fileStem and inputDirectory are saved and restored because the struct is rebuilt; every
        ' other format field starts from its default on each click.
        tempFileStem = inputFormat.fileStem
        tempInputDirectory = inputFormat.inputDirectory
        inputFormat = New ClassData.inputFormatStruct
        inputFormat.fileStem = tempFileStem
        inputFormat.inputDirectory = tempInputDirectory
        inputFormat.weightsOn = False
        inputFormat.identiferLength = 0
        inputFormat.ignoreString = ""
        inputFileName = inFileNameText.Text
        outputFormat = New ClassData.outputFormatStruct
        output = New ClassData.outputStruct
        ' Delimiter index 0 is fixed columns and 1 to 3 are comma, pipe and tab. Identifier index
        ' 1 to 26 fixes a length, and 27 means no identifier, so a fixed length is refused once a
        ' delimiter is chosen.
        If ((delimiterCombo.SelectedIndex > 0) And (IdentifierLCombo.SelectedIndex > 0 And IdentifierLCombo.SelectedIndex < 27)) Then
            MsgBox("If delimiters are used, the identifier must either be 'Absent' or 'its length be Autodetected.'Please see examples.")
            Exit Sub
        End If
        If (inputTypeCombo.SelectedIndex = 0) Then
            MsgBox("Please selected 'Input Data Type' .")
            Exit Sub
        End If

        items = New List(Of ClassData.itemStruct)
        fileReader = New StreamReader(inputFileName)
        isDataStart = False
        fileSize = 0
        ' Header scan: blank lines are skipped, and lines containing WTS, EXAM-NAME or "IDS ", or
        ' starting with "!", are headers or comments. The first other line ends the loop as the
        ' answer line.
        Do Until (fileReader.EndOfStream() = True Or isDataStart)
            tempDataLine = fileReader.ReadLine()
            If (Len(Trim(tempDataLine)) > 0) Then
                fileSize += 1
                ' Because the test uses "contains", a line such as "!note" or one with "wts" in
                ' the middle is silently ignored, since none of the inner "starts with" checks
                ' match it.
                If (InStr(1, UCase(tempDataLine), "WTS") = 0 And InStr(1, UCase(tempDataLine), "EXAM-NAME") = 0 And InStr(1, UCase(tempDataLine), "IDS ") = 0 And InStr(1, tempDataLine, "!") <> 1) Then 'ignore comment
                    isDataStart = True
                    inputFormat.answerString = tempDataLine
                    If Len(inputFormat.answerString) = 0 Then
                        MsgBox("Answer Line empty. ")
                        fileReader.Close()
                        Exit Sub

                    Else
                        ' The record right after the answer line is read here only to check the
                        ' identifier and criterion layout; the scores themselves are read later.
                        firstDataLine = fileReader.ReadLine()
                        If Len(Trim(firstDataLine)) = 0 Then
                            MsgBox("No data or 1st data record must follow answer line.")
                            fileReader.Close()
                            Exit Sub
                        End If
                    End If

                Else
                    If (InStr(1, UCase(tempDataLine), "WTS ") = 1) Then
                        inputFormat.weightsOn = True
                        ' The "WTS " prefix is cut by Mid from character 4, so for "WTS 1,2,1" the
                        ' weights string becomes "1,2,1" after Trim.
                        weightsString = Trim(Mid(tempDataLine, 4))
                        If (Len(weightsString) = 0) Then
                            MsgBox("Wt. String empty. ")
                            fileReader.Close()
                            Exit Sub
                        Else
                            inputFormat.wtString = weightsString
                        End If
                    Else
                        If (InStr(1, UCase(tempDataLine), "EXAM-NAME") = 1) Then
                            inputFormat.examName = Trim(Mid(tempDataLine, 10))
                            If Len(inputFormat.examName) = 0 Then
                                MsgBox("EXMA-NAME empty. ")
                                fileReader.Close()
                                Exit Sub
                            End If
                        Else
                            If (InStr(1, UCase(tempDataLine), "IDS ") = 1) Then
                                inputFormat.iDsOn = True
                                inputFormat.iDString = Trim(Mid(tempDataLine, 4))
                                If (Len(inputFormat.iDString) = 0) Then
                                    MsgBox("IDS string empty. ")
                                    fileReader.Close()
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Loop

        fileReader.Close()
        ' fileSize counts only the non-blank lines up to and including the answer line, so zero
        ' means the file held nothing but blank lines.
        If fileSize = 0 Then
            MsgBox("File has no data. ")
            Exit Sub
        End If

        inputFormat.delimiter = delimiterCombo.SelectedIndex
        ' A delimiter choice that does not occur in the answer line would make every row a single
        ' field, so it is rejected early.
        If inputFormat.delimiter = 1 Then

            If InStr(inputFormat.answerString, ",") < 1 Then
                MsgBox("No ',' delimiter found")

                Exit Sub

            End If
        ElseIf inputFormat.delimiter = 2 Then

            If InStr(inputFormat.answerString, "|") < 1 Then
                MsgBox("No '|' delimiter found")
                Exit Sub
            End If
        End If

        items.Clear()
        ReDim dataArray(0)
        ReDim weightsArray(0)
        ReDim idArray(0)
        dataArray(0) = ""
        inputFormat.dataType = inputTypeCombo.SelectedIndex
        inputFormat.delimiter = delimiterCombo.SelectedIndex

        If (inputFormat.delimiter = 0) Then
            ' Fixed columns record the answer line's trimmed length. For delimited input, the
            ' field count is recorded, e.g. "A,B,C" gives 3.
            inputFormat.expectedLength = CShort(Len(Trim(inputFormat.answerString)))
        ElseIf (inputFormat.delimiter = 1) Then
            tempArray = Split(inputFormat.answerString, ",")
            inputFormat.expectedArraySize = CShort(UBound(tempArray) + 1)
        ElseIf (inputFormat.delimiter = 2) Then
            tempArray = Split(inputFormat.answerString, "|")
            inputFormat.expectedArraySize = CShort(UBound(tempArray) + 1)
        End If
        i = 1
        ' Counts the leading blanks of the answer line. That indentation marks the identifier
        ' columns at the start of each data record, e.g. five blanks mean data starts at column 6.
        answerLine = Mid(inputFormat.answerString, i, 1)
        numStartBlanksAnswerline = 0
        Do Until answerLine <> " "
            numStartBlanksAnswerline += 1
            i += 1
            answerLine = Mid(inputFormat.answerString, i, 1)
        Loop
        ' An explicit identifier length (index 1 to 26) overrides the counted indentation, and
        ' index 27 forces no identifier.
        If (((IdentifierLCombo.SelectedIndex > 0) And (IdentifierLCombo.SelectedIndex < 27))) Then
            numStartBlanksAnswerline = IdentifierLCombo.SelectedIndex
        Else
            If (IdentifierLCombo.SelectedIndex = 27) Then
                numStartBlanksAnswerline = 0
            End If
        End If
        If CheckCriterion.Checked = True Then
            If InStr(firstDataLine, "#") < 1 Then
                MsgBox("Criteria score delimited by '#' expected in first data")
                Exit Sub
            End If
        End If
        ' Anything after "#" in the first record is the criterion score and is dropped before the
        ' identifier check; with no "#" the line is kept whole.
        tempArray = Split(firstDataLine, "#")
        firstDataLine = tempArray(0)
        If (inputFormat.delimiter > 0) Then 'even if FS delim automatically, IDs will conform. Extract the first ID and check its length
            If inputFormat.delimiter = 1 Then
                tempArray = Split(firstDataLine, ",")
            End If
            If inputFormat.delimiter = 2 Then
                tempArray = Split(firstDataLine, "|")
            End If
            If inputFormat.delimiter = 3 Then
                tempArray = Split(firstDataLine, vbTab)
            End If
            ' In delimited records the identifier is the first field, and the indentation includes
            ' one extra column for the delimiter. For example, five leading blanks need a
            ' four-character first field such as "S001".
            If (numStartBlanksAnswerline > 0 And Not Len(tempArray(0)) = numStartBlanksAnswerline - 1) Then
                MsgBox("Student Identifier does not match length of indentation.")
                Exit Sub
            End If
        Else
        End If
        inputFormat.identiferLength = numStartBlanksAnswerline
        ' After trimming, column 1 of answerString is the first answer, and identiferLength keeps
        ' the offset for the data records.
        inputFormat.answerString = Trim(inputFormat.answerString) 'trim out blanks in front
        tempDataLine = inputFormat.answerString
        inputFormat.cWidth = Val(widthCombo.Text)
        inputFormat.dPlace = decCombo.SelectedIndex
        inputFormat.numDisItems = 0
        inputFormat.numConItems = 0
        ' Discrete width comes from the combo index plus one. And binds tighter than Or, so width
        ' is forced to 1 for type 2 or for type 0 with alphabetic representation.
        inputFormat.dWidth = dwidthCombo.SelectedIndex + 1
        If (inputFormat.dataType = 2 Or inputFormat.dataType = 0 And dataRepCombo.SelectedIndex = 0) Then
            inputFormat.dWidth = 1
        End If
        If (inputFormat.delimiter = 0) Then
            n = 1
            k = 0
            ' Alphabetic codes A to Z fit in one character, and numeric codes 1 to 26 need at most
            ' two.
            If (inputTypeCombo.SelectedIndex = 1 And dataRepCombo.SelectedIndex = 0 And inputFormat.dWidth > 1) Then
                MsgBox("For Discrete data and alphabetic represetantion, width of 1 character expected")
                Exit Sub
            End If
            If (inputTypeCombo.SelectedIndex = 1 And dataRepCombo.SelectedIndex = 1 And inputFormat.dWidth > 2) Then
                MsgBox("For Discrete data and numeric represetantion, width of at most 2 characters expected")
                Exit Sub
            End If

            ' In fixed columns, a digit starts a continuous full mark of cWidth characters and
            ' anything else a discrete answer of dWidth characters. For example, "AB10C" with
            ' cWidth 2 and dWidth 1 gives A, B, 10, C. Discrete data (also Numeric codes) is all dWidth.
            Do Until n > Len(inputFormat.answerString)
                ReDim Preserve dataArray(k)
                If IsNumeric(Mid(inputFormat.answerString, n, 1)) And inputTypeCombo.SelectedIndex <> 1 Then
                    width = inputFormat.cWidth
                Else
                    width = inputFormat.dWidth
                End If
                dataArray(k) = Mid(inputFormat.answerString, n, width)
                n += width 'reading too many char. for last answer
                k += 1
            Loop

        Else
            If (inputFormat.delimiter = 1) Then
                dataArray = Split(inputFormat.answerString, ",")
            ElseIf (inputFormat.delimiter = 2) Then
                dataArray = Split(inputFormat.answerString, "|")
            ElseIf (inputFormat.delimiter = 3) Then
                dataArray = Split(inputFormat.answerString, vbTab)
            End If
        End If
        If (inputFormat.weightsOn) Then
            If (InStr(weightsString, ",") > 0) Then
                weightsArray = Split(weightsString, ",")
            ElseIf (InStr(weightsString, "|") > 0) Then
                weightsArray = Split(weightsString, "|")
            Else
                n = 1
                k = 0
                ' Unseparated weights are cut at the same widths as the answer line. Whether each
                ' answer starts with a digit picks cWidth or dWidth, so weights line up column by
                ' column with their items.
                Do Until n > Len(inputFormat.answerString)
                    ReDim Preserve weightsArray(k)
                    If IsNumeric(Mid(inputFormat.answerString, n, 1)) And inputTypeCombo.SelectedIndex <> 1 Then
                        width = inputFormat.cWidth
                    Else
                        width = inputFormat.dWidth
                    End If
                    weightsArray(k) = Mid(weightsString, n, width)
                    n += width 'reading too many char. for last answer
                    k += 1
                Loop
            End If

            ' Each weight must be numeric and lie between 0.1 and 100. The 100 upper bound is what
            ' lets minWt start at 101 further down.
            For n = 0 To UBound(weightsArray)
                If Not IsNumeric(weightsArray(n)) Then
                    MsgBox("Non numeric weights detected.")
                    Exit Sub
                End If
                If Val(weightsArray(n)) < 0.1 Then
                    MsgBox("Minimum wt. allowed: 0.1")
                    Exit Sub
                End If

                If Val(weightsArray(n)) > 100 Then
                    MsgBox("Max wt. allowed: 100")
                    Exit Sub
                End If
            Next
        End If

        If (inputFormat.iDsOn) Then
            ' IDs have no fixed-column form, so a comma or pipe is required.
            If (InStr(inputFormat.iDString, ",") > 0) Then
                idArray = Split(inputFormat.iDString, ",")
            ElseIf (InStr(inputFormat.iDString, "|") > 0) Then
                idArray = Split(inputFormat.iDString, "|")
            Else

                MsgBox("Delimiter required for optional IDs")
                Exit Sub

            End If
        End If

        If (inputFormat.weightsOn) Then
            ' UBound comparison means the weight and ID counts must equal the item count exactly,
            ' e.g. three answers need three weights.
            If Not (UBound(weightsArray) = UBound(dataArray)) Then
                MsgBox("Number of weights do not match number of Items")
                Exit Sub
            End If
        End If

        If (inputFormat.iDsOn) Then
            If Not (UBound(idArray) = UBound(dataArray)) Then
                MsgBox("Number of IDs do not match number of Items")
                Exit Sub
            End If
        End If
        If CheckCriterion.Checked = True Then
            inputFormat.criterionScore = True
        Else
            inputFormat.criterionScore = False
        End If
        numWeightsFound = 0 'max. expected value
        output.rawWeightedTotal = 0.0!
        ' answers keeps each answer as written, before the discrete branch upper-cases dataArray.
        ReDim inputFormat.answers(UBound(dataArray))
        For i = 0 To UBound(dataArray)
            inputFormat.answers(i) = dataArray(i)
            ' n becomes the item type: 0 discrete, 1 continuous. Discrete alphabetic answers are
            ' judged by the first character's code (65 to 90 is A to Z), and numeric codes must
            ' lie in 1 to 26.
            If inputTypeCombo.SelectedIndex = 1 Then 'Discrete
                n = 0
                dataArray(i) = UCase(dataArray(i))
                If (Asc(dataArray(i)) >= 65 And Asc(dataArray(i)) <= 90 And dataRepCombo.SelectedIndex = 0) Then
                    inputFormat.numDisItems += 1
                ElseIf (Val(dataArray(i)) >= 1 And Val(dataArray(i)) <= 26 And dataRepCombo.SelectedIndex = 1) Then
                    inputFormat.numDisItems += 1
                Else
                    MsgBox("Illgel data detected for Discrete data only at answer line")
                    Reset()
                    Exit Sub 'error msg
                End If

            ElseIf inputTypeCombo.SelectedIndex = 2 Then 'Continuous
                n = 1
                If IsNumeric(dataArray(i)) Then
                    inputFormat.numConItems += 1
                    ' A full mark of zero is refused because fullRawScore takes this value as the
                    ' item's maximum.
                    If Val(dataArray(i)) = 0 Then
                        MsgBox("Full mark for continuous scores cannot be zero ")
                        Exit Sub
                    End If

                Else
                    MsgBox("Illgel data detected for Continuous data only at answer line")
                    inputFormatText.Text = ""
                    changeSelectedButton.Enabled = False
                    Reset()
                    Exit Sub 'error msg
                End If
            ElseIf inputTypeCombo.SelectedIndex = 3 Then 'Mixed
                If (IsNumeric(dataArray(i))) Then
                    n = 1
                    inputFormat.numConItems += 1
                ElseIf (Asc(dataArray(i)) >= 65 And Asc(dataArray(i)) <= 90) Then
                    n = 0
                    inputFormat.numDisItems += 1
                Else
                    MsgBox("Illegal data detected at answer line for mixed data. A-Z only for discrete.")
                    Reset()
                    Exit Sub 'error msg
                End If
            Else
                If IsNumeric(dataArray(i)) Then
                    If Len(Trim(dataArray(i))) = 1 And (Val(dataArray(i)) = 1 Or Val(dataArray(i)) = 0) Then
                        n = 0
                        inputFormat.numDisItems += 1
                    Else
                        n = 1
                        inputFormat.numConItems += 1
                    End If

                Else
                    MsgBox("Illegal data detected at answer line for mixed data. A-Z only for discrete.")
                    Reset()
                    Exit Sub 'error msg
                End If
            End If
            'read weights 
            k = (i + 1)
            item = New ClassData.itemStruct
            If (inputFormat.weightsOn) Then
                item.weight = CSng(weightsArray(i))
            Else
                item.weight = 1.0!
            End If
            ' rawWeightedTotal and numWeightsFound both accumulate the same sum of item weights;
            ' the second is used for the percentage split below.
            output.rawWeightedTotal += item.weight
            If n = 0 Then
                ' Discrete items score 1 raw point. Continuous items take their full mark from the
                ' answer line, e.g. "10" gives 10.
                item.maxChoice = optionIndex(dataArray(i), dataArray(i))
                item.fullRawScore = 1.0!
            ElseIf (n = 1) Then
                item.fullRawScore = CSng(Val(dataArray(i)))
            End If

            item.itemID = k
            item.correctAnswer = dataArray(i)
            If n = 0 Then
                item.answerIndex = optionIndex(dataArray(i), dataArray(i))

            End If

            item.itemType = n
            ' onFlag 1 includes the item; the item dialog may set it to 0, and
            ' changeSelectedButton_Click reads it back.
            item.onFlag = 1
            numWeightsFound += item.weight
            If (inputFormat.iDsOn) Then
                item.itemID = idArray(i)
            End If
            items.Add(item)
        Next

        inputFormat.nItems = (UBound(dataArray) + 1) 'different from total number in the masterlist
        ' At least two items are required. The check runs after the items have been added to the
        ' list, so a one-item line still leaves one entry there.
        If inputFormat.nItems < 2 Then
            MsgBox("Number of items for analysis need to be 2 or more")
            Exit Sub
        End If
        ' Each item's share of 100 follows its weight, e.g. weights 1, 1 and 2 give 25, 25 and 50.
        For k = 0 To inputFormat.nItems - 1
            item = items(k)
            item.fullPercentScore = item.weight / numWeightsFound * 100.0!
            items(k) = item

        Next
        ' analysisType is 3 when both kinds occur, 1 for discrete only, and 2 for continuous only.
        If (inputFormat.numDisItems > 0 And inputFormat.numConItems > 0) Then
            runFormat.analysisType = 3
        ElseIf (inputFormat.numDisItems > 0) Then
            runFormat.analysisType = 1
        Else
            runFormat.analysisType = 2
        End If
        If (inputFormat.numConItems > 0) Then
            ' 101 is above the largest allowed weight, so any continuous item replaces it. The
            ' magnifier is then divided by the smallest continuous weight, e.g. magnifier 10 with
            ' minWt 0.5 gives 20.
            runFormat.minWt = 101.0!
            For i = 0 To inputFormat.nItems - 1
                If (items(i).itemType = 1 And items(i).weight < runFormat.minWt) Then
                    runFormat.minWt = items(i).weight
                End If
            Next
            runFormat.actualMagnifier = runFormat.magnifier / runFormat.minWt
        End If
        ' Column shown is identiferLength + 1 because data starts right after the identifier
        ' columns.
        inputFormatText.Text = "Starting at column:" & CStr(inputFormat.identiferLength + 1) & "; Number of Items:" & CStr(inputFormat.nItems)
        If (inputFormat.weightsOn) Then
            inputFormatText.Text = "Weights supplied.  " & inputFormatText.Text
        End If
        If (inputFormat.numDisItems > 0) Then
            inputFormatText.Text = inputFormatText.Text & " ; " & inputFormat.numDisItems & " Discrete "
        End If
        If (inputFormat.numConItems > 0) Then
            inputFormatText.Text = inputFormatText.Text & " ; " & inputFormat.numConItems & " Continuous "
        End If
        ' formatString keeps the summary without any skip list, so changeSelectedButton_Click can
        ' rebuild the displayed text from it.
        inputFormat.formatString = inputFormatText.Text
        inputFormat.nItemsOn = inputFormat.nItems
        inputFormat.nDisItemsOn = inputFormat.numDisItems
        inputFormat.nConItemsOn = inputFormat.numConItems
        changeSelectedButton.Enabled = True
        If (inputFormat.numConItems > 0) Then
            specifyButton.Enabled = True
            unequalLabel.Enabled = True
        End If
        runButton.Enabled = True
        changePathButton.Enabled = True
        changeSelectedButton.Enabled = True
        ' Clearing inputScoresRead makes the next run read the scores again under the new format.
        inputFormat.inputScoresRead = False
        Exit Sub
ErrorMsg:
888:
        ' A bad continuous width usually shows up as a subscript error, which is why Err 9 gets
        ' the width hint.
        If Err.Number = 9 Then   '9 = Subscript out of range 
            MsgBox(Me.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & "::" & Err.Description & vbCrLf & "Please check that the width for continuous data is correct")
        Else
            MsgBox(Me.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & "::" & Err.Description)
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens the item selection dialog and then rebuilds the list of skipped items from each item's
    ''' onFlag.
    ''' </summary>
    Private Sub changeSelectedButton_Click(sender As System.Object, e As System.EventArgs) Handles changeSelectedButton.Click
        Dim k As Integer
        ' An empty summary text means the input format step has not yet completed successfully.
        If (Len(inputFormatText.Text) = 0) Then
            MsgBox("No input format defined yet. Please click on step 2 first")
            Exit Sub
        End If

        ' The dialog gets the last item index (nItems - 1). ShowDialog is modal, so onFlag values
        ' are read only after the dialog closes.
        changeSelected.setFixInputFormat(inputFormat.nItems - 1)
        changeSelected.ShowDialog()
        inputFormat.ignoreString = ""
        ' Skipped items are listed by list position plus one, not by itemID. For example, items 2
        ' and 5 switched off give "; Item IDs to be skipped: 2, 5".
        For k = 0 To items.Count - 1
            If (items(k).onFlag = 0) Then
                If Len(inputFormat.ignoreString) = 0 Then
                    inputFormat.ignoreString = "; Item IDs to be skipped: "
                Else
                    inputFormat.ignoreString &= ", "
                End If
                inputFormat.ignoreString &= CStr(k + 1)
            End If
        Next
        inputFormatText.Text = inputFormat.formatString & inputFormat.ignoreString
        ' Changing which items are included also invalidates any scores already read.
        inputFormat.inputScoresRead = False
    End Sub

End Class
