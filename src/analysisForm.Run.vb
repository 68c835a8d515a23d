' Handles runButton.Click. It checks the two output file names and loads the scores if needed,
' then computes whole-test statistics and per-item results and writes a text item file followed by
' an RTF report. Data flows from the studs and items collections into the totals in outputFormat.
' After that, studs is sorted by percent total and ranked, and the per-item routines, quintile
' helpers and graph drawing run on that order. Each active item's rtfString and idbString are
' joined in item order into the two outputs. Graphs are drawn to bitmaps, pasted into richTextBox1
' through the clipboard, and its Rtf text is wrapped into the report string.
Partial Public Class analysisForm
    Inherits System.Windows.Forms.Form

    Private Sub runButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles runButton.Click
        ' From here on, any runtime error jumps to label 888. This includes the file writes and
        ' the graph drawing. A failure partway through therefore stops without writing the
        ' remaining output and without enabling the read buttons.
        On Error GoTo 888
        Dim vi, Mi, mj As Integer
        Dim passCount As Integer
        Dim halfToggle As Integer
        ' These Single accumulators start at 0 by language default, and the sums below depend on
        ' that. Only rawSum, tally and unweightSum are reset explicitly. Later, tally is reused as
        ' the rank counter.
        Dim k1, rawSum, dev, unweightDev, disDev, sum1, sum2, conVarSum, unweightSum, covCoef, rawDev, tally, unweightDisSum, unweightConSum As Single
        Dim arg3() As String
        Dim fPath1, fPath2 As String
        Dim arg1(), arg2() As Single
        Dim array1() As Single
        Dim myBitmap2 As Bitmap
        Dim fWriter As IO.StreamWriter
        Dim outputStringGraph, outIndbString, lineString, difDisString, snum As String
        Dim nNumItemsOn, remainder As Integer

        ' check for bad file entry July 2018
        OutfileName1.Text = Trim(OutfileName1.Text)
        ' The name is trimmed first, so a name made only of spaces counts as empty and is
        ' rejected.
        If Len(OutfileName1.Text) = 0 Then
            MsgBox("No output Indb text file name")
            Exit Sub
        End If
        ' Nine characters, at indexes 0 to 8, that Windows does not allow in file names. The same
        ' list is checked against both output names.
        Dim badcharlist(8) As Char
        badcharlist(0) = "/"
        badcharlist(1) = "\"
        badcharlist(2) = ":"
        badcharlist(3) = "*"
        badcharlist(4) = "?"
        badcharlist(5) = "<"
        badcharlist(6) = ">"
        badcharlist(7) = "|"
        badcharlist(8) = ControlChars.Quote
        ' InStr returns a 1-based position, or 0 when the character is absent. A bad character
        ' anywhere in the name, as in "a:b.txt", ends the handler before any file is touched.
        For vi = 0 To UBound(badcharlist)
            ' error message with a syntax reminder
            If InStr(OutfileName1.Text, badcharlist(vi)) > 0 Then
                MsgBox("File name cannot use / \ : * ? < > | """)
                Exit Sub
            End If
        Next
        ' does not allow filename overwrite - Feb 2017
        fPath1 = outputPath.Text & "\" & OutfileName1.Text
        ' The path is the output folder text joined to the name with a backslash. If that file
        ' exists, the user must confirm, and Yes lets the StreamWriter further down replace it.
        If IO.File.Exists(fPath1) Then
            temInteger = MsgBox("File: " & OutfileName1.Text & " already existed." & " Overwrite ? ", MsgBoxStyle.YesNo)
            ' Answering No cancels the run.
            If temInteger = vbNo Then Exit Sub
        End If

        ' Check the file name before constructing the path from it - Jan 12, 2019
        OutFileName2.Text = Trim(OutFileName2.Text)
        ' A name shorter than five characters cannot hold at least one character plus ".rtf", so
        ' "x.rtf" is the shortest name accepted.
        If Len(OutFileName2.Text) = 0 Or Len(OutFileName2.Text) < 5 Then
            MsgBox("No valid output rpt file name")
            Exit Sub
        End If
        ' Mid starting at Len - 3 returns the last four characters. For "Report.Rtf" that is
        ' ".Rtf", which UCase turns into ".RTF", so the extension check ignores case.
        If UCase(Mid(OutFileName2.Text, Len(OutFileName2.Text) - 3)) <> ".RTF" Then
            MsgBox("Report file extension must be rtf ")
            Exit Sub
        End If
        ' Bad character check added 4/10/20
        For vi = 0 To UBound(badcharlist)
            ' error message with a syntax reminder
            If InStr(OutFileName2.Text, badcharlist(vi)) > 0 Then
                MsgBox("File name cannot use / \ : * ? < > | """)
                Exit Sub
            End If
        Next
        ' does not allow filename overwrite - Feb 2017
        fPath2 = outputPath.Text & "\" & OutFileName2.Text
        ' Both names are fully checked and confirmed before any computation starts, so cancelling
        ' at either prompt leaves existing output files untouched.
        If IO.File.Exists(fPath2) Then
            temInteger = MsgBox("File: " & OutFileName2.Text & " already existed." & " Overwrite ? ", MsgBoxStyle.YesNo)
            If temInteger = vbNo Then Exit Sub
        End If

        ' check if students scores already read
        If Not inputFormat.inputScoresRead Then
            ' Scores are read only once per input. A fresh list replaces studs before readScores
            ' fills it. If reading fails, the run, specify, unequal-group and change-path controls
            ' are disabled and the handler exits.
            studs = New List(Of studStruct)
            If Not readScores() Then
                runButton.Enabled = False : specifyButton.Enabled = False : unequalLabel.Enabled = False
                changePathButton.Enabled = False : Exit Sub
            End If
        End If
        ' step4Reset runs on every click, after any score read and before the student count is
        ' checked.
        Call step4Reset()
        ' check validity of inputs
        If inputFormat.numStudents = 0 Then
            MsgBox("No Student data read")
            runButton.Enabled = False : specifyButton.Enabled = False : unequalLabel.Enabled = False
            changePathButton.Enabled = False : Exit Sub
        End If
        ' Number of groups specified cannot be larger than number of subjects - Jan 2018
        If runFormat.analysisType <> 1 And runFormat.numUnequalGroup > inputFormat.numStudents Then
            MsgBox("Number of groups cannot be larger than number of sutdents(records)")
            Exit Sub
        End If

        messageLabel.Text = "Processing...wait"
        messageLabel.Visible = True

        ' Every item is visited, but only active items (onFlag = 1) add to student totals and item
        ' statistics. halfToggle starts at 0 and flips only on active items. The first active item
        ' goes to aFinalScore, the second to bFinalScore, the third back to aFinalScore, and so
        ' on.
        For vi = 0 To inputFormat.nItems - 1
            item = items(vi)
            If items(vi).onFlag = 1 Then
                ' Tally pass/fail
                passCount = 0
                For Mi = 0 To inputFormat.numStudents - 1
                    ' Totals are added to rather than assigned, so they build on whatever the
                    ' student records hold when this loop starts. Unweighted raw scores also go
                    ' into a dichotomous subtotal (itemType 0) or a continuous one.
                    studs(Mi).percentTotalScore = studs(Mi).percentTotalScore + studs(Mi).percentageScores(vi)
                    studs(Mi).rawTotalScore = studs(Mi).rawTotalScore + studs(Mi).rawScores(vi)
                    studs(Mi).rawTotalScoreUnweight = studs(Mi).rawTotalScoreUnweight + studs(Mi).rawScoresUnweight(vi)
                    ' total score unweight separate for dichto and contin - added April 2019
                    ' only if both on
                    If items(vi).itemType = 0 Then
                        studs(Mi).rawTotalScoreUnweightDis = studs(Mi).rawTotalScoreUnweightDis + studs(Mi).rawScoresUnweight(vi)
                    Else
                        studs(Mi).rawTotalScoreUnweightCon = studs(Mi).rawTotalScoreUnweightCon + studs(Mi).rawScoresUnweight(vi)
                    End If

                    ' A student passes the item at 50 percent or more of it. A score of 50 counts
                    ' as a pass; 49.9 does not.
                    If studs(Mi).itemPercentScores(vi) >= 50 Then passCount = passCount + 1
                    If halfToggle = 0 Then
                        studs(Mi).aFinalScore = studs(Mi).aFinalScore + studs(Mi).percentageScores(vi)
                    Else
                        studs(Mi).bFinalScore = studs(Mi).bFinalScore + studs(Mi).percentageScores(vi)
                    End If
                Next
                halfToggle = 1 - halfToggle
                ' The pass rate is a fraction. For example, 30 passes among 40 students gives
                ' 0.75, which adds 0.75 × 0.25 = 0.1875 to sum1, and also to sum2 when the item is
                ' dichotomous. numStudents cannot be zero here because of the earlier check.
                item.pass = passCount / inputFormat.numStudents
                ' tally sum variance for alpha/kr20 - change April 2019
                sum1 = sum1 + item.pass * (1 - item.pass)
                ' this is first tally item variance for dichotomous
                If item.itemType = 0 Then
                    sum2 = sum2 + item.pass * (1 - item.pass)
                End If
                ' item was loaded from items(vi) at the top of the loop. It is written back here
                ' once pass has been set.
                items(vi) = item
            End If
        Next
        ' These sums become means only when positive. A zero or negative sum gives a mean of 0,
        ' with no division by numStudents. For example, percent totals of 60 and 80 give a tally
        ' of 140 and a mean of 70.
        rawSum = 0
        tally = 0
        unweightSum = 0
        For Mi = 0 To inputFormat.numStudents - 1
            tally = tally + studs(Mi).percentTotalScore
            rawSum = rawSum + studs(Mi).rawTotalScore
            unweightSum = unweightSum + studs(Mi).rawTotalScoreUnweight
            unweightDisSum = unweightDisSum + studs(Mi).rawTotalScoreUnweightDis
            unweightConSum = unweightConSum + studs(Mi).rawTotalScoreUnweightCon
        Next
        outputFormat.variance = 0 : outputFormat.rawVariance = 0
        outputFormat.rawVarianceUnweight = 0
        ' total score unweight separate for dichto and contin - added April 2019
        outputFormat.rawVarianceUnweightDis = 0 : outputFormat.rawVarianceUnweightCon = 0

        If tally > 0 Then
            outputFormat.mean = tally / inputFormat.numStudents
        Else
            outputFormat.mean = 0
        End If
        If rawSum > 0 Then
            outputFormat.rawMean = rawSum / inputFormat.numStudents
        Else
            outputFormat.rawMean = 0
        End If
        If unweightSum > 0 Then
            outputFormat.rawMeanUnweight = unweightSum / inputFormat.numStudents
        Else
            outputFormat.rawMeanUnweight = 0
        End If
        ' total score unweight separate for dichto and contin - added April 2019
        If unweightConSum > 0 Then
            outputFormat.rawMeanUnweightCon = unweightConSum / inputFormat.numStudents
        Else
            outputFormat.rawMeanUnweightCon = 0
        End If
        ' total score unweight separate for dichto and contin - added April 2019
        If unweightDisSum > 0 Then
            outputFormat.rawMeanUnweightDis = unweightDisSum / inputFormat.numStudents
        Else
            outputFormat.rawMeanUnweightDis = 0
        End If
        ' These are sums of squared deviations from the means above. They are divided by N further
        ' down, so the results are population variances. With totals of 60 and 80, the deviations
        ' are −10 and 10, the sum is 200, the variance is 200 / 2 = 100 and the SD is 10.
        For Mi = 0 To inputFormat.numStudents - 1
            dev = studs(Mi).percentTotalScore - outputFormat.mean
            outputFormat.variance = outputFormat.variance + dev * dev
            rawDev = studs(Mi).rawTotalScore - outputFormat.rawMean
            outputFormat.rawVariance = outputFormat.rawVariance + rawDev * rawDev
            unweightDev = studs(Mi).rawTotalScoreUnweight - outputFormat.rawMeanUnweight
            outputFormat.rawVarianceUnweight = outputFormat.rawVarianceUnweight + unweightDev * unweightDev
            ' changes April 2019
            disDev = studs(Mi).rawTotalScoreUnweightDis - outputFormat.rawMeanUnweightDis
            outputFormat.rawVarianceUnweightDis = outputFormat.rawVarianceUnweightDis + disDev * disDev
            dev = studs(Mi).rawTotalScoreUnweightCon - outputFormat.rawMeanUnweightCon
            outputFormat.rawVarianceUnweightCon = outputFormat.rawVarianceUnweightCon + dev * dev
        Next
        ' The active-item counts are rebuilt from zero on every run. They must be set before the
        ' KR-20 and alpha formulas below, which divide by them.
        inputFormat.nItemsOn = 0 : inputFormat.nDisItemsOn = 0 : inputFormat.nConItemsOn = 0
        For vi = 0 To inputFormat.nItems - 1
            If items(vi).onFlag = 1 Then
                inputFormat.nItemsOn = inputFormat.nItemsOn + 1
                If items(vi).itemType = 0 Then
                    inputFormat.nDisItemsOn = inputFormat.nDisItemsOn + 1
                Else
                    inputFormat.nConItemsOn = inputFormat.nConItemsOn + 1
                    ' For each active continuous item, its unweighted raw column goes into a fresh
                    ' array, and the getSSVSD value for that column is added to conVarSum. The
                    ' alpha calculation below divides this sum by the getSSVSD value of the
                    ' students' continuous totals.
                    ReDim arg1(inputFormat.numStudents - 1)
                    For Mi = 0 To inputFormat.numStudents - 1
                        arg1(Mi) = studs(Mi).rawScoresUnweight(vi)
                    Next
                    conVarSum = conVarSum + MathModule3.getSSVSD(arg1, 0)
                End If
            End If
        Next

        ' N is held as a Single for the divisions below. temSingle is reused later for the
        ' getSSVSD value of the continuous totals.
        temSingle = inputFormat.numStudents
        ' Each variance is divided by N only when positive, and its SD is taken only when the
        ' divided value is still positive. A zero variance therefore gives an SD of 0 without
        ' calling Math.Sqrt.
        If outputFormat.variance > 0 Then : outputFormat.variance = outputFormat.variance / temSingle : Else : outputFormat.variance = 0 : End If
        If outputFormat.variance > 0 Then : outputFormat.sDeviation = Math.Sqrt(outputFormat.variance) : Else : outputFormat.sDeviation = 0 : End If
        If outputFormat.rawVariance > 0 Then : outputFormat.rawVariance = outputFormat.rawVariance / temSingle : Else : outputFormat.rawVariance = 0 : End If
        If outputFormat.rawVariance > 0 Then : outputFormat.rawSD = Math.Sqrt(outputFormat.rawVariance) : Else : outputFormat.rawSD = 0 : End If

        ' This KR-20 covers all active items against the weighted raw variance. It must stay below
        ' the division by N just above. Example: 10 active items, sum2 = 2 and rawVariance = 5
        ' give 10/9 × (1 − 0.4) ≈ 0.667. With one active item or zero variance, it is 0.
        If outputFormat.rawVariance > 0 And inputFormat.nItemsOn > 1 Then : outputFormat.kr20 = inputFormat.nItemsOn / (inputFormat.nItemsOn - 1) * (1 - sum2 / outputFormat.rawVariance) : Else : outputFormat.kr20 = 0 : End If
        If outputFormat.rawVarianceUnweight > 0 Then : outputFormat.rawVarianceUnweight = outputFormat.rawVarianceUnweight / temSingle : Else : outputFormat.rawVarianceUnweight = 0 : End If
        If outputFormat.rawVarianceUnweight > 0 Then : outputFormat.rawSDUnweight = Math.Sqrt(outputFormat.rawVarianceUnweight) : Else : outputFormat.rawSDUnweight = 0 : End If
        ' changes April 2019
        If outputFormat.rawVarianceUnweightDis > 0 Then : outputFormat.rawVarianceUnweightDis = outputFormat.rawVarianceUnweightDis / temSingle : Else : outputFormat.rawVarianceUnweightDis = 0 : End If
        If outputFormat.rawVarianceUnweightDis > 0 Then : outputFormat.rawSDUnweightDis = Math.Sqrt(outputFormat.rawVarianceUnweightDis) : Else : outputFormat.rawSDUnweightDis = 0 : End If
        If outputFormat.rawVarianceUnweightCon > 0 Then : outputFormat.rawVarianceUnweightCon = outputFormat.rawVarianceUnweightCon / temSingle : Else : outputFormat.rawVarianceUnweightCon = 0 : End If
        If outputFormat.rawVarianceUnweightCon > 0 Then : outputFormat.rawSDUnweightCon = Math.Sqrt(outputFormat.rawVarianceUnweightCon) : Else : outputFormat.rawSDUnweightCon = 0 : End If

        ' calculate sderror for KRr for dichotomous - change April 2019
        If inputFormat.nDisItemsOn > 0 Then
            ' This KR-20 covers dichotomous items only, using their count and the variance of
            ' their unweighted totals. Example: 4 items, sum2 = 0.8 and a variance of 2 give 4/3 ×
            ' 0.6 = 0.8.
            If outputFormat.rawVarianceUnweightDis > 0 And inputFormat.nDisItemsOn > 1 Then : outputFormat.rawKr20 = inputFormat.nDisItemsOn / (inputFormat.nDisItemsOn - 1) * (1 - sum2 / outputFormat.rawVarianceUnweightDis) : Else : outputFormat.rawKr20 = 0 : End If
            ' A rawKr20 above 1 sets the standard error to 0, which keeps 1 − rawKr20 non-negative
            ' under the square root. Otherwise the error is SD × √(1 − r); for example, SD 2 and r
            ' 0.75 give 1.
            If outputFormat.rawKr20 > 1 Then : outputFormat.sErrorKR = 0 : Else : outputFormat.sErrorKR = outputFormat.rawSDUnweightDis * Math.Sqrt(1 - outputFormat.rawKr20) : End If
            ' changes April 2019 - use unweighted variance for dichotomous only
            If outputFormat.rawMeanUnweightDis = 0 Then
                outputFormat.sErrorKRPercent = 0
            Else
                ' The error is expressed as a percentage of the unweighted dichotomous mean. An
                ' error of 1 against a mean of 20 gives 5. A zero mean gives 0 rather than a
                ' division.
                outputFormat.sErrorKRPercent = (outputFormat.sErrorKR / outputFormat.rawMeanUnweightDis) * 100
            End If
        End If
        ' calcuate sderror for alpha for continuous change April 2019
        If inputFormat.nConItemsOn > 0 Then
            ' k1 is the k/(k − 1) factor for alpha; 5 continuous items give 1.25. arg1 is
            ' re-dimensioned to hold each student's unweighted continuous total.
            k1 = inputFormat.nConItemsOn / (inputFormat.nConItemsOn - 1) : ReDim arg1(inputFormat.numStudents - 1)
            For Mi = 0 To inputFormat.numStudents - 1 : arg1(Mi) = studs(Mi).rawTotalScoreUnweightCon : Next
            ' When the total's getSSVSD value is zero, or only one continuous item is on, alpha is
            ' not assigned here and keeps whatever value outputFormat held before.
            temSingle = MathModule3.getSSVSD(arg1, 0) : If temSingle <> 0 And inputFormat.nConItemsOn > 1 Then : outputFormat.alpha = k1 * (1 - conVarSum / MathModule3.getSSVSD(arg1, 0)) : End If
            ' use corrected weighted value
            outputFormat.sErrorAlpha = outputFormat.rawSDUnweightCon * Math.Sqrt(1 - outputFormat.alpha)
            ' sErrorAlpha is computed just above from whatever alpha holds at that point; SD 4 and
            ' alpha 0.84 give 4 × 0.4 = 1.6. Here it is expressed as a percentage of the
            ' unweighted continuous mean, so 1.6 against 32 gives 5. A zero mean gives 0.
            If outputFormat.rawMeanUnweightCon = 0 Then
                outputFormat.sErrorAlphaPercent = 0
            Else
                outputFormat.sErrorAlphaPercent = (outputFormat.sErrorAlpha / outputFormat.rawMeanUnweightCon) * 100
            End If
        End If

        ' get r1,r2
        Dim arga() As Single, argb() As Single
        ' For the split-half figure, each student's a and b half totals are passed as paired
        ' arrays to getRPair.
        ReDim arga(inputFormat.numStudents - 1) : ReDim argb(inputFormat.numStudents - 1)
        For Mi = 0 To inputFormat.numStudents - 1 : arga(Mi) = studs(Mi).aFinalScore : argb(Mi) = studs(Mi).bFinalScore : Next
        covCoef = mathModule4.getRPair(arga, argb)
        ' The pair result is stepped up as 2r/(1 + r): r = 0.6 gives 1.2/1.6 = 0.75, rounded to 2
        ' places. A result of exactly −1 is reported as 0 instead, which also avoids dividing by 1
        ' + r = 0.
        If covCoef = -1 Then
            outputFormat.reliability = 0
        Else
            outputFormat.reliability = Math.Round((2 * covCoef / (1 + covCoef)), 2)
        End If
        ' changes April/2020 - round up some output values
        outputFormat.rawMean = roundup(outputFormat.rawMean) : outputFormat.rawMeanUnweight = roundup(outputFormat.rawMeanUnweight) : outputFormat.mean = roundup(outputFormat.mean)
        ' roundup is applied only after every derived statistic has been computed. KR-20, alpha
        ' and the standard errors above are therefore based on unrounded values.
        outputFormat.variance = roundup(outputFormat.variance) : outputFormat.rawVariance = roundup(outputFormat.rawVariance) : outputFormat.rawVarianceUnweight = roundup(outputFormat.rawVarianceUnweight)
        outputFormat.sDeviation = roundup(outputFormat.sDeviation) : outputFormat.rawSD = roundup(outputFormat.rawSD) : outputFormat.rawSDUnweight = roundup(outputFormat.rawSDUnweight)
        outputFormat.sErrorKR = roundup(outputFormat.sErrorKR) : outputFormat.rawKr20 = roundup(outputFormat.rawKr20) : outputFormat.kr20 = roundup(outputFormat.kr20)
        outputFormat.sErrorAlpha = roundup(outputFormat.sErrorAlpha) : outputFormat.alpha = roundup(outputFormat.alpha)
        outputFormat.sErrorAlphaPercent = roundup(outputFormat.sErrorAlphaPercent) : outputFormat.sErrorKRPercent = roundup(outputFormat.sErrorKRPercent)
        ' calculate quintile/quartile cutoff scores April 2021
        For Mi = 0 To studs.Count - 2
            ' Together with the outer loop, this exchange sort puts studs in descending order of
            ' percent total, in place. Ranks, criteriaScores, arg2 and the per-item routines below
            ' all see students in this order, not in input order. Running time grows with the
            ' square of the student count.
            For mj = Mi + 1 To studs.Count - 1
                If studs(Mi).percentTotalScore < studs(mj).percentTotalScore Then
                    stud = studs(Mi) : studs(Mi) = studs(mj) : studs(mj) = stud
                End If
            Next
        Next
        ' Ranks are dense: ties share a rank and the next lower total gets the next number, so
        ' totals 90, 90, 80 rank 1, 1, 2. This relies on the descending sort just above, and
        ' tally is reused as the rank counter.
        tally = 1 : studs(0).rank = 1 : outputFormat.classAverage = studs(0).percentTotalScore
        ' classAverage starts from the top student's total, and each later total is added here, so
        ' the sum covers every student.
        For Mi = 1 To studs.Count - 1
            If studs(Mi).percentTotalScore < studs(Mi - 1).percentTotalScore Then
                tally = tally + 1
            End If
            studs(Mi).rank = tally : outputFormat.classAverage = outputFormat.classAverage + studs(Mi).percentTotalScore
        Next
        ' The average of the percent totals is rounded to a whole number with Math.Round's default
        ' round-to-even rule. Totals of 90, 90 and 80 give 86.67, which becomes 87, while 72.5
        ' would become 72.
        outputFormat.classAverage = Math.Round(outputFormat.classAverage / inputFormat.numStudents, 0)

        ' calcualte item scores breakdown on quintile/quartile basis
        ' Changes for selected quintile April 2016
        Call findQuintDifPlots() : splitThree()

        ' create a nsum string : '1','2','3',... NITEMS
        ' get ndigis =len(ntrim(I+1))
        For vi = 0 To inputFormat.nItems - 1
            snum = vi + 1 : snum = StrDup(4 - Len(snum), " ") & snum
        Next

        ' findQuintilesINDB runs for every item, active or not. It runs only when continuous items
        ' exist or input type index 4 is selected.
        If inputFormat.numConItems > 0 Or inputTypeCombo.SelectedIndex = 4 Then
            For vi = 0 To inputFormat.nItems - 1
                Call findQuintilesINDB(vi)
            Next
        End If

        'Criteria Scores
        If inputFormat.criterionScore Then
            ' Criterion scores are copied in the sorted student order, one per student. Without
            ' criterion scores, the array still has one element.
            ReDim criteriaScores(inputFormat.numStudents - 1)
            For Mi = 0 To UBound(criteriaScores)
                criteriaScores(Mi) = studs(Mi).criterionScore
            Next
        Else
            ReDim criteriaScores(0)
        End If

        ReDim arg1(inputFormat.nItems - 1) : ReDim arg2(inputFormat.numStudents - 1)
        ' arg2 holds each student's percent total and is shared by every item's call below.
        For Mi = 0 To inputFormat.numStudents - 1 : arg2(Mi) = studs(Mi).percentTotalScore : Next


        ' An item goes to runDiscrete only when it is dichotomous and the input type index is
        ' below 4. From index 4 upward, every active item goes through runContinuous, dichotomous
        ' or not.
        For vi = 0 To inputFormat.nItems - 1
            ' for active items only
            If items(vi).onFlag = 1 Then
                ' arg1 is rebuilt for each active item. Continuous items use the raw score times
                ' actualMagnifier, so raw 7 with a magnifier of 10 gives 70. Dichotomous items use
                ' their percentage score.
                ReDim arg1(inputFormat.numStudents - 1)
                For Mi = 0 To inputFormat.numStudents - 1
                    ' fixed error with raw scores when magnifier applied - 2016
                    ' need to use raw score
                    If items(vi).itemType = 1 Then
                        ' change April 2019
                        ' for continuous items use raw to reconstruct weighted scores
                        arg1(Mi) = studs(Mi).rawScores(vi) * runFormat.actualMagnifier
                    Else
                        ' for dichotomous items use % score
                        arg1(Mi) = studs(Mi).percentageScores(vi)
                    End If
                Next
                ' scores among with scaled score
                If items(vi).itemType = 0 And inputTypeCombo.SelectedIndex < 4 Then
                    ' and item is dichotomous
                    Call runDiscrete(vi, arg1, arg2)
                Else
                    Call runContinuous(vi, arg1, arg2)
                End If
            End If
        Next vi

        ' write head
        fWriter = New IO.StreamWriter(outputPath.Text & "\" & OutfileName1.Text)
        ' The item text file is written first. A StreamWriter opened on a path replaces an
        ' existing file, which the earlier overwrite prompt allows. includeHeading supplies the
        ' start of the report string.
        outIndbString = ""
        ' Item RTF, quality alerts, graphs and explanation notes are appended to this report
        ' string in that order.
        outputStringGraph = includeHeading()

        ' Each header line appears only when its source text is non-empty. The analysed-item count
        ' shares one line with the reworded skipped-items text before the line break.
        If Len(inputFormat.examName) > 0 Then : outIndbString = "EXAM-NAME: " & inputFormat.examName & vbCrLf : End If
        If Len(inputFormat.wtString) > 0 Then : outIndbString = outIndbString & "WTS: " & inputFormat.wtString & vbCrLf : End If
        If Len(inputFormat.iDString) > 0 Then : outIndbString = outIndbString & "ItemIDs: provided." & vbCrLf : End If
        outIndbString = outIndbString & "Number of Items analysed:" & inputFormat.nItemsOn
        If Len(inputFormat.ignoreString) > 0 Then : outIndbString = outIndbString & Replace(inputFormat.ignoreString, "; Item IDs to be skipped:", "; IDs of items skipped:", 1) : End If
        outIndbString = outIndbString & vbCrLf
        ' The mean and SD written here are the values after roundup.
        outIndbString = outIndbString & "Mean(%):" & outputFormat.mean & " ; Standard Deviation:" & outputFormat.sDeviation & " ; N of Examinees:" & inputFormat.numStudents & vbCrLf

        ' Each active item adds its rtfString to the report and its idbString to the text file, in
        ' item order. Inactive items add nothing.
        For vi = 0 To inputFormat.nItems - 1
            If items(vi).onFlag = 1 Then
                If items(vi).itemType = 0 Then
                    outputStringGraph = outputStringGraph & items(vi).rtfString
                    outIndbString = outIndbString & items(vi).idbString
                Else
                    outputStringGraph = outputStringGraph & items(vi).rtfString
                    outIndbString = outIndbString & items(vi).idbString
                End If
            End If
        Next
        ' The text file is complete and closed here, before any report or graph work. A later
        ' failure still leaves it on disk.
        fWriter.Write(outIndbString) : fWriter.Close()

        ' changes April 2020
        ' need to vary for continuous and dichotomous
        ReDim arg3(4)
        ' There are five alert lists: slot 0 for difficulty, 1 for correlation, 2 for
        ' discrimination, 3 for dichotomous reliability and 4 for continuous reliability. Each
        ' collects item IDs as " 3, 7, 12", with a comma added only once the slot is non-empty.
        For vi = 0 To inputFormat.nItems - 1
            ' Difficulty is flagged at or beyond either limit: with limits of 20 and 90, values of
            ' 20 and 95 are listed and 50 is not. Discrimination, correlation and reliability are
            ' flagged only when strictly below their first limit. Reliability uses a separate
            ' limit for each item type.
            If items(vi).onFlag = 1 Then
                ' first dificulty cases
                If items(vi).difLev <= runFormat.difLevelLimits(0) Or items(vi).difLev >= runFormat.difLevelLimits(1) Then
                    If Len(arg3(0)) > 0 Then : arg3(0) += "," : End If
                    arg3(0) += " " & items(vi).itemID
                End If
                ' now discriminations
                If items(vi).disInd < runFormat.disIndexLimits(0) Then
                    If Len(arg3(2)) > 0 Then : arg3(2) += "," : End If
                    arg3(2) += " " & items(vi).itemID
                End If
                ' now correlations
                If items(vi).itemType = 0 And items(vi).ptBiserial < runFormat.correlationLimits(0) Then
                    If Len(arg3(1)) > 0 Then : arg3(1) += "," : End If
                    arg3(1) += " " & items(vi).itemID
                Else
                    ' Dichotomous items are compared by ptBiserial and continuous items by
                    ' correlation, both against the same lower limit.
                    If items(vi).itemType = 1 And items(vi).correlation < runFormat.correlationLimits(0) Then
                        If Len(arg3(1)) > 0 Then : arg3(1) += "," : End If
                        arg3(1) += " " & items(vi).itemID
                    End If
                End If
                ' finally item Reliability
                If items(vi).itemType = 0 Then
                    ' dichotiomous scores
                    If items(vi).iri < runFormat.reliability(0) Then
                        If Len(arg3(3)) > 0 Then : arg3(3) += "," : End If
                        arg3(3) += " " & items(vi).itemID
                    End If
                Else
                    ' continuous scores
                    If items(vi).iri < runFormat.reliabilityCont(0) Then
                        If Len(arg3(4)) > 0 Then : arg3(4) += "," : End If
                        arg3(4) += " " & items(vi).itemID
                    End If
                End If
            End If
        Next vi
        lineString = ""
        ' An empty list prints " NIL". A reliability line appears only when at least one active
        ' item of that type exists.
        If Len(arg3(0)) = 0 Then : arg3(0) = " NIL" : End If
        lineString = "\par   Difficulty Index <=" & runFormat.difLevelLimits(0) & " or >=" & runFormat.difLevelLimits(1) & ":" & arg3(0)
        If Len(arg3(1)) = 0 Then : arg3(1) = " NIL" : End If
        lineString = lineString & "\par   Pt.Biserial/Correlation <" & runFormat.correlationLimits(0) & ":" & arg3(1)
        If Len(arg3(2)) = 0 Then : arg3(2) = " NIL" : End If
        lineString = lineString & "\par   DiscriminationIndex <" & runFormat.disIndexLimits(0) & ":" & arg3(2)
        If inputFormat.nDisItemsOn > 0 Then
            If Len(arg3(3)) = 0 Then : arg3(3) = " NIL" : End If
            lineString = lineString & "\par   Item Reliability (Dichotomous Scores) <" & runFormat.reliability(0) & ":" & arg3(3)
        End If
        If inputFormat.nConItemsOn > 0 Then
            If Len(arg3(4)) = 0 Then : arg3(4) = " NIL" : End If
            lineString = lineString & "\par   Item Reliability (Continuous Scores, scaled out of " & runFormat.actualMagnifier & ") <" & runFormat.reliabilityCont(0) & ":" & arg3(4)
        End If
        ' The alert block gets its heading in front and closes with "\par \par }" after the last
        ' list.
        lineString = "\par IDs of items of quality alert: " & lineString & "\par \par }"
        outputStringGraph = outputStringGraph & lineString

        ' find Number of graph to plot
        Dim pic As PictureBox
        pic = New PictureBox
        Dim pen1 As New Pen(Color.DarkBlue, 2)
        ReDim array1(9)
        Dim nBars As Integer = 15
        Dim nplots, plotWidth, plotHeight, j2 As Integer
        Dim nbmax As Single
        Dim fullX, fullY, negativeX, negativeY As String
        Dim zeroX, zeroY As String
        Dim myGraphics As Graphics
        Dim magnifier As Single
        ' Size index 1 scales the plots by 1.5; any other selection keeps a scale of 1.
        If plot1SizeCombo.SelectedIndex = 1 Then
            magnifier = 1.5
        Else
            magnifier = 1
        End If
        ' check any plots selected
        If graphList.SelectedIndices.Count > 0 Then
            ' Each selected graph index is drawn in turn. Every graph starts from a 440 by 440
            ' base before scaling.
            For nplots = 0 To graphList.SelectedIndices.Count - 1
                plotWidth = 440
                plotHeight = 440
                ' Graph index 0 is the distribution of percent totals over ten bins. Its bitmap
                ' height is fitted to the tallest bin.
                If graphList.SelectedIndices(nplots) = 0 Then
                    For vi = 0 To inputFormat.numStudents - 1
                        ' Bins are ten points wide with the upper edge inclusive. A total of 73
                        ' goes to bin 7, 70 is moved down to bin 6 (60 to 70), 100 goes to bin 9
                        ' and 0 stays in bin 0. A Single total a hair above 100 also goes to bin 9.
                        temInteger = Int(studs(vi).percentTotalScore / 10)
                        If studs(vi).percentTotalScore > 0 And studs(vi).percentTotalScore Mod 10 = 0 Then
                            temInteger = temInteger - 1
                        End If
                        If temInteger > 9 Then temInteger = 9
                        array1(temInteger) += 1
                    Next
                    ' get nbmax
                    For vi = 0 To UBound(array1)
                        ' Bin counts become percentages of students; for example, 8 of 40 gives
                        ' 20. nbmax keeps the largest of these.
                        array1(vi) = array1(vi) / (inputFormat.numStudents) * 100
                        If array1(vi) > nbmax Then
                            nbmax = array1(vi)
                        End If
                    Next
                    ' j2 is the number of ten-percent steps the axis needs. An nbmax of 35 gives
                    ' j2 = 3 + 1 = 4, temInteger = 80 × (10 − 4)/10 = 48 and plotHeight = 40 × 4 +
                    ' 48 = 208 before scaling. At an nbmax of 90 or more, j2 reaches 10 and the
                    ' full 440 height stays.
                    j2 = Int(nbmax / 10)
                    If j2 < 10 Then
                        j2 = j2 + 1
                        temInteger = 80 * magnifier * (10 - j2) / 10
                        If j2 < 10 Then
                            plotHeight = 40 * j2 + temInteger
                        End If
                    End If
                    plotWidth = Int(plotWidth * magnifier)
                    plotHeight = Int(plotHeight * magnifier)
                    ' This is extra bitmap height for the bars: 15 at normal size. At 1.5, 15 ×
                    ' 1.5 = 22.5 becomes 22 under Visual Basic's round-to-even Integer conversion.
                    temInteger = nBars * magnifier
                    myBitmap2 = New Bitmap(plotWidth, plotHeight + temInteger)
                Else
                    plotWidth = Int(plotWidth * magnifier)
                    plotHeight = Int(plotHeight * magnifier)
                    myBitmap2 = New Bitmap(plotWidth, plotHeight)
                End If
                myGraphics = Graphics.FromImage(myBitmap2)
                pic.Image = myBitmap2
                myGraphics.SmoothingMode = (Drawing2D.SmoothingMode.HighQuality)
                ' Background index 0 fills with WhiteSmoke and index 1 with White. Any other index
                ' leaves the new bitmap unfilled.
                If plotbgColorCombo.SelectedIndex = 0 Then
                    myGraphics.Clear(Color.WhiteSmoke)
                Else
                    If plotbgColorCombo.SelectedIndex = 1 Then
                        myGraphics.Clear(Color.White)
                    End If
                End If
                ' The label strings are reset before each call, so text from the previous graph
                ' cannot carry over. After the call, any non-empty label is wrapped as a
                ' small-font paragraph.
                negativeY = "" : negativeX = "" : zeroX = "" : zeroY = "" : fullX = "" : fullY = ""
                Call graphModule.drawGraph1(graphList.SelectedIndices(nplots), myGraphics, magnifier, plotWidth, plotHeight, negativeX, negativeY, zeroX, zeroY, fullX, fullY, array1, j2, CInt(nBars * magnifier))

                ' The bitmap reaches the RTF through the clipboard, replacing whatever it held. It
                ' is pasted at the end of richTextBox1 with an empty selection, so no text is
                ' overwritten, and then the box's Rtf is taken.
                Clipboard.Clear()
                Clipboard.SetDataObject(pic.Image)
                richTextBox1.SelectionStart = richTextBox1.Text.Length : richTextBox1.SelectionLength = 0
                richTextBox1.Paste()
                If graphList.SelectedIndices(nplots) > 0 Then
                    If Len(negativeY) > 0 Then : negativeY = "{\fs18 " & negativeY & " \par }" : End If
                    If Len(negativeX) > 0 Then : negativeX = "{\fs18 " & negativeX & " \par }" : End If
                    If Len(zeroX) > 0 Then : zeroX = "{\fs18 " & zeroX & " \par }" : End If
                    If Len(zeroY) > 0 Then : zeroY = "{\fs18 " & zeroY & " \par }" : End If
                    If Len(fullX) > 0 Then : fullX = "{\fs18 " & fullX & " \par }" : End If
                    If Len(fullY) > 0 Then : fullY = "{\fs18 " & fullY & " \par }" : End If
                    ' Each graph wraps the whole accumulated report in a new "{\rtf ... }" group,
                    ' with the pasted graph after it. Labels follow in the order negativeX,
                    ' negativeY, zeroX, fullX, zeroY, fullY.
                    outputStringGraph = "{\rtf " & outputStringGraph & richTextBox1.Rtf & " \par " & negativeX & negativeY & zeroX & fullX & zeroY & fullY & " \par } "
                Else
                    outputStringGraph = "{\rtf " & outputStringGraph & richTextBox1.Rtf & " \par } "
                End If
                ' Clearing the box keeps the next graph's Rtf limited to its own image.
                richTextBox1.Text = ""
            Next
        End If
        pic = Nothing

        ' output page for quintile plots
        nNumItemsOn = Int(inputFormat.nItemsOn / 10)
        remainder = inputFormat.nItemsOn Mod 10
        difDisString = "Quintiles"
        ' A runFormat.quintiles value of 4 switches the wording to quartiles; any other value
        ' keeps Quintiles.
        If runFormat.quintiles = 4 Then : difDisString = "Quartiles" : End If

        If difQuinCheck.Checked Then
            ' With fewer than 15 students, the group plots are replaced by a one-line note. The
            ' same threshold guards the page drawing below.
            If inputFormat.numStudents < 15 Then
                richTextBox1.Text = "Number of students less than 15. " & difDisString & " plots suppressed. "
                outputStringGraph = "{\rtf " & outputStringGraph & richTextBox1.Rtf & " \par } "
                richTextBox1.Text = ""
            Else
                lineString = ""
                ' Group sizes are listed comma-separated, for example "[8,8,8,8,8]" for 40
                ' students in five groups. "\page" then starts the group plots on a new page.
                For mj = 0 To UBound(output.quintileFreqs)
                    If mj > 0 Then : lineString += "," : End If
                    lineString &= output.quintileFreqs(mj)
                Next
                lineString = "\fs18 Number of examinees in each " & difDisString & ", starting from 1st: [" & lineString & "] \par Graphs plotting performance of each " & difDisString & " group for each item:"
                outputStringGraph = "{\rtf " & outputStringGraph & "\page " & lineString & " \par \par } "
                richTextBox1.Text = ""
            End If
        End If

        ' Active items are batched ten per page, so 23 active items give pages of 10, 10 and 3.
        If difQuinCheck.Checked And inputFormat.numStudents >= 15 Then
            Dim itemIds(9) As Integer ' to select ten item to plot to a page
            Dim nItemToPlot As Integer = 0
            For mj = 0 To items.Count - 1
                If items(mj).onFlag = 1 Then
                    ' The page array holds 1-based item positions, as drawGraph2 reads them.
                    itemIds(nItemToPlot) = mj + 1
                    nItemToPlot = nItemToPlot + 1
                End If
                ' A page is drawn after ten active items or at the last item, if any slot is
                ' filled. Unused slots stay 0 because itemIds is re-created after each page.
                If nItemToPlot = 10 Or (mj = items.Count - 1 And nItemToPlot > 0) Then
                    ' page nItemToPlot is full with 10 items or end of active items
                    pic = New PictureBox : plotWidth = 600 : plotHeight = 800
                    ' Each quintile page is a fixed 605 by 800 pixels and is not scaled by the
                    ' plot size setting.
                    pic.Width = plotWidth + 5 : pic.Height = plotHeight
                    myBitmap2 = New Bitmap(plotWidth + 5, plotHeight)
                    myGraphics = Graphics.FromImage(myBitmap2)
                    pic.Image = myBitmap2
                    myGraphics.SmoothingMode = (Drawing2D.SmoothingMode.HighQuality)
                    If plotbgColorCombo.SelectedIndex = 0 Then
                        myGraphics.Clear(Color.WhiteSmoke)
                    Else
                        If plotbgColorCombo.SelectedIndex = 1 Then
                            myGraphics.Clear(Color.White)
                        End If
                    End If
                    Call graphModule.drawGraph2(myGraphics, itemIds)
                    Clipboard.Clear()
                    Clipboard.SetDataObject(pic.Image)
                    richTextBox1.SelectionStart = richTextBox1.Text.Length : richTextBox1.SelectionLength = 0 : richTextBox1.Paste()
                    outputStringGraph = "{\rtf " & outputStringGraph & richTextBox1.Rtf & " \par } "
                    richTextBox1.Text = "" : nItemToPlot = 0 : ReDim itemIds(9)
                End If
            Next
        End If


        ' IRT pages batch active items ten at a time, the same way as the quintile pages. Their
        ' width scales with magnifier (600 or 900) while the height stays 750. Each page is
        ' preceded by a page break and the heading "IRT Graph".
        If IRTCheck.Checked Then
            Dim itemIds(9) As Integer ' to select ten item to plot to a page
            Dim nItemToPlot As Integer = 0
            For mj = 0 To items.Count - 1
                If items(mj).onFlag = 1 Then
                    itemIds(nItemToPlot) = mj + 1
                    nItemToPlot = nItemToPlot + 1
                End If
                If nItemToPlot = 10 Or (mj = items.Count - 1 And nItemToPlot > 0) Then
                    ' page nItemToPlot is full with 10 items or end of active items
                    pic = New PictureBox : plotWidth = Int(600 * magnifier) : plotHeight = 750 : pic.Width = plotWidth : pic.Height = plotHeight
                    myBitmap2 = New Bitmap(plotWidth, plotHeight)
                    myGraphics = Graphics.FromImage(myBitmap2)
                    pic.Image = myBitmap2
                    myGraphics.SmoothingMode = (Drawing2D.SmoothingMode.HighQuality)
                    Call graphModule.drawGraphIRT(myGraphics, itemIds)
                    Clipboard.Clear()
                    Clipboard.SetDataObject(pic.Image)
                    richTextBox1.SelectionStart = richTextBox1.Text.Length : richTextBox1.SelectionLength = 0 : richTextBox1.Paste()
                    outputStringGraph = "{\rtf " & outputStringGraph & "\page IRT Graph \par" & richTextBox1.Rtf & " \par } "
                    richTextBox1.Text = "" : nItemToPlot = 0 : ReDim itemIds(9)
                End If
            Next
        End If

        ' The explanation notes are added as a final page when includeExplain is non-zero.
        If runFormat.includeExplain <> 0 Then
            lineString = "\fs18 For more detail explaination, please refer to User Guide or References. \par "
            lineString = lineString & "Difficulty: For Dichotomous scores, it is the percentage of students who answered the item correctly. "
            lineString = lineString & "It is the commonly used p-value (portion of students who answered the item correctly) in percentage form. "
            lineString = lineString & "For continuous scores, it is the mean of the students' performance (scores in percentage) on that item. "
            lineString = lineString & "Thus, ironically, for commonly used reasons, the higher the Difficulty, the easier is the question. \par \par "
            lineString = lineString & "Pt.Biserial: The Point Biserial correlation coefficient (pbis) is for Dichotomous scores.  It is the correlation between the students performance on that item "
            lineString = lineString & "and the students' overall on the examination.  For a good item, it is expected that its pbis will be high. It is expected that the average performance "
            lineString = lineString & "of good students will performace relatively better on that item.  Thus, it is a Discrimination index for items that discriminate good students from the poorer ones. \par \par "
            lineString = lineString & "Corrected-Pt.Biserial: The Corrected Point Biserial correlation coefficient (cpbis) is for Dichotomous scores.  The cpbis of the item is the pbis with the students' scores on "
            lineString = lineString & "   that item removed from the total scores, thus giving a more accurate discrimination index on the item. \par \par "
            lineString = lineString & "Biserial: The biserial correction coefficient (bis) is for Dichotomous scores.  If the examiner believes that the ability being measured by the dichotomous scores is a continuous trait,"
            lineString = lineString & "   Biserial correlation should be used.  It is an optional feature in this software. \par  \par "
            lineString = lineString & "Corrected-Biserial: The Corrected Biserial correlation coefficient (cbis) is for dichotomous scores.  The cbis of the item is the bis with the students' scores on "
            lineString = lineString & "that item removed from the total scores, thus giving a more accurate discrimination index on the item. \par \par "
            lineString = lineString & "Correlation: The Correction coefficient (cr) is for continuous scores.   It is the correlation between the students performance on that item "
            lineString = lineString & "and the students' overall on the examination.  For a good item, it is expected that its pbis will be high. It is expected that the average performance "
            lineString = lineString & "of good students will performace relatively better on that item.  Thus, it is a Discrimination index for items that discriminate good students from the poorer ones. \par \par "
            lineString = lineString & "Corrected-Correlation: The Corrected correlation coefficient (ccr) is for continuous scores.  The ccr of the item is the cr with the students' scores on "
            lineString = lineString & "that item removed from the total scores, thus giving a more accurate discrimination index on the item. \par \par "
            lineString = lineString & "Discrimination:  The Discrimination (Dis) used in this software ia another discrimination index for items that showing how the item differentiate the good from the poor students "
            lineString = lineString & "Students are divided into 3 tiers based on their total scores.  The top and bottom tiers consist of the default 27% (unless changed) of the students and the middle tier 46%. "
            lineString = lineString & "The Dis of an item is the performance difference between top tier and the bottom tier.  Note that students may have same total scores and the division into 3 tiers may not "
            lineString = lineString & "correspond exactly with the percentages. \par \par "
            lineString = lineString & "Item-Reliability: The item relaibility index (iri) shows the contribution of the item to the total variance. The higher the better. \par \par "
            lineString = lineString & "Quinitiles: When examinees are divided into 5 groups based on the percentiles of their total scores, the 5 groups are called quintiles. \par \par "
            lineString = lineString & "Z-scores: Z-scores are scores expressed as the number of standard deviations from the mean. \par \par "
            lineString = lineString & "KR-20: indicates the internal consistency of dichotomous scores of the exam. \par \par "
            lineString = lineString & "Alpha: indicates the internal consistency of continuous scores of the exam. \par \par "
            outputStringGraph = "{\rtf " & outputStringGraph & "\page \b Explaination notes: \b0\par " & lineString & " \par } "
        End If

        ' write report

        fWriter = New IO.StreamWriter(outputPath.Text & "\" & OutFileName2.Text, False)
        ' The whole report is written in one call. The False argument makes the writer replace an
        ' existing file rather than append to it.
        fWriter.WriteLine(outputStringGraph)
        fWriter.Close()

        ' The read buttons are enabled only after both files have been written successfully.
        readOut1Button.Enabled = True : readOut2Button.Enabled = True : changeSelectedButton.Enabled = False
        messageLabel.Visible = False
        MsgBox("Analysis completed. !" & vbCrLf & "Click the buttons 'Read output' to see the reports.")
        Exit Sub

888:
        messageLabel.Visible = False
        ' The message shows the form name, the current method name and Err.Description. The read
        ' buttons keep whatever state they had before the click.
        MsgBox(Me.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & "::" & Err.Description)

    End Sub
End Class
