Option Strict Off
Option Explicit On

''' <summary>
''' Statistical helpers for item analysis reports: correlations, percentile lookups, standard
''' errors, a normal-curve ordinate and two-decimal rounding, plus the glossary text that explains
''' those figures.
''' </summary>
Module mathModule4
''' <summary>
''' Returns True only when every character has a code from 65 to 90, the uppercase letters A to Z.
''' An empty string also returns True because the loop never runs. For "AB1" the '1' has code 49, so
''' the function returns False at the third character.
''' </summary>
Function isChar(ByVal a As String)
    Dim b As Integer
    Dim ch As Integer
    isChar = True
    For b = 1 To Len(a)

        ch = Asc(Mid(a, b, 1))
        If ch < 65 Or ch > 90 Then
            isChar = False
            Exit Function
        End If
    Next b
End Function

''' <summary>
''' For each character, counts how many positions hold the same character, its own position
''' included, so a count above 1 means a duplicate and the function returns True at once. For "ABA",
''' j=1 picks "A", which matches at positions 1 and 3, so k reaches 2. An empty string, or one whose
''' characters are all distinct, ends with False.
''' </summary>
Function isRepeat(ByVal a As String) As Object
    Dim b As Integer, c As String
    Dim j, k As Integer

    For j = 1 To Len(a)
        k = 0
        isRepeat = False

        c = Mid$(a, j, 1)
        For b = 1 To Len(a)

            If c = Mid$(a, b, 1) Then k = k + 1
            If k > 1 Then
                isRepeat = True
                Exit Function
            End If
        Next b
    Next j

    isRepeat = False
End Function
''' <summary>
''' Each glossary line ends with the RTF \par control word, so the text is meant to go inside RTF
''' output, where each one becomes a paragraph break.
''' </summary>
Function getPrintGlossary() As String
    getPrintGlossary = " G_L_O_S_S_A_R_Y " + "\par " + _
    " Dif. Lev.:   Difficulty Level - the proportion of examinees answering the item correctly " + "\par " + _
    "  Pt.Biserial: Point -biserial correlation between item and total test score  " + "\par " + _
    "  Corrected Pt.Biserial:  Point Biserial between item and total score not including the present item  " + "\par " + _
    "  Con:   Confidence limits on Corrected Point Pt. Biserial  " + "\par " + _
    "  Biserial:  Biserial correlation between item and total test score  " + "\par " + _
    "  Corrected Biserial: Corrected Biserial  " + "\par " + _
    "  Reliability:   Item reliability index - Point Biserial times square root of Difficulty Level times one minus Diffculty Level  " + "\par " + _
    "  N:     Number of examinees in group  " + "\par " + _
    "  INV:   Number of examinees not providing a valid response to this item  " + "\par " + _
    "  NF:    Number of examinees not finishing the test from this item onwards  " + "\par " + _
    "  OMIT:  Number of examinees omitting this item  " + "\par " + _
    "  *:     indicates the correct answer (keyed response)  " + "\par " + _
    "  High:  Approximately  27.0% of the total group scoring highest on the total test  " + "\par "

    ' The text is built in two concatenations; this second part is appended to the first and ends
    ' with a blank paragraph.
    getPrintGlossary = getPrintGlossary + _
    "  Low:   Same proportion as 'HIGH' having lowest scores  " + "\par " + _
    "  Test Score Mean %:      Mean % on the total test for the individuals giving the indicated response to this item " + "\par " + _
    " Discriminating Power (D.P.):   The difference between the proportions of the High and Low groups giving this response " + "\par " + _
    " Standard Error OF D.P.: Standard error of Discriminating Power " + "\par " + _
    " Following the numerical report of the item analysis, plots are provided which illustrate the relationship " + "\par " + _
    " between achievement or ability as measured by the total test and success on a given item. " + "\par " + _
    " These plots are only provided if there is a sufficient number of cases. " + "\par " + "\par "

End Function

''' <summary>
''' Pearson correlation of xc and yc after leaving out the one pair at position counter2. Arrays are
''' read from index 1, so slot 0 is ignored, and a counter2 outside 1 to UBound removes nothing.
''' Example with x = 1,2,3, y = 2,4,6 and nothing removed: cross term 28-6*12/3=4, x term 14-36/3=2,
''' y term 56-144/3=8, so r = 4/sqrt(16) = 1.
''' </summary>
Public Function getrc(ByVal xc() As Long, ByVal yc() As Long, ByVal counter2 As Integer) As Single
    On Error GoTo err_Renamed
    Dim i, counter As Integer
    Dim varx, vary As Single
    Dim xsum, ysum, rc As Single
    Dim nsize As Long
    Dim n01, n02, n11, n12, n22 As Long
    Dim xt(UBound(xc)) As Long
    Dim yt(UBound(yc)) As Long
    counter = 0

    'eliminates a case
    'at this stage to eliminate only one test pass
    'that specified by counter2; if exhaustive elimination
    'is required to investigate the effect each examinee
    'has, then a subroutine can be used to loop through
    'the variable counter2.
    For i = 1 To UBound(xc, 1)
        If i <> counter2 Then
            counter = counter + 1
            xt(counter) = xc(i)
            yt(counter) = yc(i)
        End If
    Next i
    ' Shrinks the copies to the kept count, so every later UBound, and nsize, equals the number of
    ' pairs used.
    ReDim Preserve xt(counter)
    ReDim Preserve yt(counter)
    nsize = UBound(xt, 1)
    'do summations on variables
    n11 = 0
    For i = 1 To UBound(xt, 1)
        n11 = n11 + xt(i) * yt(i)
    Next i

    n01 = 0
    For i = 1 To UBound(xt, 1)
        n01 = n01 + xt(i)
    Next i

    n02 = 0
    For i = 1 To UBound(yt, 1)
        n02 = n02 + yt(i)
    Next i

    n12 = 0
    For i = 1 To UBound(yt, 1)
        n12 = n12 + xt(i) * xt(i)
    Next i

    n22 = 0
    For i = 1 To UBound(yt, 1)
        n22 = n22 + yt(i) * yt(i)
    Next i

    xsum = n11 - (n01 * n02) / nsize
    varx = n12 - (n01 * n01) / nsize
    vary = n22 - (n02 * n02) / nsize

    ' A constant series has no spread, so 0 is returned instead of dividing by zero.
    If varx = 0 Or vary = 0 Then
        getrc = 0
    Else
        getrc = xsum / ((varx * vary) ^ 0.5)
    End If
    Exit Function

' On any runtime error the message names the module and the method, and the function returns its
' default of 0.
err_Renamed:
888:
    MsgBox("MathModule4:" & System.Reflection.MethodInfo.GetCurrentMethod().Name & "::" & Err.Description)
    Exit Function

End Function

''' <summary>
''' Turns a start and end percentile into 1-based positions in a list whose length comes from the
''' upper bound of ranks. Each product is rounded by CInt and raised by one when the unrounded value
''' is larger, which works out as a ceiling. Example with 10 entries, startP 25 and endP 50: 2.5
''' rounds to 2 because CInt rounds halves to even, and 2.5 &gt; 2 gives startIndex 3; 5.0 gives
''' endIndex 5.
''' </summary>
Sub getPercentile(ByVal startP As Single, ByVal endP As Single, ByRef startIndex As Integer, ByRef endIndex As Integer, ByVal ranks() As Integer)
    Dim i, itemp, counter As Integer
    Dim tempSingle As Single
    Dim numPoint As Integer

    numPoint = UBound(ranks, 1)

    tempSingle = numPoint * startP / 100
    itemp = CInt(tempSingle)

    ' The itemp = 0 test keeps startIndex at least 1 when the start percentile is 0 or very small.
    ' endIndex has no such floor and can be 0.
    If tempSingle > itemp Or itemp = 0 Then
        startIndex = itemp + 1
    Else
        startIndex = itemp
    End If

    tempSingle = numPoint * endP / 100
    itemp = CInt(tempSingle)

    If tempSingle > itemp Then   'without it, all 50th scores dropped as in IQUEST, Alas, this destroy the percentile concept.
        endIndex = itemp + 1
    Else
        endIndex = itemp
    End If

End Sub

''' <summary>
''' Interpolated percentile of a frequency table in which itemResponses(i) counts the cases in score
''' category i, starting at 1. cumPortion 50 gives percentRank 2, so the target is half the total.
''' The loop finds the first category whose running total exceeds the target and interpolates inside
''' it, treating category i as spanning i-0.5 to i+0.5.
''' </summary>
Public Function getPercentile2(ByVal cumPortion As Integer, ByVal itemResponses() As Long) As Single
    Dim percentRank, percentOfCount, X1, classWidth As Single
    Dim before, countAt, ptr, cntAt, cntBelow, before2 As Long
    Dim i As Long
    Dim stopped As Boolean
    On Error GoTo err_Renamed

    percentRank = 100 / cumPortion

    For i = 1 To UBound(itemResponses)
        cntAt = cntAt + itemResponses(i)
    Next i

    percentOfCount = cntAt / percentRank
    i = 1
    stopped = False

    ' Example with counts 2, 3, 5 and cumPortion 50: the total is 10 and the target 5. Running
    ' totals 2 and 5 do not exceed 5, but category 3 does, so ptr=2, before2=5 and countAt=5, and
    ' the result is 2.5 + (5-5)/5 = 2.5.
    Do While i <= UBound(itemResponses) And Not stopped
        If before + itemResponses(i) > percentOfCount Then
            stopped = True
            ptr = i - 1
            cntBelow = i
            before2 = before
            countAt = itemResponses(i)
        End If
        before = before + itemResponses(i)
        i = i + 1
    Loop

    X1 = ptr + 0.5
    classWidth = 1
    ' cntAt / percentRank is the same target as percentOfCount. When no running total exceeds the
    ' target, as with cumPortion 100, countAt stays 0 and the division gives a non-finite value
    ' rather than an error.
    getPercentile2 = X1 + classWidth * (cntAt / percentRank - before2) / countAt
    Exit Function

err_Renamed:
888:
    MsgBox("getPercentile2::" & Err.Description)
    Exit Function
End Function


''' <summary>
''' Performs the same interpolation as getPercentile2, step for step. It has no As clause, so the
''' result is returned as an Object.
''' </summary>
Public Function getPercentile3(ByVal cumPortion As Integer, ByVal itemResponses() As Long)
    Dim percentRank, percentOfCount, X1, classWidth As Single
    Dim before, countAt, ptr, cntAt, cntBelow, before2 As Long
    Dim i As Long
    Dim stopped As Boolean
    On Error GoTo err_Renamed

    percentRank = 100 / cumPortion

    For i = 1 To UBound(itemResponses)
        cntAt = cntAt + itemResponses(i)
    Next i

    percentOfCount = cntAt / percentRank
    i = 1
    stopped = False

    Do While i <= UBound(itemResponses) And Not stopped
        If before + itemResponses(i) > percentOfCount Then
            stopped = True
            ptr = i - 1
            cntBelow = i
            before2 = before
            countAt = itemResponses(i)
        End If
        before = before + itemResponses(i)
        i = i + 1
    Loop

    X1 = ptr + 0.5
    classWidth = 1
    getPercentile3 = X1 + classWidth * (cntAt / percentRank - before2) / countAt
    Exit Function

err_Renamed:
888:
    MsgBox("getPercentile3::" & Err.Description)
    Exit Function
End Function

''' <summary>
''' Standard error of the difference between the means of x and y, using the pooled variance: the
''' two sums of squared deviations over n1+n2-2, then sqrt(pooled/n1 + pooled/n2), rounded to 2
''' decimals. Arrays are read from index 0. Example with x = 1,3 and y = 2,4: each sum of squares is
''' 2, the pooled variance is 4/2 = 2, and the result is sqrt(1+1) = 1.41.
''' </summary>
Public Function getSED(ByVal x() As Single, ByVal Y() As Single) As Single
    On Error GoTo err_Renamed
    Dim i As Integer
    Dim mean, n1, n2, sumSq1, sumSq2 As Single
    Dim total As Single = 0
    Dim pooledVar As Single
    sumSq1 = 0
    n1 = UBound(x, 1) + 1
    ' A zero-length array has upper bound -1, so n1 is 0 and the -999 marker is returned. The same
    ' test guards y below.
    If n1 = 0 Then
        getSED = -999
        Exit Function
    End If

    For i = 0 To UBound(x, 1)
        total = total + x(i)
    Next i
    mean = total / n1

    For i = 0 To n1 - 1
        sumSq1 = sumSq1 + (mean - x(i)) * (mean - x(i))
    Next i

    total = 0
    sumSq2 = 0
    n2 = UBound(Y, 1) + 1
    If n2 = 0 Then
        getSED = -999
        Exit Function
    End If

    For i = 0 To UBound(Y, 1)
        total = total + Y(i)
    Next i
    mean = total / n2

    For i = 0 To n2 - 1
        sumSq2 = sumSq2 + (mean - Y(i)) * (mean - Y(i))
    Next i

    ' With fewer than 3 cases in all, the pooled degrees of freedom would be 0 or less, so 0 is
    ' returned.
    If n1 + n2 < 3 Then
        pooledVar = 0
        getSED = 0
    Else
        pooledVar = (sumSq1 + sumSq2) / (n1 + n2 - 2)
        getSED = Math.Round(Math.Sqrt(pooledVar / n1 + pooledVar / n2), 2)
    End If
    Exit Function

err_Renamed:
888:
    MsgBox("GetSED::" & Err.Description)
    Exit Function
End Function

''' <summary>
''' Standard error of the difference between the proportions f1/n1 and f2/n2, using the pooled
''' proportion p of both groups. VB's / on integers yields a floating result, so p is not truncated.
''' Example with f1=30, n1=50, f2=20, n2=50: p = 0.5, and sqrt(0.25 * 0.04) = 0.1.
''' </summary>
Public Function getSEDP(ByVal f1 As Integer, ByVal f2 As Integer, ByVal n1 As Integer, ByVal n2 As Integer) As Single
    On Error GoTo err_Renamed
    Dim p, q As Single

    If n1 = 0 Or n2 = 0 Then
        getSEDP = 0
        Exit Function
    End If

    p = (f1 + f2) / (n1 + n2)
    q = 1 - p
    getSEDP = Math.Sqrt(p * q * (1 / n1 + 1 / n2))
    Exit Function

err_Renamed:
888:
    MsgBox("getSEDP::" & Err.Description)
    Exit Function
End Function

''' <summary>
''' Height of the standard normal curve at the z whose area to the left equals proportionT. Starting
''' from z = 0, where the area is 0.5, it moves z by 0.001 toward the target and adds each strip by
''' the trapezoid rule until the area passes proportionT, then evaluates the density there.
''' Proportions of exactly 0 and 1 are pinned at z = -5 and z = 5. A proportion of 0.5 skips both
''' loops and gives the peak, about 0.3989; 0.8413 ends near z = 1, giving about 0.242.
''' </summary>
Public Function getCoordinate(ByVal proportionT As Single)
    On Error GoTo err_Renamed
    Dim i As Integer
    Dim y1, X1, Y As Double
    Dim stepp, sum, top As Double

    y1 = 0

    Y = 0.3989

    stepp = 0.001
    X1 = 0
    sum = 0.5

    If proportionT = 1 Then
        X1 = 5
    ElseIf proportionT = 0 Then
        X1 = -5
    ElseIf proportionT < 0.5 Then
        Do While sum > proportionT
            Y = 1 / Math.Sqrt(2 * 3.1416) * Math.Exp(-1 * (X1 * X1) / 2)
            X1 = X1 - stepp
            Y = (Y + 1 / Math.Sqrt(2 * 3.1416) * Math.Exp(-1 * (X1 * X1) / 2)) / 2
            sum = sum - stepp * Y
        Loop
    ElseIf proportionT > 0.5 Then
        Do While sum < proportionT
            Y = 1 / Math.Sqrt(2 * 3.1416) * Math.Exp(-1 * (X1 * X1) / 2)
            X1 = X1 + stepp
            Y = (Y + 1 / Math.Sqrt(2 * 3.1416) * Math.Exp(-1 * (X1 * X1) / 2)) / 2

            sum = sum + stepp * Y
        Loop
    End If

    Y = 1 / Math.Sqrt(2 * 3.1416) * Math.Exp(-1 * (X1 * X1) / 2)
    getCoordinate = Y
    Exit Function

err_Renamed:
888:
    MsgBox("getCoordinate::" & Err.Description)
    Exit Function

End Function
''' <summary>
''' x is treated as an indicator in which 1 marks a case, and Y holds the scores; both are read from
''' index 1. With p the share of x=1 cases, meanyfirm becomes that group's share of the score total.
''' That share times the overall mean equals p times the group mean, so rb works out to (group mean
''' - overall mean) / sDeviation * sqrt(p/(1-p)). outputFormat.sDeviation must hold the score
''' standard deviation before the call.
''' </summary>
Public Function getrb(ByVal x() As Single, ByVal Y() As Single) As Single
    On Error GoTo err_Renamed
    Dim Nafirm, sumY, meanyAll, meanyfirm, rb, temp As Single
    Dim i As Integer

    For i = 1 To UBound(x, 1)
        sumY = sumY + Y(i)

        If x(i) = 1 Then
            Nafirm = Nafirm + 1
            meanyfirm = meanyfirm + Y(i)
        End If
    Next i

    meanyAll = sumY / UBound(x, 1)
    Nafirm = Nafirm / UBound(x, 1)
    meanyfirm = meanyfirm / sumY
    temp = (Nafirm * (1 - Nafirm)) ^ 0.5
    ' When every x is 1, or none is, p(1-p) is 0, so 1 is used as the divisor to keep the division
    ' defined.
    If temp = 0 Then temp = 1

    rb = (meanyfirm - Nafirm) / temp * (meanyAll / outputFormat.sDeviation)

    getrb = rb
    Exit Function

err_Renamed:
888:
    MsgBox("getrb::" & Err.Description)
    Exit Function
End Function
''' <summary>
''' Pearson correlation of two zero-based arrays of equal length, using the same corrected-sum
''' formula as getrc but without leaving any case out. Arrays of different lengths show a message
''' and return 0; an empty x gives N = 0 and returns 0.
''' </summary>
Public Function getRPair(ByVal x() As Single, ByVal Y() As Single) As Single
    On Error GoTo err_Renamed
    Dim temsum, varx, vary, rc, N As Single
    Dim sumXY, sumX, sumY, sumX2, sumY2 As Single
    Dim i As Integer

    N = UBound(x, 1) + 1

    If N <= 0 Then
        getRPair = 0
        Exit Function
    End If

    If N <> UBound(Y, 1) + 1 Then
        MsgBox("getrpair::Not paired correlation")
        getRPair = 0
        Exit Function
    End If


    sumXY = 0
    For i = 0 To UBound(x, 1)
        sumXY = sumXY + x(i) * Y(i)
    Next i

    sumX = 0
    For i = 0 To UBound(x, 1)
        sumX = sumX + x(i)
    Next i

    sumY = 0
    For i = 0 To UBound(Y, 1)
        sumY = sumY + Y(i)
    Next i

    sumX2 = 0
    For i = 0 To UBound(Y, 1)
        sumX2 = sumX2 + x(i) * x(i)
    Next i

    sumY2 = 0
    For i = 0 To UBound(Y, 1)
        sumY2 = sumY2 + Y(i) * Y(i)
    Next i

    temsum = sumXY - sumX * sumY / N
    varx = sumX2 - sumX * sumX / N
    vary = sumY2 - sumY * sumY / N

    ' Testing for values at or below zero also catches small negative results that Single rounding
    ' can produce on near-constant data.
    If varx <= 0 Or vary <= 0 Then
        rc = 0
    Else
        rc = (temsum) / (varx * vary) ^ 0.5
    End If

    getRPair = rc
    Exit Function

err_Renamed:
888:
    MsgBox("getrpair::" & Err.Description)
    Exit Function
End Function
''' <summary>
''' Rounds to 2 decimals with halves going away from zero. The rounding is done in Decimal through
''' Module1's shared temDecimal field, so 0.125 becomes 0.13 instead of the 0.12 that banker's
''' rounding gives. NaN and 0 return 0. A value too large for Decimal, such as infinity, fails the
''' conversion and lands in the handler.
''' </summary>
Function roundup(ByVal x As Single) As Single
    On Error GoTo err_Renamed
    If Single.IsNaN(x) Then
        roundup = 0
        Exit Function
    End If
    If x = 0 Then
        roundup = 0
        Exit Function
    End If
    temDecimal = x
    roundup = Math.Round(temDecimal, 2, MidpointRounding.AwayFromZero)
    Exit Function
err_Renamed:
888:
    MsgBox(Err.Description)
    Exit Function
End Function
End Module
