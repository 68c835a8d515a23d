''' <summary>
''' Produces the text of an exam item-analysis report: an RTF heading with summary statistics, and
''' for each item an RTF block and a plain-text block with difficulty, correlations, tier tables,
''' discrimination and its standard error. splitThree must run before the item routines, because it
''' fills the output.tStart..bEnd index ranges that divide studs into top, middle and bottom tiers,
''' and runDiscrete and runContinuous read those ranges. The item routines work only through shared
''' state (inputFormat, runFormat, outputFormat, output, studs, items, item) and store their results
''' back into items(itemId). getTierRow, optionIndex, convertString and getCon are helpers for that
''' per-item work. Each routine with an error handler reports failures in a message box instead of
''' raising them.
''' </summary>
Module ModuleAnalysis

    ''' <summary>
    ''' Returns the opening of the RTF report: font and colour tables, a footer with a PAGE field,
    ''' page setup, then the exam summary and score statistics. The \rtf1 group is opened but never
    ''' closed, so the result only works as a prefix for further RTF text. On any error a message
    ''' box is shown and the function returns Nothing.
    ''' </summary>
    Public Function includeHeading() As String
        On Error GoTo 888

        Dim lineX, temp, shead, lineY, lineZ As String, myformat As String
        Dim headText As String
        Dim i As Integer
        ' Colour indexes in the table are 1 = red, 2 = green, 3 = dark blue; \cf3 in the headings
        ' below picks the dark blue. \paperw11906\paperh16838 is A4 in twips with 720-twip
        ' (half-inch) margins, and \fs18 sets 9-point text.
        headText = "{\rtf1\ansi\ansicpg1252\deff0\deftab720{\fonttbl{\f0\fmodern\fcharset0 Courier New;}" & _
                "{\f1\froman\fcharset2 Symbol;}{\f2\fmodern\fcharset0 Courier New;}}" & _
                "\viewkind4{\colortbl;\red255\green0\blue0;\red0\green136\blue0;\red0\green0\blue176;}" & _
                "{\footer \pard\plain \qc {\field{\*\fldinst {\f0\fs18\lang2057  PAGE }}{\fldrslt " & _
                "{\f0\fs18\lang2057 7}}}{\cs16\f0\fs2\lang2057\langfe1024\langfenp1024\par }}" & _
                "\paperw11906\paperh16838\margl720\margr720\margt720\margb720\widowctrl\ftnbj\aenddoc" & _
                "\noxlattoyen\expshrtn\noultrlspc\dntblnsbdb\nospaceforul\hyphcaps0\lndscpsxn\formshade" & _
                "\horzdoc\fromtext\nolnhtadjtbl\jcompress\viewkind1\viewscale100\dghspace120\dgvspace180" & _
                "\dghorigin1440\dgvorigin1800\fs18"

        Dim temDate As Date
        temDate = Date.Now
        myformat = "d/MMM/yyyy HH:mm"

        ' The padding counts the RTF control words as characters. shead is 34 characters long (13
        ' for "{\b\cf3\fs24 ", 20 for the title, 1 for "}"), so 26 spaces come before the print
        ' date.
        shead = "{\b\cf3\fs24 " & "ExamAnalysis Report " & "}"
        headText = headText & shead & _
            StrDup(60 - Len(shead), " ") & _
            "Date of Print:" & temDate.ToString(myformat) & " \par "

        ' Each optional line appears only when its input string is non-empty.
        If Len(inputFormat.examName) > 0 Then
            headText = headText & "{\b\cf3 " & "Exam-name: " & "}" & inputFormat.examName & " \par "
        End If

        If Len(inputFormat.wtString) > 0 Then
            headText = headText & "{\b\cf3 " & "Wts: " & "\b0 }" & inputFormat.wtString & " \par "
        End If
        If Len(inputFormat.iDString) > 0 Then
            headText = headText & "{\b\cf3 " & "IDs provided.: " & "\b0 } " & " \par "
        End If

        headText = headText & "Summary: " & _
        "Number of Examinees: " & inputFormat.numStudents & " \par " & _
        "Number of Items analysed: " & inputFormat.nItemsOn
        ' ignoreString is appended right after the item count, with only its skip label reworded.
        If Len(inputFormat.ignoreString) > 0 Then
            headText = headText & _
            Replace(inputFormat.ignoreString, "; Item IDs to be skipped:", ";  IDs of Items skipped: ")

        End If
        headText = headText & " \par "

        Dim percent(2) As String
        percent(0) = "percentiles"
        percent(1) = "percentages"
        percent(2) = " Z-scores"
        ' The run-parameter line appears only when continuous items exist. unequalMode indexes
        ' percent, so it must be 0, 1 or 2. Any other value raises an error and sends control to
        ' the handler.
        If inputFormat.numConItems > 0 Then
            shead = " [" & runFormat.unequalPortions(0)
            For i = 1 To UBound(runFormat.unequalPortions)
                shead = shead & ", " & runFormat.unequalPortions(i)
            Next
            shead = shead & "]"
            headText = headText & _
                "Run parameters for continuous scores #: " & runFormat.numUnequalGroup & _
                " groups based on " & percent(runFormat.unequalMode) & shead & "\par "

        End If

        lineX = "Percentage Scores:"
        lineY = "Mean: " & outputFormat.mean
        lineZ = "Variance: " & outputFormat.variance
        temp = "Standard Deviation: " & outputFormat.sDeviation

        ' Columns are padded to fixed widths: label 25, mean 15, variance 18. The raw-score rows
        ' below check the length first and fall back to a single space when a value is already too
        ' long.
        headText = headText & lineX & StrDup(25 - Len(lineX), " ") & lineY & StrDup(15 - Len(lineY), " ") & _
            lineZ & StrDup(18 - Len(lineZ), " ") & temp & " \par "

        ' The weighted row is printed only when weights are on. The unweighted raw-score row that
        ' follows is always printed.
        If inputFormat.weightsOn = True Then
            lineY = "Raw Scores(Weighted):"
            lineX = "Mean: " & outputFormat.rawMean
            If Len(lineX) < 15 Then
                lineX = lineX & StrDup(15 - Len(lineX), " ")
            Else
                lineX = lineX & " "
            End If

            lineZ = "Variance: " & outputFormat.rawVariance
            If Len(lineZ) < 18 Then
                lineZ = lineZ & StrDup(18 - Len(lineZ), " ")
            Else
                lineZ = lineZ & " "
            End If

            temp = "Standard Deviation: " & outputFormat.rawSD

            headText = headText & lineY & StrDup(25 - Len(lineY), " ") & lineX & lineZ & _
                temp & " \par "
        End If

        lineY = "Raw Scores:"
        lineX = "Mean: " & outputFormat.rawMeanUnweight
        If Len(lineX) < 15 Then
            lineX = lineX & StrDup(15 - Len(lineX), " ")
        Else
            lineX = lineX & " "
        End If

        lineZ = "Variance: " & outputFormat.rawVarianceUnweight
        If Len(lineZ) < 18 Then
            lineZ = lineZ & StrDup(18 - Len(lineZ), " ")
        Else
            lineZ = lineZ & " "
        End If

        temp = "Standard Deviation: " & outputFormat.rawSDUnweight

        headText = headText & lineY & StrDup(25 - Len(lineY), " ") & lineX & lineZ & _
            temp & " \par "
        ' With exactly one discrete item, KR-20 is reported as not applicable. With two or more,
        ' the value and its standard error of measurement (also as a percentage) are shown.
        If inputFormat.nDisItemsOn > 0 Then
            If inputFormat.nDisItemsOn = 1 Then
                lineY = "Raw Scores(Discrete):"
                lineX = "KR-20 Reliability: " & " Not Applicable"
                headText = headText & lineY & StrDup(25 - Len(lineY), " ") & lineX & " \par "
            Else
                lineY = "Raw Scores(Discrete):"
                lineX = "KR-20 Reliability: " & outputFormat.rawKr20
                headText = headText & lineY & StrDup(25 - Len(lineY), " ") & lineX & _
                    StrDup(25 - Len(lineX), " ") & "\par Standard Error (S.E.) of Measurement (Discrete): " & _
                    outputFormat.sErrorKR & " (" & outputFormat.sErrorKRPercent & "%) \par "
            End If
        End If

        ' Same rule for continuous items, reporting Alpha: one item gives "Not Applicable", more
        ' items give the value and its standard error.
        If inputFormat.nConItemsOn > 0 Then
            If inputFormat.nConItemsOn = 1 Then
                lineY = "Raw Scores(Continuous):"
                lineX = "Alpha: Not Applicable"
                headText = headText & lineY & StrDup(25 - Len(lineY), " ") & lineX & " \par "

            Else
                lineY = "Raw Scores(Continuous):"
                lineX = "Alpha: " & outputFormat.alpha
                headText = headText & lineY & StrDup(25 - Len(lineY), " ") & lineX & _
                    StrDup(15 - Len(lineX), " ") & "\par Standard Error (S.E.) of Measurement (Continuous): " & _
                    outputFormat.sErrorAlpha & " (" & outputFormat.sErrorAlphaPercent & "%) \par "
            End If
        End If

        ' This reference line is fixed text; it does not depend on the computed values.
        headText = headText & _
            "(Reference values: KR-20/Alpha > 0.5; S.E. of Measurement < 30%) \par "

        headText = headText & (" \par ")

        Return headText
888:
        ' The message names the current method through reflection; after it the function returns
        ' Nothing.
        MsgBox(("MathModuleAnalysis:" & System.Reflection.MethodBase.GetCurrentMethod().Name & "::" & Err.Description))
        Exit Function
    End Function


    ''' <summary>
    ''' Analyses one discrete item. It counts each option across all examinees, gets the
    ''' point-biserial and corrected values, builds tier rows through getTierRow, and computes
    ''' per-option discrimination and its standard error. The RTF and plain-text blocks are stored
    ''' with the statistics in items(itemId). itemScores, totalScores and studs must be indexed by
    ''' the same student order.
    ''' </summary>
    Public Sub runDiscrete(ByVal itemId As Integer, ByRef itemScores() As Single, ByRef totalScores() As Single)
        On Error GoTo 888

        Dim f1 As Integer, f2, ff As Single
        Dim lowerCon, upperCon, critR As Single
        Dim biserial, ptbi As Single, k, l, n2 As Integer
        Dim temString, itemIdString As String
        Dim itemRel As Single
        Dim dpOutString As String = "", rtfAnswer As String = ""
        Dim dMod, answerCount As Integer
        Dim temY, temZ As String
        Dim prop1, prop2, rn As Double
        Dim rowText As String
        Dim bis, bise As Single

        ' item is a shared working copy. It is filled here and written back into items(itemId)
        ' only at the end, so an error part-way leaves items(itemId) without the new text.
        item = items(itemId)
        ' Rebuilt on every call for all items. Column 0 counts missing or unrecognised answers;
        ' columns 1..26 count options A..Z.
        output.totalAnswerStat = New Integer(inputFormat.nItems - 1, 26) {}
        For k = 0 To inputFormat.numStudents - 1
            For l = 0 To inputFormat.nItems - 1
                If items(l).onFlag = 1 Then 'item involves
                    If items(l).itemType = 0 Then 'itemtype discrete
                        temInteger = optionIndex(items(l).correctAnswer, studs(k).rawAnswers(l)) 'convert to string to integer

                        ' An optionIndex result outside 1..26, such as 0 for a blank numeric
                        ' answer, is counted as NA in column 0.
                        If temInteger > 0 And temInteger <= 26 Then
                            output.totalAnswerStat(l, temInteger) = output.totalAnswerStat(l, temInteger) + 1
                        Else
                            output.totalAnswerStat(l, 0) = output.totalAnswerStat(l, 0) + 1
                        End If
                    End If
                End If
            Next l
        Next k

        temString = ""
        dMod = 1
        ' temString becomes the "All Examinees" row: N and the NA count in 5-wide fields, then one
        ' percentage per displayed option.
        temZ = inputFormat.numStudents 'total examinees
        temString = StrDup(5 - Len(temZ), " ") & temZ

        temZ = output.totalAnswerStat(itemId, 0) 'number of No answer
        temString = temString & StrDup(5 - Len(temZ), " ") & temZ
        'display each attractor

        For k = dMod To items(itemId).maxChoice
            ' An option is shown when it is among A–E, was chosen by someone, or is the key. Every
            ' option loop here and in getTierRow uses this same test so the columns line up.
            If k < 6 Or output.totalAnswerStat(itemId, k) > 0 Or k = _
                items(itemId).answerIndex Then
                ' Math.Round uses banker's rounding, so 25 of 40 (62.5%) prints 62. For the key
                ' option, f1 keeps the whole-number difficulty and f2 the fraction, e.g. 30 of 40
                ' gives 75 and 0.75.
                temInteger = System.Math.Round(output.totalAnswerStat(itemId, k) / inputFormat.numStudents * 100, 0)
                temSingle = output.totalAnswerStat(itemId, k) / inputFormat.numStudents

                If k = items(itemId).answerIndex Then
                    f1 = temInteger
                    f2 = temSingle
                End If
                temZ = temInteger
                temZ = StrDup(5 - Len(temZ), " ") & temZ
                temString = temString & temZ
            End If
        Next k

        ' ptbi correlates the item scores with the total scores and is reported as the
        ' point-biserial.
        ptbi = mathModule4.getRPair(itemScores, totalScores)


        ' The corrected total subtracts this item's own percentage score from each student's
        ' total, so the item is not correlated with itself.
        Dim tmScore(UBound(totalScores)) As Single
        For k = 0 To UBound(totalScores)
            tmScore(k) = totalScores(k) - studs(k).percentageScores(itemId)
        Next

        bis = mathModule4.getRPair(itemScores, tmScore)
        ' Without a criterion score critR stays 0, and that 0 is still stored in ptBiserialCrit
        ' below.
        If inputFormat.criterionScore Then
            critR = mathModule4.getRPair(itemScores, criteriaScores)
            critR = mathModule4.roundup(critR)
        End If
        Dim its(UBound(itemScores)) As Single
        prop1 = 0
        ' prop1 counts students with a non-zero score on the item and then becomes that
        ' proportion; prop2 is its complement.
        For k = 0 To UBound(itemScores)
            its(k) = itemScores(k)
            If itemScores(k) > 0 Then
                prop1 = prop1 + 1
            End If
        Next
        prop1 = prop1 / (UBound(itemScores) + 1)

        prop2 = 1 - prop1

        rn = mathModule4.getCoordinate(prop1)

        ' Both biserial values scale a point-biserial by sqrt(p·q)/rn, with rn taken from
        ' getCoordinate(prop1). The unrounded ptbi and bis are used here.
        biserial = ptbi * (Math.Sqrt(prop1 * prop2) / rn)

        bise = bis * (Math.Sqrt(prop1 * prop2) / rn)


        itemIdString = ""
        If inputFormat.iDsOn Then
            itemIdString = " ID:" & items(itemId).itemID
        End If

        ' The plain-text block starts with the item number (1-based), key, difficulty and rounded
        ' point-biserial.
        dpOutString = dpOutString & (itemId + 1) & " Answer:" & items(itemId).correctAnswer & _
                    " Difficulty:" & f1 & " Pt.Biserial:" & mathModule4.roundup(ptbi) & itemIdString & vbNewLine

        ' UBound is one less than the number of scores; getCon adds 1 back to get the count.
        Call getCon(ptbi, UBound(itemScores), lowerCon, upperCon) '95%
        ' Item reliability = point-biserial × sqrt(p(1−p)) with p = f1/100. For example, ptbi 0.4
        ' and f1 75 give 0.4 × 0.433 ≈ 0.17. It uses the whole-number difficulty and is computed
        ' before ptbi is rounded.
        itemRel = mathModule4.roundup(ptbi * System.Math.Sqrt(f1 / 100 * (1 - (f1 / 100))))
        ptbi = mathModule4.roundup(ptbi)
        bis = mathModule4.roundup(bis)
        bise = mathModule4.roundup(bise)
        biserial = mathModule4.roundup(biserial)
        temY = ""

        rtfAnswer = rtfAnswer & "{\b " & "{\cf3\fs24\b " & "Item: " & _
            itemId + 1 & "}}" & " Answer: " & items(itemId).correctAnswer & itemIdString & " \par "

        rtfAnswer = rtfAnswer & "\b Difficulty:" & "\b0 " & f1 & _
            " \b Pt.Biserial:" & "\b0 " & ptbi & " (95% CI: " & lowerCon & " to " & _
            upperCon & ") \b Corrected-Pt.Biserial:" & "\b0 " & bis & " \par "
        If runFormat.includeBiser = 1 Then
            rtfAnswer = rtfAnswer & "    \b Biserial:" & "\b0 " & biserial & " \b Corrected-Biserial:" & "\b0 " & bise & _
            " \b  Item-Reliability:" & "\b0 " & itemRel & temY & "\par "
        Else
            rtfAnswer = rtfAnswer & "    \b Item-Reliability:" & "\b0 " & itemRel & " \par "
        End If

        If inputFormat.criterionScore Then
            rtfAnswer = rtfAnswer & "    \b Pt.Biserial (Criterion Score):" & "\b0 " & critR & " \par "

        End If

        item.difLev = f1
        item.ptBiserial = ptbi
        item.biserial = biserial
        item.iri = itemRel

        item.ptBiserialCrit = critR
        item.ptBiserialc = bis
        item.biserialc = bise

        ' Header row: Chr(64 + k) turns option 1 into "A", and the key is marked with "*", taking
        ' one of the four leading spaces so the columns stay aligned.
        rtfAnswer = rtfAnswer & StrDup(15, " ") & "    N   NA"
        dpOutString = dpOutString & StrDup(15, " ") & "    N   NA"
        rowText = ""
        For k = 1 To items(itemId).maxChoice
            If k < 6 Or output.totalAnswerStat(itemId, k) > 0 Or k = _
                items(itemId).answerIndex Then
                temY = Chr(64 + k)
                If k = items(itemId).answerIndex Then
                    temY = "*" & temY
                    rowText = rowText & "   " & temY
                Else
                    rowText = rowText & "    " & temY
                End If
            End If
        Next k
        ' The first two spaces are kept outside the underline so it starts near the first option
        ' letter.
        rtfAnswer = rtfAnswer & Mid(rowText, 1, 2) & "\ul " & Mid(rowText, 3) & _
                    "\ul0 \par "
        rtfAnswer = rtfAnswer & StrDup(28, " ") & "{\fs16 " & "% of N " & "} \par "
        dpOutString = dpOutString & rowText & vbNewLine

        dpOutString = dpOutString & "All Examinees: " & temString & vbNewLine
        rtfAnswer = rtfAnswer & "All Examinees: " & temString & " \par "
        ' f1s is filled by the group-1 getTierRow call and read by the standard-error loop below,
        ' so this reset must come before that call.
        output.f1s = New Integer(26) {}
        Dim nn1, nn2 As Integer
        ' nn1 is the top-tier size used by the standard-error formula below.
        nn1 = output.tEnd - output.tStart + 1
        ' Each tier is built twice: once as plain text and once with rtfOn = 1. Only the bottom
        ' tier's RTF row differs (it gets underlined), but both calls recount and reset the shared
        ' tier outputs.
        rowText = getTierRow(itemId, output.tStart, output.tEnd, 1)

        temY = "Top " & runFormat.tierPercent & "%:"
        temY = temY & StrDup(15 - Len(temY), " ")

        dpOutString = dpOutString & (temY) & rowText & vbNewLine

        rowText = getTierRow(itemId, output.tStart, output.tEnd, 1, 1)

        rtfAnswer = rtfAnswer & (temY) & rowText & " \par "

        'middle tier calculation
        rowText = getTierRow(itemId, output.mstart, output.mEnd, 2)

        ' The middle label shows the remaining share, e.g. tierPercent 27 gives "Middle 46%:".
        temY = "Middle " & 100 - 2 * runFormat.tierPercent & "%:"
        temY = temY & StrDup(15 - Len(temY), " ")
        dpOutString = dpOutString & (temY) & rowText & vbNewLine
        rowText = getTierRow(itemId, output.mstart, output.mEnd, 2, 1)

        rtfAnswer = rtfAnswer & (temY) & rowText & " \par "
        'bottom tier calculation

        temY = "Bottom " & runFormat.tierPercent & "%:"
        temY = temY & StrDup(15 - Len(temY), " ")
        rowText = getTierRow(itemId, output.bStart, output.bEnd, 3)
        ' nn2 is the bottom-tier size; it may be 0 when splitThree leaves the bottom empty.
        nn2 = output.bEnd - output.bStart + 1

        dpOutString = dpOutString & (temY) & rowText & vbNewLine

        rowText = getTierRow(itemId, output.bStart, output.bEnd, 3, 1)

        rtfAnswer = rtfAnswer & (temY) & rowText & " \par "

        rowText = ""
        Dim pro As Single
        ' For each displayed option, this prints the mean overall percentage score of the
        ' examinees who chose it. Each score is rounded to 2 decimals before summing, and the cell
        ' is 0 when nobody chose the option.
        For k = 1 To items(itemId).maxChoice
            If k < 6 Or output.totalAnswerStat(itemId, k) > 0 Or k = _
                items(itemId).answerIndex Then
                pro = 0
                answerCount = 0
                For l = 0 To inputFormat.numStudents - 1
                    If optionIndex(items(itemId).correctAnswer, studs(l).rawAnswers(itemId)) = k Then
                        pro = pro + Math.Round(studs(l).percentTotalScore, 2)
                        answerCount = answerCount + 1

                    End If
                Next l
                If answerCount = 0 Then
                    temZ = 0
                    temZ = StrDup(5 - Len(temZ), " ") & temZ
                Else
                    temZ = Math.Round(pro / answerCount, 0)
                    temZ = StrDup(5 - Len(temZ), " ") & temZ
                End If

                rowText = rowText & temZ
            End If
        Next k

        temY = "Scores(%):"
        temY = temY & StrDup(25 - Len(temY), " ")

        dpOutString = dpOutString & temY & rowText & vbNewLine
        rtfAnswer = rtfAnswer & temY & rowText & " \par "


        output.dpString = ""
        output.seString = ""

        ' dpStringINDB keeps only the key's discrimination cell. It is indented by the length of
        ' dpString so far, which lines it up under the key column.
        output.dpStringINDB = ""

        For k = 1 To items(itemId).maxChoice
            If k < 6 Or output.totalAnswerStat(itemId, k) > 0 Or k = _
                items(itemId).answerIndex Then
                ' tierAnswerStat holds the bottom tier here because the last getTierRow call
                ' before this loop was for group 3. Moving a getTierRow call after that one would
                ' change n2.
                n2 = output.tierAnswerStat(itemId, k)

                ' The SE of discrimination uses the top count f1s(k), the bottom count n2 and the
                ' two tier sizes. It is rounded to 2 decimals and then scaled, so 0.1234 prints as
                ' 12.
                temZ = System.Math.Round(mathModule4.getSEDP(output.f1s(k), n2, nn1, nn2), 2) * 100
                output.seString = output.seString & StrDup(5 - Len(temZ), " ") & temZ

                ' An empty bottom tier gives a bottom percentage of 0, avoiding a division by
                ' zero.
                If nn2 <> 0 Then
                    temInteger = System.Math.Round(output.tierAnswerStat(itemId, k) / nn2 * 100, 0)
                Else
                    temInteger = 0
                End If
                ' Per-option discrimination is top-tier % minus bottom-tier %, e.g. 80 − 35 = 45.
                ' topTemIntegers comes from the group-1 getTierRow call.
                temZ = output.topTemIntegers(k) - temInteger
                If k = items(itemId).answerIndex Then
                    output.dpStringINDB = StrDup(Len(output.dpString), " ") & StrDup(5 - Len(temZ), " ") & temZ
                End If
                output.dpString = output.dpString & StrDup(5 - Len(temZ), " ") & temZ

            End If
        Next k
        ' The item's discrimination index is the key's top % minus its bottom %, both set by
        ' getTierRow.
        items(itemId).disInd = output.topInteger - output.bottomInteger

        dpOutString = dpOutString & "Discrimination:" & StrDup(10, " ") & output.dpStringINDB & vbNewLine

        dpOutString = dpOutString & "Next-----" & vbNewLine & vbNewLine

        ff = ff + f2 * (1 - f2)

        rtfAnswer = rtfAnswer & "Discrimination:" & StrDup(10, " ") & output.dpString & " \par "
        rtfAnswer = rtfAnswer & "S.E. of Discrimination:" & StrDup(2, " ") & output.seString & " \par \par "
        item.rtfString = rtfAnswer
        item.idbString = dpOutString

        items(itemId) = item
        Exit Sub
888:
        ' On error, item is not written back, so items(itemId) keeps whatever it held before the
        ' call.
        MsgBox(("ModuleAnalysis:" & System.Reflection.MethodBase.GetCurrentMethod().Name & "::" & Err.Description))
    End Sub
    ''' <summary>
    ''' Option number of an answer to a discrete item: A = 1 ... Z = 26, or, when the item's key is
    ''' a Numeric code, the code itself (1 = A, 2 = B, ...). Other answers give 0 or less (NA).
    ''' </summary>
    Public Function optionIndex(ByVal key As String, ByVal answer As String) As Integer
        ' Val reads leading digits and gives 0 for text that does not start with a number.
        ' Lowercase letters give 33 or more, and callers count any value outside 1..26 as NA.
        If IsNumeric(key) Then Return Val(answer)
        Return Asc(answer) - 64
    End Function
    ''' <summary>
    ''' Returns one tier row for the students at indexes startIndex..endIndex: N, the NA count, then
    ''' the percentage choosing each displayed option. As side effects, group 1 sets f1s,
    ''' topTemIntegers and topInteger, group 3 sets bottomInteger, and tierAnswerStat is left
    ''' holding this range's counts.
    ''' </summary>
    Private Function getTierRow(ByVal itemId As Integer, ByVal startIndex As Integer, ByVal endIndex As Integer, _
    ByVal group As Integer, Optional ByVal rtfOn As Integer = 0) As String
        Dim k, l As Integer
        Dim temZ, temString As String
        Dim tempI As Integer
        Dim tierText As String = ""

        On Error GoTo 888

        ' An empty group prints zeros, sets its own percentages to zero and returns.
        If startIndex > endIndex Then
            ' An empty top tier also clears topTemIntegers, so the discrimination step subtracts
            ' zeros instead of older values.
            If group = 1 Then output.topInteger = 0 : ReDim output.topTemIntegers(26)
            If group = 3 Then output.bottomInteger = 0
            tierText = tierText & "    0" & "    0"
            For k = 1 To items(itemId).maxChoice
                If k < 6 Or output.totalAnswerStat(itemId, k) > 0 Or k = _
                    items(itemId).answerIndex Then
                    tierText = tierText & "    0"
                End If
            Next k
            If group = 3 And rtfOn = 1 Then 'tier 3
                ' The first 12 characters (N and NA, 5 each, plus two spaces of the first option
                ' cell) stay outside the underline that marks the bottom of the table.
                tierText = Mid(tierText, 1, 12) & "\ul " & Mid(tierText, 13) & "\ul0 "
            End If

            Return tierText
        End If

        ' Reallocated on each call so the counts cover only this range. Rows go up to nItems, and
        ' only row itemId is used.
        output.tierAnswerStat = New Integer(inputFormat.nItems, 26) {}

        For k = startIndex To endIndex
            'to convert question-answer to integer
            tempI = optionIndex(items(itemId).correctAnswer, studs(k).rawAnswers(itemId))
            If tempI > 0 And tempI <= 26 Then
                output.tierAnswerStat(itemId, tempI) = output.tierAnswerStat(itemId, tempI) + 1
            Else
                output.tierAnswerStat(itemId, 0) = output.tierAnswerStat(itemId, 0) + 1
            End If
        Next

        ' l is at least 1 here because empty ranges returned above, so the percentage divisions
        ' below cannot divide by zero.
        l = endIndex - startIndex + 1


        temString = l
        temString = convertString(5, temString)
        tierText = tierText & temString


        tempI = System.Math.Round(output.tierAnswerStat(itemId, 0) / l * 100, 0)

        ' The NA column shows the raw count of missing or unrecognised answers, while the option
        ' columns show percentages.
        tempI = output.tierAnswerStat(itemId, 0)

        temZ = tempI
        temZ = convertString(5, temZ)
        tierText = tierText & temZ

        For k = 1 To items(itemId).maxChoice
            If k < 6 Or output.totalAnswerStat(itemId, k) > 0 Or k = _
                items(itemId).answerIndex Then
                ' Percentage of the tier choosing option k, e.g. 12 of 20 gives 60.
                tempI = System.Math.Round(output.tierAnswerStat(itemId, k) / l * 100, 0)

                If group = 1 Then

                    ' f1s keeps the raw top-tier count for the standard-error formula, while
                    ' topTemIntegers keeps the percentage for the discrimination subtraction.
                    output.f1s(k) = output.tierAnswerStat(itemId, k)
                    output.topTemIntegers(k) = tempI

                End If
                If k = items(itemId).answerIndex Then
                    If group = 1 Then
                        output.topInteger = tempI
                    End If
                    If group = 3 Then
                        output.bottomInteger = tempI
                    End If

                End If
                temZ = tempI
                temZ = StrDup(5 - Len(temZ), " ") & temZ
                tierText = tierText & temZ
            End If
        Next k
        If group = 3 And rtfOn = 1 Then 'tier 3
            tierText = Mid(tierText, 1, 12) & "\ul " & Mid(tierText, 13) & "\ul0 "
        End If

        Return tierText
888:
        ' On error, the message box is shown and the function returns Nothing to the caller's
        ' string concatenation.
        MsgBox(("ModuleAnalysis:" & System.Reflection.MethodBase.GetCurrentMethod().Name & "::" & Err.Description))
    End Function
    ''' <summary>
    ''' Analyses one continuous item. It computes tier means of itemPercentScores, overall
    ''' difficulty and SD, and builds quintile and group tables through MathModule3. It also gets
    ''' the correlation with totals, the corrected correlation and confidence limits, and per-group
    ''' discrimination with its standard error. The plain-text block always uses runFormat.quintiles
    ''' columns; the RTF block uses numUnequalGroup columns.
    ''' </summary>
    Public Sub runContinuous(ByVal itemId As Integer, ByVal itemScores() As Single, ByVal totalScores() As Single)
        Dim critR, lowerCon, upperCon As Single
        On Error GoTo 888

        Dim biserialText As String
        Dim bottomMeans() As Single, bottomScores() As Single
        Dim rn As Double
        Dim rPair, b As Single
        Dim corrLabel As String
        Dim k, df, topN, botN As Integer
        Dim idbText As String = ""
        Dim itemIdString As String
        Dim a As Single
        Dim middleMeans() As Single
        Dim R1, totalAnswer, nBottom, tierSize, nTop As Integer
        Dim prop1, prop2 As Double
        Dim rtfText As String = ""
        Dim result As Single
        Dim naString, nString, groupString, cellString, meanString, temString As String
        Dim tempScores() As Single
        Dim lineText As String
        Dim topMeans() As Single
        Dim topScores() As Single
        Dim difLevels() As Single
        Dim tempD() As Single
        Dim groupNo, gp As Integer

        ' Sized for every item, but only index itemId is used. Allocating them fresh each call
        ' makes the sums start at zero.
        ReDim topMeans(inputFormat.nItems - 1)
        ReDim middleMeans(inputFormat.nItems - 1)
        ReDim bottomMeans(inputFormat.nItems - 1)
        ReDim difLevels(inputFormat.nItems - 1)
        output.dpString = ""
        output.seString = ""

        R1 = 0
        totalAnswer = 0
        ' R1 counts the top-tier students and is the write index into topScores.
        If output.tEnd = 0 Then
            ReDim topScores(0)
        Else
            ReDim topScores(output.tEnd - output.tStart)
        End If

        'top group
        For k = output.tStart To output.tEnd
            topMeans(itemId) = topMeans(itemId) + studs(k).itemPercentScores(itemId)
            topScores(R1) = studs(k).percentageScores(itemId)
            R1 = R1 + 1
        Next k
        ' An empty range (start greater than end) gives a mean of 0 rather than a division by
        ' zero. Otherwise the mean is rounded to 2 decimals.
        If output.tStart > output.tEnd Then
            topMeans(itemId) = 0
        Else
            topMeans(itemId) = System.Math.Round(topMeans(itemId) / (output.tEnd - output.tStart + 1), 2)
        End If

        'middle group
        For k = output.mstart To output.mEnd
            middleMeans(itemId) = middleMeans(itemId) + studs(k).itemPercentScores(itemId)
        Next k
        If output.mstart > output.mEnd Then
            middleMeans(itemId) = 0
        Else
            middleMeans(itemId) = System.Math.Round(middleMeans(itemId) / (output.mEnd - output.mstart + 1), 2)
        End If

        'bottom group
        If output.bStart = 0 Then
            ReDim bottomScores(0)
        Else
            ReDim bottomScores(output.bEnd - output.bStart)
        End If
        totalAnswer = 0
        For k = output.bStart To output.bEnd
            bottomMeans(itemId) = bottomMeans(itemId) + studs(k).itemPercentScores(itemId)
            bottomScores(totalAnswer) = studs(k).percentageScores(itemId)
            totalAnswer = totalAnswer + 1
        Next k
        If output.bStart > output.bEnd Then
            bottomMeans(itemId) = 0
        Else
            bottomMeans(itemId) = System.Math.Round(bottomMeans(itemId) / (output.bEnd - output.bStart + 1), 2)
        End If
        'difLevel
        ReDim tempD(inputFormat.numStudents - 1)

        ' Difficulty is the mean item percentage over all students. tempD keeps the same values
        ' for the SD call.
        For k = 0 To inputFormat.numStudents - 1
            difLevels(itemId) = difLevels(itemId) + studs(k).itemPercentScores(itemId)
            tempD(k) = studs(k).itemPercentScores(itemId)
        Next k

        difLevels(itemId) = System.Math.Round(difLevels(itemId) / inputFormat.numStudents, 2)

        items(itemId).sd = MathModule3.getSSVSD(tempD, 2)

        ' result is the standard error of the difference between the top and bottom means, rounded
        ' to 1 decimal. It is printed as the last cell of the S.E. row.
        result = System.Math.Round(MathModule3.getSEDiff(items(itemId).sd, output.tEnd - output.tStart + 1, _
            output.bEnd - output.bStart + 1), 1)
        Call MathModule3.fTierQuintCont(itemId, output.tStart, output.tEnd, output.topQuintiles, output.topTierNA(itemId))
        Call MathModule3.fTierQuintCont(itemId, output.mstart, output.mEnd, output.middleQuintiles, output.middleTierNA(itemId))
        Call MathModule3.fTierQuintCont(itemId, output.bStart, output.bEnd, output.bottomQuintiles, output.bottomTierNA(itemId))

        ' item is read only after the MathModule3 calls and read again below, so it starts from
        ' items(itemId) as those calls left it.
        item = items(itemId)

        ' With unequal groups, the group tables are computed in unequalMode. Otherwise the
        ' quintile tables, quintile means and flags serve as the group tables, so the RTF group
        ' loops below work the same either way.
        If runFormat.unequal = True Then
            Call MathModule3.fTotalGpContRPT(itemId, 0, inputFormat.numStudents - 1, output.groups, 1, runFormat.unequalMode)
            Call MathModule3.fTierGpContRPT(itemId, output.tStart, output.tEnd, output.topTGroups, runFormat.unequalMode, output.topTierNA(itemId))
            Call MathModule3.fTierGpContRPT(itemId, output.mstart, output.mEnd, output.middleTGroups, runFormat.unequalMode, _
                output.middleTierNA(itemId))
            Call MathModule3.fTierGpContRPT(itemId, output.bStart, output.bEnd, output.bottomTGroups, runFormat.unequalMode, _
                output.bottomTierNA(itemId))
        Else
            output.groups = output.quintiles
            output.topTGroups = output.topQuintiles
            output.middleTGroups = output.middleQuintiles
            output.bottomTGroups = output.bottomQuintiles
            item.groupTestScoreMean = item.testScoreMean
            item.groupOnFlags = item.quintileOnFlags
            items(itemId) = item

        End If

        item = items(itemId)

        item.difLev = System.Math.Round(difLevels(itemId), 0)

        rPair = mathModule4.getRPair(itemScores, totalScores)
        item.correlation = mathModule4.roundup(rPair)


        ' Item scores are divided by the item weight before taking the SD. With at most two scores
        ' the SD is taken as 0, which makes the reliability rPair × a equal 0.
        ReDim tempScores(UBound(itemScores))
        For k = 0 To UBound(tempScores)
            tempScores(k) = itemScores(k) / item.weight
        Next
        If UBound(itemScores) > 1 Then
            a = MathModule3.getSSVSD(tempScores, 2)
        Else
            a = 0
        End If

        item.iri = mathModule4.roundup(rPair * a)

        Call getCon(rPair, UBound(itemScores), lowerCon, upperCon) '95%


        ' The corrected correlation uses totals with this item's own percentage score removed.
        ReDim tempD(UBound(totalScores))
        For k = 0 To UBound(totalScores)
            tempD(k) = totalScores(k) - studs(k).percentageScores(itemId)
        Next k

        b = mathModule4.getRPair(itemScores, tempD)
        lineText = ""
        If inputFormat.criterionScore Then
            critR = mathModule4.getRPair(itemScores, criteriaScores)
            critR = mathModule4.roundup(critR)
        End If


        rPair = mathModule4.roundup(rPair)
        b = mathModule4.roundup(b)
        item.correlationc = b

        corrLabel = " Correlation"
        biserialText = ""
        ' For a discrete-type item, the label becomes Pt.Biserial and reliability is recomputed as
        ' r × sqrt(p(1−p)) from the rounded difficulty. Biserial values use the same sqrt(p·q)/rn
        ' scaling as runDiscrete.
        If item.itemType = 0 Then 'discrete
            corrLabel = "Pt.Biserial"
            item.iri = mathModule4.roundup(rPair * (System.Math.Sqrt(item.difLev / 100 * (1 - (item.difLev / 100)))))
            item.ptBiserial = rPair
            item.ptBiserialc = b
            item.ptBiserialCrit = critR
            prop1 = 0
            For k = 0 To UBound(itemScores)
                If itemScores(k) > 0 Then
                    prop1 = prop1 + 1
                End If
            Next
            prop1 = prop1 / (UBound(itemScores) + 1)
            prop2 = 1 - prop1

            rn = mathModule4.getCoordinate(prop1)

            item.biserial = rPair * (System.Math.Sqrt(prop1 * prop2) / rn)
            item.biserial = mathModule4.roundup(item.biserial)
            item.biserialc = b * (System.Math.Sqrt(prop1 * prop2) / rn)
            item.biserialc = mathModule4.roundup(item.biserialc)
            If runFormat.includeBiser = 1 Then
                biserialText = "     \b " & _
                    "Biserial:" & "\b0 " & item.biserial & " " & "\b " & "Corrected-Biserial:" & "\b0 " & item.biserialc
            End If
        End If


        itemIdString = ""
        If inputFormat.iDsOn = True Then
            itemIdString = " ID:" & items(itemId).itemID
        End If
        ' Plain-text header: item number, quintile count, difficulty and correlation, then a
        ' numbered column for each quintile.
        idbText = idbText & itemId + 1 & " NumQuntiles:" & runFormat.quintiles & " Difficulty:" & System.Math.Round(difLevels(itemId), 0) & " " & corrLabel & ":" & rPair & _
         itemIdString & vbNewLine

        lineText = ""
        For groupNo = 1 To runFormat.quintiles
            lineText = lineText & groupNo & "    "
        Next groupNo
        idbText = idbText & StrDup(15, " ") & "    N   NA    " & lineText & "Score%" & vbNewLine

        'for rtf file 'N  --NA   %
        rtfText = rtfText & "{\cf3\fs24\b " & "Item: " & itemId + 1 & itemIdString & "}" & " \par " & "\b Difficulty:" & "\b0 " & item.difLev & _
                " \b " & corrLabel & ":" & "\b0 " & rPair & " (95% CI: " & lowerCon & " to " & upperCon & ") \b Corrected-" & corrLabel & ":" & "\b0 " & b & " \par " & biserialText & _
                "    \b "
        rtfText = rtfText & "Item-Reliability:" & "\b0 " & item.iri & " \par "

        If inputFormat.criterionScore Then
            rtfText = rtfText & "    \b " & corrLabel & " (Criterion Score):" & "\b0 " & critR & " \par "
        End If

        ' RTF group labels: the first number is right-aligned in 3 characters and the rest in 5,
        ' so they sit over the 5-wide value cells.
        rtfText = rtfText & StrDup(15, " ") & "    N   NA  "
        groupString = ""
        For k = 0 To runFormat.numUnequalGroup - 1
            lineText = k + 1
            If k = 0 Then
                lineText = convertString(3, lineText)
            Else
                lineText = convertString(5, lineText)
            End If
            groupString = groupString & lineText
        Next k

        rtfText = rtfText & "\ul " & groupString & "\ul0 "
        rtfText = rtfText & "  Scores(%) \par " & StrDup(27, " ") & "{\fs16 " & "% of N " & "}" & " \par "
        lineText = "All Examinees:"
        lineText = lineText & StrDup(15 - Len(lineText), " ")
        nString = inputFormat.numStudents
        nString = convertString(5, nString)
        naString = items(itemId).numNA
        naString = convertString(5, naString)

        lineText = lineText & nString & naString

        groupString = ""
        For k = 0 To runFormat.quintiles - 1
            ' Plain text shows quintile percentages; the RTF row below shows group percentages
            ' (the same values when groups are equal).
            temString = System.Math.Round(output.quintiles(itemId, k), 0)
            temString = convertString(5, temString)
            groupString = groupString & temString
        Next

        meanString = System.Math.Round(difLevels(itemId), 0)
        meanString = convertString(6, meanString)

        idbText = idbText & lineText & groupString & meanString & vbNewLine

        'used to output unequal along continuous
        groupString = ""
        For k = 0 To runFormat.numUnequalGroup - 1

            temString = System.Math.Round(output.groups(itemId, k), 0)

            temString = convertString(5, temString)
            groupString = groupString & temString
        Next
        rtfText = rtfText & lineText & groupString & meanString & " \par "

        '1.displaying top group info
        If output.tEnd = 0 And output.tStart > 0 Then
            tierSize = 0
        Else
            tierSize = output.tEnd - output.tStart + 1
        End If
        If tierSize <= 0 Then
            tierSize = 0
        End If

        naString = output.topTierNA(itemId)
        naString = convertString(5, naString)
        nString = tierSize
        nString = convertString(5, nString)
        lineText = "Top " & runFormat.tierPercent & "%:"
        lineText = lineText & StrDup(15 - Len(lineText), " ")
        lineText = lineText & nString & naString


        groupString = ""
        For k = 0 To runFormat.quintiles - 1
            temString = System.Math.Round(output.topQuintiles(itemId, k), 0)
            temString = convertString(5, temString)
            groupString = groupString & temString
        Next
        meanString = System.Math.Round(topMeans(itemId), 0)
        meanString = convertString(6, meanString)
        idbText = idbText & lineText & groupString & meanString & vbNewLine

        groupString = ""
        For k = 0 To runFormat.numUnequalGroup - 1

            temString = System.Math.Round(output.topTGroups(itemId, k), 0)

            temString = convertString(5, temString)
            groupString = groupString & temString
        Next

        rtfText = rtfText & lineText & groupString & meanString & " \par "

        '2.displaying middle group info
        If output.mEnd = 0 Then
            tierSize = 0
        Else
            tierSize = output.mEnd - output.mstart + 1
        End If
        If tierSize <= 0 Then
            tierSize = 0
        End If

        naString = output.middleTierNA(itemId)
        naString = convertString(5, naString)
        nString = tierSize
        nString = convertString(5, nString)
        lineText = "Middle " & 100 - 2 * runFormat.tierPercent & "%:"
        lineText = lineText & StrDup(15 - Len(lineText), " ")
        lineText = lineText & nString & naString
        groupString = ""
        For k = 0 To runFormat.quintiles - 1
            temString = System.Math.Round(output.middleQuintiles(itemId, k), 0)
            temString = convertString(5, temString)
            groupString = groupString & temString
        Next
        meanString = System.Math.Round(middleMeans(itemId), 0)
        meanString = convertString(6, meanString)
        idbText = idbText & lineText & groupString & meanString & vbNewLine

        groupString = ""
        For k = 0 To runFormat.numUnequalGroup - 1

            temString = System.Math.Round(output.middleTGroups(itemId, k), 0)

            temString = convertString(5, temString)
            groupString = groupString & temString
        Next

        rtfText = rtfText & lineText & groupString & meanString & " \par "

        '3.displaying bottom group info
        If output.bEnd = 0 Then
            tierSize = 0
        Else
            tierSize = output.bEnd - output.bStart + 1
        End If

        If tierSize <= 0 Then
            tierSize = 0
        End If
        nString = tierSize
        nString = convertString(5, nString)
        naString = output.bottomTierNA(itemId)
        naString = convertString(5, naString)


        lineText = "Bottom " & runFormat.tierPercent & "%:"
        lineText = lineText & StrDup(15 - Len(lineText), " ")
        lineText = lineText & nString & naString
        groupString = ""
        naString = output.bottomTierNA(itemId)
        For k = 0 To runFormat.quintiles - 1
            temString = System.Math.Round(output.bottomQuintiles(itemId, k), 0)
            temString = convertString(5, temString)
            groupString = groupString & temString
        Next
        meanString = System.Math.Round(bottomMeans(itemId), 0)
        meanString = convertString(6, meanString)

        idbText = idbText & lineText & groupString & meanString & vbNewLine

        groupString = ""
        For k = 0 To runFormat.numUnequalGroup - 1

            temString = System.Math.Round(output.bottomTGroups(itemId, k), 0)

            temString = convertString(5, temString)
            groupString = groupString & temString
            ' While the bottom row is built, dpString collects each group's top % minus bottom %,
            ' e.g. 70 − 30 = 40.
            cellString = System.Math.Round(output.topTGroups(itemId, k) - output.bottomTGroups(itemId, k), 0)
            output.dpString = output.dpString & convertString(5, cellString)
        Next

        ' The bottom row's group cells are underlined after their first two characters, which
        ' closes the table visually.
        rtfText = rtfText & lineText & Mid(groupString, 1, 2) & "\ul " & _
            Mid(groupString, 3) & "\ul0 " & meanString & " \par "

        lineText = "Scores (%):"
        lineText = lineText & StrDup(25 - Len(lineText), " ")
        groupString = ""
        For k = 0 To runFormat.quintiles - 1
            temString = items(itemId).testScoreMean(k)
            temString = convertString(5, temString)
            groupString = groupString & temString
        Next
        meanString = outputFormat.classAverage
        meanString = convertString(6, meanString)
        idbText = idbText & lineText & groupString & meanString & vbNewLine

        groupString = ""
        For k = 0 To runFormat.numUnequalGroup - 1
            temString = items(itemId).groupTestScoreMean(k)
            temString = convertString(5, temString)
            groupString = groupString & temString
        Next
        rtfText = rtfText & lineText & groupString & meanString & " \par "

        ' Overall discrimination is the top-tier mean minus the bottom-tier mean, rounded, e.g.
        ' 72.4 − 41.8 = 30.6 becomes 31.
        df = System.Math.Round(topMeans(itemId) - bottomMeans(itemId), 0)


        idbText = idbText & "Discrimination: " & df & vbNewLine

        idbText = idbText & "Next-----" & vbNewLine & vbNewLine

        item.disInd = df

        nTop = output.tEnd - output.tStart + 1
        nBottom = output.bEnd - output.bStart + 1


        ' Group counts are rebuilt from percentages and tier sizes, e.g. 40% of a 25-student tier
        ' gives 10, and passed to getSEDP. Each SE is rounded to 2 decimals and scaled by 100.
        For gp = 0 To runFormat.numUnequalGroup - 1
            topN = System.Math.Round(output.topTGroups(itemId, gp) / 100 * nTop, 0)
            botN = System.Math.Round(output.bottomTGroups(itemId, gp) / 100 * nBottom, 0)
            cellString = System.Math.Round(mathModule4.getSEDP(topN, botN, nTop, nBottom), 2) * 100

            output.seString = output.seString & convertString(5, cellString)
        Next

        If totalAnswer > 0 And R1 > 0 Then
            cellString = " "
        Else
            cellString = " "
        End If

        ' The SE of the mean difference from MathModule3 is appended as the final 6-wide cell.
        lineText = result

        output.seString = output.seString & convertString(6, lineText)
        cellString = System.Math.Round(topMeans(itemId) - bottomMeans(itemId), 0)
        lineText = "Discrimination:"
        lineText = lineText & StrDup(25 - Len(lineText), " ")
        ' The discrimination row gets its label in front and the overall mean difference as its
        ' last 6-wide cell.
        output.dpString = lineText & output.dpString & convertString(6, cellString) & " \par "
        lineText = "S.E. of Discrimination:"
        lineText = lineText & StrDup(25 - Len(lineText), " ")
        output.seString = lineText & output.seString & " \par \par "
        rtfText = rtfText & output.dpString
        rtfText = rtfText & output.seString


        item.idbString = idbText
        item.rtfString = rtfText
        items(itemId) = item
        Exit Sub
888:
        MsgBox(("ModuleAnalysis:" & System.Reflection.MethodBase.GetCurrentMethod().Name & "::" & Err.Description))
    End Sub
    ''' <summary>
    ''' Right-aligns text within a field of the given width, e.g. ("7", 5) gives "    7". Text
    ''' already that long or longer gets a single leading space so adjacent fields stay apart, e.g.
    ''' ("123456", 5) gives " 123456".
    ''' </summary>
    Private Function convertString(ByVal length As Integer, ByVal stringx As String) As String
        On Error GoTo 888

        If Len(stringx) < length Then
            stringx = StrDup(length - Len(stringx), " ") & stringx
        Else
            stringx = " " & stringx
        End If
        Return stringx

888:
        MsgBox(("MathModuleAnalysis:" & _
                    System.Reflection.MethodBase.GetCurrentMethod().Name & "::" & Err.Description))
    End Function
    ''' <summary>
    ''' Calls getCon twice, first with zelt 0 and then with zelt 1. The ByRef limits hold the second
    ''' call's result.
    ''' </summary>
    Public Sub getCon2(ByVal r As Single, ByVal n As Integer, ByRef lowercon As Single, ByRef uppercon As Single)
        'gets the confidence limit of probability
        output.zelt = 0
        output.zelt = 0
        Call getCon(r, n, lowercon, uppercon)
        output.zelt = output.zelt + 1
        Call getCon(r, n, lowercon, uppercon)

    End Sub
    ''' <summary>
    ''' Computes 95% confidence limits for a correlation r using the Fisher z-transformation,
    ''' atanh(r) ± 1.95996/sqrt(n−3), where n is the count after adding 1 to the UBound passed in.
    ''' With fewer than 3 values or |r| &gt; 1, it returns without touching the limits. Each limit
    ''' is mapped back to a correlation by stepping through thousandths. For example, r = 0.5 with
    ''' 28 values gives z = 0.549 ± 0.392 and limits 0.157 to 0.735.
    ''' </summary>
    Public Sub getCon(ByVal r As Double, ByVal n As Integer, ByRef lowercon As Single, ByRef uppercon As Single)
        Dim intervalconstant As Double
        On Error GoTo 888

        n = n + 1
        If n < 3 Then Exit Sub
        Dim upperint, Sum, upps, brac1, brac2, q As Double
        Dim tempvalue, lowers, uppers, zs, temp As Double

        Sum = 0
        brac1 = 0
        brac2 = 0
        upps = 0
        zs = 0

        'Fisher z-transformation of r with 95% limits;
        'a perfect correlation is moved just inside the limits
        If r * r = 1 Then
            r = r * 0.999
        End If

        ' After the ±1 adjustment, only values outside [−1, 1] reach this exit. Without the
        ' adjustment, Log(0) would appear at exactly ±1.
        If (r * r > 1) Then
            Exit Sub
        End If

        brac2 = 1 * r + 1
        brac1 = 1 - r


        temp = (Math.Log(brac2) - Math.Log(brac1)) / 2

        q = 1 / Math.Sqrt(n - 3)

        uppers = 1 * temp + q * 1.95996
        lowers = temp - q * 1.95996

        'lower part of the interval
        upperint = -1000
        ' Stepping up from −0.999, the lower limit is the first thousandth whose atanh reaches
        ' lowers. The result is rounded up to a thousandth and never below −0.999; the −10 start
        ' makes the loop run at least once.
        tempvalue = -10
        Do While lowers > tempvalue
            upperint = upperint + 1
            intervalconstant = (upperint / 1000)
            tempvalue = (Math.Log(intervalconstant + 1) - Math.Log(1 - intervalconstant)) / 2
        Loop
        lowercon = intervalconstant

        'upper part of the interval
        upperint = 1000
        ' Stepping down from 0.999, the upper limit is the first thousandth whose atanh falls to
        ' uppers or below. It is rounded down and never above 0.999.
        tempvalue = 10
        Do While uppers < tempvalue
            upperint = upperint - 1
            intervalconstant = (upperint / 1000)
            tempvalue = (Math.Log(intervalconstant + 1) - Math.Log(1 - intervalconstant)) / 2
        Loop
        uppercon = intervalconstant

        Exit Sub
888:
        MsgBox(("MathModuleAnalysis:" & _
                    System.Reflection.MethodBase.GetCurrentMethod().Name & "::" & Err.Description))
    End Sub

    ''' <summary>
    ''' Splits studs into top, middle and bottom index ranges close to tierPercent / (100 −
    ''' 2·tierPercent) / tierPercent. It starts with the middle as just the students holding the
    ''' median rank, with the top before it and the bottom after it. It then repeatedly moves a
    ''' whole rank block from the top or bottom into the middle while getDeviation from the target
    ''' sizes falls. Whole rank blocks are moved only if students of equal rank are adjacent in
    ''' studs. An empty range is written as start 0, end −1.
    ''' </summary>
    Public Sub splitThree()
        Dim bEndGp As Integer
        Dim bottomGain As Single
        Dim r1_gp, count1, count2, r4_gp, r2_gp, r3_gp As Integer
        Dim topGain As Single
        On Error GoTo 888
        Dim bothGain As Single
        Dim t4, goodc As Boolean
        Dim i As Integer
        Dim tBasis, mBasis, bBasis As Single

        ' Target sizes, e.g. 100 students and tierPercent 27 give 27 top, 27 bottom and 46 middle.
        tBasis = runFormat.tierPercent / 100 * studs.Count
        bBasis = tBasis

        mBasis = studs.Count - tBasis - bBasis
        Dim r3_rank, topRank, midIndex As Integer
        Dim t2 As Boolean = True
        Dim r0_gp As Integer
        Dim bothDev, bottomDev, topDev, baseDev As Single
        Dim r1_rank, r2_rank As Integer

        ' Median rank: with 101 students, index 50. With 100, indexes 50 (49.5 rounded away from
        ' zero) and 49 are compared. When their ranks differ, the rank held by fewer students is
        ' used, and r2_rank on a tie.
        If studs.Count Mod 2 = 1 Then
            midIndex = Int((studs.Count - 1) / 2)
            r0_gp = studs(midIndex).rank
        Else
            temInteger = Math.Round((studs.Count - 1) / 2, 0, MidpointRounding.AwayFromZero)
            r1_rank = studs(temInteger).rank
            temInteger = Int((studs.Count - 1) / 2)
            r2_rank = studs(temInteger).rank
            If r1_rank = r2_rank Then
                r0_gp = r1_rank
            Else
                i = 0
                goodc = False
                Do While i <= studs.Count - 1
                    If studs(i).rank = r1_rank Then
                        count1 = count1 + 1
                    Else
                        If studs(i).rank = r2_rank Then
                            count2 = count2 + 1
                        End If
                    End If


                    i = i + 1
                Loop

                If count1 < count2 Then
                    r0_gp = r1_rank
                Else
                    r0_gp = r2_rank
                End If
            End If
        End If

        ' mstart is the first index holding the median rank and mEnd is the last, so the whole
        ' tied block starts in the middle.
        i = 0
        goodc = False
        Do While i <= studs.Count - 1 And goodc = False
            If studs(i).rank = r0_gp Then
                output.mstart = i
                goodc = True
            End If
            i = i + 1
        Loop

        i = studs.Count - 1
        goodc = False

        Do While i >= 0 And goodc = False
            If studs(i).rank = r0_gp Then
                output.mEnd = i
                goodc = True


            End If
            i = i - 1
        Loop

        ' When the median block begins at index 0, the top is empty and stored as (0, −1).
        If output.mstart <> 0 Then
            output.tStart = 0
            output.tEnd = output.mstart - 1
        Else
            output.tStart = 0
            output.tEnd = -1
        End If

        ' When the median block reaches the last student, the bottom is empty and stored as (0,
        ' −1).
        If output.mEnd <> studs.Count - 1 Then
            output.bStart = output.mEnd + 1
            output.bEnd = studs.Count - 1

        Else
            output.bStart = 0
            output.bEnd = -1
        End If

        Do While t2
            t2 = False
            baseDev = MathModule3.getDeviation(tBasis, mBasis, bBasis, output.tStart, output.tEnd, output.mstart, output.mEnd, output.bStart, output.bEnd)

            'deviation from moving the top end down
            If output.tEnd <= 0 Then
                t4 = True
                topGain = 0
            Else
                ' The candidate move puts the whole rank block at the end of the top tier into the
                ' middle. r2_gp is that block's first index, and r3_gp becomes the new top end (−1
                ' if the top would empty).
                topRank = studs(output.tEnd).rank

                i = 0
                goodc = False
                Do While i <= studs.Count - 1 And goodc = False
                    If studs(i).rank = topRank Then
                        r2_gp = i
                        r3_gp = i - 1
                        goodc = True
                    End If
                    i = i + 1
                Loop
                topDev = MathModule3.getDeviation(tBasis, mBasis, bBasis, output.tStart, r3_gp, r2_gp, output.mEnd, output.bStart, output.bEnd)
                topGain = baseDev - topDev
            End If

            'deviation from moving the bottom start up
            If output.bStart = 0 Then
                t4 = False
                bottomGain = 0
            Else
                ' The candidate move puts the whole rank block at the start of the bottom tier
                ' into the middle. r4_gp is that block's last index and becomes the new middle
                ' end.
                r3_rank = studs(output.bStart).rank

                i = studs.Count - 1
                goodc = False
                Do While i >= 0 And goodc = False
                    If studs(i).rank = r3_rank Then
                        r4_gp = i
                        r1_gp = i + 1
                        bEndGp = output.bEnd
                        goodc = True
                        ' When the block runs to the last student, the bottom would be empty; it
                        ' is written with end −1 so its start exceeds its end.
                        If r4_gp = studs.Count - 1 Then 'exceptional case
                            r1_gp = studs.Count - 1
                            bEndGp = -1
                        End If
                    End If

                    i = i - 1

                Loop
                bottomDev = MathModule3.getDeviation(tBasis, mBasis, bBasis, output.tStart, output.tEnd, output.mstart, _
                        r4_gp, r1_gp, bEndGp)
                bottomGain = baseDev - bottomDev
            End If

            ' The move with the larger gain is applied and the loop repeats. When both gains are
            ' equal and positive, the two moves are tried together and kept only if that also
            ' lowers the deviation. The loop stops when no move helps.
            If topGain <= 0 And bottomGain <= 0 Then
                t2 = False
            ElseIf topGain > bottomGain Then
                t2 = True
                output.mstart = r2_gp
                output.tEnd = r3_gp
            ElseIf bottomGain > topGain Then
                t2 = True
                output.mEnd = r4_gp
                output.bStart = r1_gp
                output.bEnd = bEndGp
            ElseIf topGain > 0 Then
                t2 = True
                bothDev = MathModule3.getDeviation(tBasis, mBasis, bBasis, output.tStart, r3_gp, r2_gp, r4_gp, r1_gp, bEndGp)
                bothGain = baseDev - bothDev
                If bothGain > 0 Then
                    output.tEnd = r3_gp
                    output.mstart = r2_gp
                    output.mEnd = r4_gp
                    output.bStart = r1_gp
                    output.bEnd = bEndGp
                Else
                    t2 = False
                End If
            Else
                t2 = False
            End If
        Loop

        ' When the top ends up empty but the bottom does not, the middle range becomes the top and
        ' the middle is left empty.
        If output.tEnd = -1 And output.bEnd > -1 Then
            output.tStart = output.mstart
            output.tEnd = output.mEnd
            output.mstart = 0
            output.mEnd = -1
        End If
        Exit Sub
888:
        MsgBox(("MathModuleAnalysis:" & _
                      System.Reflection.MethodBase.GetCurrentMethod().Name & "::" & Err.Description))
    End Sub


End Module
