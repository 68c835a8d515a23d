Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module MathModule3

    ''' <summary>
    ''' Modes 1 and 2 divide by n - 1. Example 2, 4, 6: mean 4, sum of squares 8, variance 8 / 2 =
    ''' 4, SD 2. Any other mode returns the sum of squares. On error a message is shown and 0 is
    ''' returned.
    ''' </summary>
    Public Function getSSVSD(ByRef x() As Single, Optional ByVal mode As Integer = 0) As Single

        '************************************************************************
        'PURPOSE:  Given observations in array form, calculate the sum of squares,
        '          variance or standard deviation of these observations.
        'INPUT:    x() as array of observations
        '          mode as integer - 0 sum of squares, 1 variance, 2 standard deviation
        'OUTPUT:   sum1 as single
        '************************************************************************

        Dim i As Integer
        Dim avgx As Single
        Dim sum As Single
        Dim sum1 As Single

        On Error GoTo 888

        Dim startIdx As Integer = 0

        'first find the average
        sum = 0
        For i = startIdx To UBound(x)
            sum = sum + x(i)
        Next
        avgx = sum / (UBound(x) + 1)

        sum1 = 0
        For i = startIdx To UBound(x)
            sum1 = sum1 + ((avgx - x(i)) * (avgx - x(i)))
        Next

        If mode = 1 Or mode = 2 Then
            ' UBound(x) is n - 1 because the array starts at 0. With a single observation the
            ' divisor is 0 and the floating division yields NaN rather than an error.
            sum1 = sum1 / (UBound(x))
            If mode = 2 Then
                sum1 = Math.Sqrt(sum1)
            End If
        End If
        getSSVSD = sum1
        Exit Function

888:    MsgBox("MathModule3:" & System.Reflection.MethodBase.GetCurrentMethod.Name & "::" & Err.Description)
    End Function

    ''' <summary>
    ''' Example: sdScore 10, n1 25, n2 100 gives sqrt(100/25 + 100/100) = sqrt(5), about 2.24. A
    ''' zero count makes the result Infinity. With no declared return type under Option Strict Off,
    ''' the value returns as Object.
    ''' </summary>
    Public Function getSEDiff(ByVal sdScore As Single, ByVal n1 As Integer, ByVal n2 As Integer)

        '************************************************************************
        'PURPOSE:  Given the two numbers, return the standard error of a difference
        '          between two standard deviations. This formula is only approximately 
        '          correct when the correlation between X and Y is zero.
        'INPUT:    sdScore as standard deviation
        'OUTPUT:   SINGLE
        '************************************************************************

        Dim seDiff As Single
        seDiff = Math.Sqrt(((sdScore * sdScore) / (n1)) + ((sdScore * sdScore) / (n2)))
        getSEDiff = seDiff

    End Function

    ''' <summary>
    ''' Sums are added onto items' quintDifs, which must be zero on entry, and are then replaced by
    ''' rounded means. An error partway through leaves items partly updated.
    ''' </summary>
    Public Sub findQuintDifPlots()

        '************************************************************************
        'PURPOSE:  determine item difficulties across the 5 quintile groups
        '          (to be plotted on the quintile group report)
        'INPUT:    
        'OUTPUT:   
        '************************************************************************

        '5 quintile groups
        Dim size(0 To 4) As Integer
        Dim c As Integer
        Dim q As Integer
        Dim sum As Integer
        Dim sumPercent As Single
        Dim i As Integer, p As Integer, L1 As Integer

        On Error GoTo 888

        Dim nq As Integer
        nq = runFormat.quintiles
        Dim quintileLine(0 To nq - 1) As Single
        ' Cumulative share of students at each group's top. A value of 5 gives quintiles; any
        ' other value fills four quartile lines, so nq must be 5 or 4.
        If nq = 5 Then
            quintileLine(0) = 0.2
            quintileLine(1) = 0.4
            quintileLine(2) = 0.6
            quintileLine(3) = 0.8
            quintileLine(4) = 1
        Else
            quintileLine(0) = 0.25
            quintileLine(1) = 0.5
            quintileLine(2) = 0.75
            quintileLine(3) = 1
        End If

        'we need to initialize an array of freqencies arrays
        'all these tiers might have different numbers of freqencies
        Dim tierFrequencies(0) As Integer
        Dim nTiers As Integer
        'load an array with freqency array lengths
        nTiers = 1
        ' A new tier starts whenever a rank exceeds the number of tiers seen so far. Students must
        ' therefore be in ascending rank order, and ranks must rise by one, because L1 later walks
        ' studs in this same order. After a jump from rank 1 to rank 3, each further student of
        ' rank 3 still exceeds nTiers and opens yet another tier.
        For p = 0 To inputFormat.numStudents - 1
            If studs(p).rank > nTiers Then
                'add another element to tierFrequencies array
                ReDim Preserve tierFrequencies(UBound(tierFrequencies) + 1)
                nTiers = nTiers + 1
                tierFrequencies(UBound(tierFrequencies)) = 1
            Else
                tierFrequencies(UBound(tierFrequencies)) = tierFrequencies(UBound(tierFrequencies)) + 1
            End If
        Next p

        'initialize some freqencies
        sum = 0
        sumPercent = 0
        c = 0
        p = 0
        L1 = 0
        ' Once the half rule has let sum pass a line, the next bin must start a new group. The
        ' last line is 1 and the bins add up to numStudents, so every bin fits at the last line
        ' and c never runs past nq - 1.
        Do Until p > UBound(tierFrequencies)
            'first check to see if this freqency is above the current group line
            'before we do that, however, watch the normal convert into a percent error:
            If sum / inputFormat.numStudents > quintileLine(c) Then
                'forget it, this belongs to the next group
                c = c + 1
            Else
                'add this freqency and check it
                sumPercent = ((sum + tierFrequencies(p)) / inputFormat.numStudents)

                ' A bin joins the current group whole when the cumulative share stays at or under
                ' the line. Both sides are rounded to 4 places so single-precision noise cannot
                ' push an exact fit over the line. Example: 10 students in tiers of 3, 3 and 4.
                ' The first tier fits only by the half rule (1.5/10 <= 0.2). The second fails both
                ' tests at 0.4 and joins group 2 (6/10 <= 0.6). The third joins group 3 by the
                ' half rule (8/10 <= 0.8). Group sizes are 3, 0, 3, 4, 0.
                If Math.Round(sumPercent, 4) <= Math.Round(quintileLine(c), 4) Then
                    'freqency is below group line, so we can add this bin to the current quintile
                    size(c) = size(c) + tierFrequencies(p)
                    sum = sum + tierFrequencies(p)
                    'look into item diffs and add to quintile group

                    For q = 0 To inputFormat.nItems - 1
                        item = items(q)

                        If item.quintileOnFlags(c) = 0 Then
                            item.quintileOnFlags(c) = 1
                        End If

                        ' L1 is the first student of tier p in studs order.
                        For i = L1 To L1 + tierFrequencies(p) - 1
                            item.quintDifs(c) = item.quintDifs(c) + studs(i).itemPercentScores(q)
                        Next

                        items(q) = item
                    Next q
                    L1 = L1 + tierFrequencies(p)
                    'move index to next freqency (bin size) in array
                    p = p + 1
                Else
                    'add this tier only if it stays below line when adding 1/2 of the students in tier (median divider)
                    If Math.Round(((sum + (0.5 * tierFrequencies(p))) / inputFormat.numStudents), 4) <= Math.Round(quintileLine(c), 4) Then
                        'freqency is below group line, so we can add this bin to the current quintile
                        size(c) = size(c) + tierFrequencies(p)
                        ' Half rule: the tier stays when its middle student is at or under the
                        ' line, even though the whole tier spills past it. Tiers are never split,
                        ' so a group can hold more than its fifth.
                        sum = sum + tierFrequencies(p)

                        For q = 0 To inputFormat.nItems - 1
                            item = items(q)
                            item.quintileOnFlags(c) = 1
                            For i = L1 To L1 + tierFrequencies(p) - 1
                                item.quintDifs(c) = item.quintDifs(c) + studs(i).itemPercentScores(q)
                            Next
                            items(q) = item
                        Next q

                        L1 = L1 + tierFrequencies(p)


                        'move index to next freqency (bin size) in array
                        p = p + 1
                    Else 'go on to the next quintile line
                        c = c + 1
                    End If
                End If
            End If
        Loop


        ReDim output.quintileFreqs(0 To nq - 1)
        For c = 0 To nq - 1
            output.quintileFreqs(c) = size(c)
        Next c

        'now compute mean difficulty by dividing by size
        '0 to nq-1
        For p = 0 To inputFormat.nItems - 1
            item = items(p)
            For c = 0 To nq - 1
                If size(c) > 0 Then
                    ' Math.Round without a mode rounds halves to even, so 62.5 becomes 62. A value
                    ' of -1 marks a group no student fell into.
                    item.quintDifs(c) = Math.Round(item.quintDifs(c) / size(c))
                Else
                    item.quintDifs(c) = -1
                End If
            Next c
            items(p) = item
        Next p
        Exit Sub

888:    MsgBox("MathModule3:" & System.Reflection.MethodBase.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

    ''' <summary>
    ''' Sorts students by their raw score on this item and merges equal scores into bins. It then
    ''' splits the bins into groups with the same whole-bin and half-bin rules as findQuintDifPlots.
    ''' Writes each group's share of students, highest score and mean percent total score.
    ''' </summary>
    Public Sub findQuintilesINDB(ByVal itemId As Integer)

        '************************************************************************
        'PURPOSE: Based on student score and number of students, find quintile group
        '         percents for all items determine the item group indexes
        '        --new version that works for all intermediate bins (i.e. the 10th %ile bin)
        'INPUT:    itemId as integer - index of the item to analyse
        'OUTPUT:   output.quintiles() and the item's quintile statistics
        '************************************************************************

        Dim i As Integer, j As Integer
        Dim a As Integer, b As Integer, c As Integer, z As Integer

        Dim OS() As Single
        Dim OT() As Single

        Dim TS() As Integer
        Dim Sum As Integer, Grp As Integer
        Dim GT As Single
        Dim quintileTable(,) As Single
        Dim quintileLine() As Single
        Dim binScores() As Single
        Dim binTotals() As Single
        Dim binCounts() As Integer
        Dim nq As Integer
        Dim pct As Single
        Dim n As Integer
        Dim aScale As Single

        On Error GoTo 888

        ReDim OS(0 To inputFormat.numStudents - 1)
        ReDim OT(0 To inputFormat.numStudents - 1)
        ReDim TS(0 To inputFormat.numStudents - 1)

        n = inputFormat.numStudents
        nq = runFormat.quintiles
        ReDim quintileTable(0 To inputFormat.nItems - 1, 0 To nq - 1)
        ReDim quintileLine(0 To nq - 1)
        If nq = 5 Then
            quintileLine(0) = 0.2
            quintileLine(1) = 0.4
            quintileLine(2) = 0.6
            quintileLine(3) = 0.8
            quintileLine(4) = 1
        Else
            quintileLine(0) = 0.25
            quintileLine(1) = 0.5
            quintileLine(2) = 0.75
            quintileLine(3) = 1
        End If

        item = items(itemId)
        aScale = 0
        For j = 0 To inputFormat.nItems - 1
            aScale = aScale + items(j).fullRawScore
        Next

        a = 0
        For c = 0 To inputFormat.numStudents - 1
            OS(a) = studs(c).rawScores(itemId)
            OT(a) = Math.Round(studs(c).percentTotalScore, 2)
            a = a + 1
        Next c

        ' Exchange sort, O(n squared). It swaps OT together with OS so each total stays with its
        ' student's score.
        For a = 0 To n - 2

            For b = a + 1 To n - 1
                If OS(a) > OS(b) Then
                    GT = OS(a)
                    OS(a) = OS(b)
                    OS(b) = GT

                    GT = OT(a)
                    OT(a) = OT(b)
                    OT(b) = GT
                End If
            Next
        Next

        'get bar location locations -- where to chop (bins), this tells the frequency
        'intitialize variables

        ReDim binCounts(0)
        ' binCounts counts students per distinct score, binScores holds that score and binTotals
        ' sums the bin's rounded percent totals. All three grow together, so one index addresses
        ' one bin.
        ' With no students, OS(0) fails and the handler shows a message.
        binCounts(0) = 1
        ReDim binScores(0)
        binScores(0) = OS(0)

        ReDim binTotals(0)
        binTotals(0) = OT(0)


        For a = 1 To n - 1
            If OS(a) > OS(a - 1) Then
                ReDim Preserve binCounts(UBound(binCounts) + 1)
                ReDim Preserve binScores(UBound(binScores) + 1)
                ReDim Preserve binTotals(UBound(binTotals) + 1)
                binCounts(UBound(binCounts)) = 1
                binScores(UBound(binScores)) = OS(a)
                binTotals(UBound(binTotals)) = OT(a)
            Else
                binCounts(UBound(binCounts)) = binCounts(UBound(binCounts)) + 1
                binTotals(UBound(binTotals)) = binTotals(UBound(binTotals)) + OT(a)
            End If
        Next


        'Initialize the statistics
        For z = 0 To UBound(items(itemId).testScoreMean)
            item.testScoreMean(z) = 0
        Next

        'calculate percents

        sum = 0
        pct = 0
        ReDim TS(0 To nq - 1)
        Grp = 0
        a = 0
        b = 0
        c = 0

        Do Until b > UBound(binCounts)
            If (sum / n) > quintileLine(Grp) Then
                Grp = Grp + 1
            Else
                pct = (sum + binCounts(b)) / n


                If Math.Round(pct, 4) <= Math.Round(quintileLine(Grp), 4) Then
                    TS(Grp) = TS(Grp) + binCounts(b)
                    If item.quintileOnFlags(Grp) = 0 Then
                        item.quintileOnFlags(Grp) = 1
                    End If
                    'added 12 march:  store in the score as the upper bound
                    If item.quintileUppers(Grp) < binScores(b) Then
                        ' Upper bounds are only ever raised here, so quintileUppers must start
                        ' below every score. fTierQuintCont relies on these bounds to place
                        ' students.
                        item.quintileUppers(Grp) = binScores(b)
                    End If
                    item.testScoreMean(Grp) = item.testScoreMean(Grp) + binTotals(b)
                    sum = sum + binCounts(b)
                    b = b + 1
                Else
                    If Math.Round((sum + (0.5 * binCounts(b))) / n, 4) <= Math.Round(quintileLine(Grp), 4) Then
                        TS(Grp) = TS(Grp) + binCounts(b)
                        If item.quintileOnFlags(Grp) = 0 Then
                            item.quintileOnFlags(Grp) = 1
                        End If
                        'added 12 march:  store in the score as the upper bound
                        If item.quintileUppers(Grp) < binScores(b) Then
                            item.quintileUppers(Grp) = binScores(b)
                        End If
                        item.testScoreMean(Grp) = item.testScoreMean(Grp) + binTotals(b)
                        sum = sum + binCounts(b)
                        b = b + 1
                    Else
                        Grp = Grp + 1
                    End If
                End If
            End If
        Loop

        For i = 0 To nq - 1
            ' Share of all students, rounded: 7 of 30 gives 23.
            output.quintiles(itemId, i) = Math.Round((((TS(i) / n) * 100)), 0)
            If TS(i) > 0 Then
                ' Turns the summed percent totals into the group mean. Empty groups keep the 0 set
                ' by the reset above.
                item.testScoreMean(i) = Math.Round(item.testScoreMean(i) / TS(i), 0)
            End If
        Next
        items(itemId) = item
        Exit Sub

888:    MsgBox("MathModule3:" & System.Reflection.MethodBase.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

    ''' <summary>
    ''' Counts each student from startIndex to endIndex into the first active group whose upper
    ''' bound is at or above their score, so quintileUppers must rise with q. A score above every
    ''' bound is counted nowhere. An empty range (endIndex = startIndex - 1) gives zeros.
    ''' </summary>
    Public Sub fTierQuintCont(ByVal itemId As Integer, ByVal startIndex As Integer, ByVal endIndex As Integer, _
                              ByRef quintiles(,) As Single, ByRef numNA As Integer)
        'Performs quintile calcuations for continuous data (used for plotting)

        Dim q As Integer
        Dim p As Integer
        Dim found As Boolean
        Dim nq As Integer
        Dim freqsByGroup As Integer()
        Dim quintileLine() As Single
        Dim id As Integer
        Dim stemp() As Single


        On Error GoTo 888

        Dim nStudents As Integer
        nStudents = endIndex - startIndex + 1


        ReDim quintileLine(0 To runFormat.quintiles - 1)
        ReDim stemp(0 To endIndex - startIndex)

        nq = runFormat.quintiles
        If nq = 5 Then
            quintileLine(0) = 0.2
            quintileLine(1) = 0.4
            quintileLine(2) = 0.6
            quintileLine(3) = 0.8
            quintileLine(4) = 1
        Else
            quintileLine(0) = 0.25
            quintileLine(1) = 0.5
            quintileLine(2) = 0.75
            quintileLine(3) = 1
        End If

        ' numNA is reset here. Blank or non-numeric answers are counted, but their raw scores are
        ' still grouped.
        numNA = 0
        id = 0
        For p = startIndex To endIndex
            stemp(id) = studs(p).rawScores(itemId)
            If (Len(Trim(studs(p).rawAnswers(itemId))) = 0) Or (Not IsNumeric(studs(p).rawAnswers(itemId))) Then
                numNA = numNA + 1
            End If
            id = id + 1
        Next

        ReDim freqsByGroup(0 To nq - 1)
        For p = 0 To (nStudents - 1)
            q = 0
            found = False
            Do While (found = False And q <= nq - 1)
                If items(itemId).quintileOnFlags(q) = 1 Then
                    If stemp(p) <= items(itemId).quintileUppers(q) Then
                        freqsByGroup(q) = freqsByGroup(q) + 1
                        found = True
                    End If
                End If
                q = q + 1
            Loop
        Next p

        For q = 0 To nq - 1
            If nStudents = 0 Then
                quintiles(itemId, q) = 0
            Else
                quintiles(itemId, q) = roundup((freqsByGroup(q) / nStudents * 100))
            End If
        Next q
        Exit Sub

888:    MsgBox("MathModule3:" & System.Reflection.MethodBase.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

    Public Sub fTierGpContRPT(ByVal itemId As Integer, ByVal startIndex As Integer, ByVal endIndex As Integer, _
                             ByRef quintiles(,) As Single, ByVal mode As Integer, ByRef numNA As Integer)
        'Performs group calcuations for continuous data (used for plotting)

        Dim q As Integer
        Dim p As Integer
        Dim found As Boolean
        Dim nq As Integer
        Dim freqsByGroup As Integer()
        Dim id As Integer
        Dim stemp() As Single


        On Error GoTo 888

        Dim nStudents As Integer
        nStudents = endIndex - startIndex + 1

        ReDim stemp(0 To endIndex - startIndex)

        nq = runFormat.numUnequalGroup
        ' The mode argument is replaced by runFormat.unequalMode. All three modes read rawScores,
        ' and any other mode leaves stemp at 0.
        mode = runFormat.unequalMode

        id = 0
        For p = startIndex To endIndex
            If mode = 0 Then
                stemp(id) = studs(p).rawScores(itemId)
            Else
                If mode = 1 Then
                    stemp(id) = studs(p).rawScores(itemId) ' should be percentage which is removed
                Else
                    If mode = 2 Then
                        stemp(id) = studs(p).rawScores(itemId)
                    End If
                End If
            End If
            If (Len(Trim(studs(p).rawAnswers(itemId))) = 0) Or (Not IsNumeric(studs(p).rawAnswers(itemId))) Then
                ' Unlike fTierQuintCont, numNA is added to and never reset here, so the caller
                ' must pass 0.
                numNA = numNA + 1
            End If
            id = id + 1
        Next

        ReDim freqsByGroup(0 To nq - 1)
        For p = 0 To (nStudents - 1)
            q = 0
            found = False
            Do While (found = False And q <= nq - 1)
                If items(itemId).groupOnFlags(q) = 1 Then
                    If stemp(p) <= items(itemId).groupUpperBounds(q) Or q = nq - 1 Then
                        freqsByGroup(q) = freqsByGroup(q) + 1
                        found = True
                    End If
                End If
                q = q + 1
            Loop
        Next p

        For q = 0 To nq - 1
            If nStudents = 0 Then
                quintiles(itemId, q) = 0
            Else
                quintiles(itemId, q) = roundup((freqsByGroup(q) / nStudents * 100))
            End If
        Next q
        Exit Sub

888:    MsgBox("MathModule3:" & System.Reflection.MethodBase.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

    ''' <summary>
    ''' Group bounds depend on runFormat.unequalMode: 1 uses percents of the item weight, 2 uses
    ''' z-score cutoffs, and any other value splits by cumulative share of students. Every path adds
    ''' into groupTestScoreMean, which must start at zero.
    ''' </summary>
    Public Sub fTotalGpContRPT(ByVal itemId As Integer, ByVal startIndex As Integer, ByVal endIndex As Integer, _
                               ByRef quintiles(,) As Single, ByVal layer As Integer, ByVal mode As Integer)
        'Performs group calcuations for continuous data (used for plotting)

        Dim s() As Single
        Dim portions() As Single

        Dim q As Integer
        Dim found1 As Boolean
        Dim sd As Single
        Dim a As Integer, b As Integer, c As Integer
        Dim Sum As Integer, Grp As Integer
        Dim binScores() As Single
        Dim totals() As Single
        Dim binCounts() As Integer
        Dim accumScores() As Single
        Dim pct As Single
        Dim p As Integer, temp As Single
        Dim id As Integer
        Dim z As Single
        Dim currentStudentScore As Single
        Dim aScale As Single, ssScore As Single, ssAvg As Single
        Dim aScoreSD As Single
        Dim groupFreqs() As Integer


        On Error GoTo 888

        Dim nStudents As Integer
        nStudents = endIndex - startIndex + 1

        ReDim s(0 To endIndex - startIndex)
        ReDim totals(0 To endIndex - startIndex)
        ReDim binCounts(0 To endIndex - startIndex)

        ReDim portions(0 To runFormat.numUnequalGroup - 1)
        For p = 0 To runFormat.numUnequalGroup - 1
            portions(p) = runFormat.unequalPortions(p)
        Next

        item = items(itemId)

        ReDim groupFreqs(0 To runFormat.numUnequalGroup - 1)
        If runFormat.unequalMode = 1 Then  'percent of item weight
            'calculate upper bounds for each student score's group number
            For p = 0 To runFormat.numUnequalGroup - 1
                ' Example: portion 25 with weight 8 gives an upper bound of 2. Students above the
                ' last bound join no group.
                item.groupUpperBounds(p) = (portions(p) / 100) * item.weight
            Next
            For q = startIndex To endIndex
                currentStudentScore = studs(q).rawScores(itemId)
                p = 0
                found1 = False
                Do Until p >= runFormat.numUnequalGroup Or found1 = True
                    If currentStudentScore <= item.groupUpperBounds(p) Then
                        found1 = True
                        item.groupTestScoreMean(p) = item.groupTestScoreMean(p) + Math.Round(studs(q).percentTotalScore, 2)
                        groupFreqs(p) = groupFreqs(p) + 1
                    End If
                    p = p + 1
                Loop
            Next q
            For p = 0 To runFormat.numUnequalGroup - 1
                quintiles(itemId, p) = Math.Round((groupFreqs(p) / nStudents) * 100, 0)
                If groupFreqs(p) > 0 Then
                    item.groupTestScoreMean(p) = Math.Round((item.groupTestScoreMean(p) / groupFreqs(p)), 0)
                End If
                If item.groupOnFlags(p) = 0 Then
                    item.groupOnFlags(p) = 1
                End If
            Next
            items(itemId) = item
            Exit Sub
        ElseIf runFormat.unequalMode = 2 Then 'stdev layers
            For q = startIndex To endIndex
                ssScore = ssScore + studs(q).rawScores(itemId)
            Next
            ' aScoreSD holds the mean of the item scores here, not an SD.
            aScoreSD = ssScore / (nStudents)

            'calculate upper bounds for each student score's group number
            For q = startIndex To endIndex
                ssAvg = ssAvg + ((studs(q).rawScores(itemId) - aScoreSD) * (studs(q).rawScores(itemId) - aScoreSD))
            Next
            ' This is the sample SD over the range. With one student or all-equal scores, sd is
            ' NaN or 0 and every z becomes NaN. No comparison accepts NaN, so no student is
            ' counted.
            sd = Math.Sqrt(ssAvg / (nStudents - 1))

            For p = 0 To runFormat.numUnequalGroup - 1
                ' Example: mean 6, SD 2, portion -1 gives an upper bound of 4.
                item.groupUpperBounds(p) = aScoreSD + (portions(p) * sd)
            Next

            For q = startIndex To endIndex
                currentStudentScore = studs(q).rawScores(itemId)
                s(q - startIndex) = currentStudentScore
                z = (currentStudentScore - aScoreSD) / sd
                p = 0
                found1 = False
                Do Until p >= runFormat.numUnequalGroup Or found1 = True
                    ' Portions are z cutoffs in ascending order, and the first one at or above the
                    ' student's z takes the student; the last group is open at the top.
                    If z <= portions(p) Or p = runFormat.numUnequalGroup - 1 Then
                        found1 = True
                        item.groupTestScoreMean(p) = item.groupTestScoreMean(p) + Math.Round(studs(q).percentTotalScore, 2)
                        groupFreqs(p) = groupFreqs(p) + 1
                    End If
                    p = p + 1
                Loop
            Next q
            For p = 0 To runFormat.numUnequalGroup - 1
                quintiles(itemId, p) = Math.Round((groupFreqs(p) / nStudents) * 100, 0)
                If groupFreqs(p) > 0 Then
                    item.groupTestScoreMean(p) = Math.Round((item.groupTestScoreMean(p) / groupFreqs(p)), 0)
                End If
                If item.groupOnFlags(p) = 0 Then
                    item.groupOnFlags(p) = 1
                End If
            Next
            items(itemId) = item
            Exit Sub
        End If

        For p = 0 To inputFormat.nItems - 1
            aScale = aScale + items(p).fullRawScore
        Next
        id = 0
        For p = startIndex To endIndex
            s(id) = studs(p).rawScores(itemId)
            If mode = 1 Then
                If runFormat.unequalMode = 1 Then
                    s(id) = studs(p).percentageScores(itemId)
                End If
            End If
            totals(id) = Math.Round(studs(p).percentTotalScore, 2)
            id = id + 1
        Next

        For a = 0 To (nStudents - 2)
            For b = a + 1 To (nStudents - 1)
                If s(a) > s(b) Then
                    temp = s(b)
                    s(b) = s(a)
                    s(a) = temp

                    temp = totals(a)
                    totals(a) = totals(b)
                    totals(b) = temp
                End If
            Next
        Next

        ReDim binCounts(0)
        binCounts(0) = 1
        ReDim binScores(0)
        binScores(0) = s(0)

        ReDim accumScores(0)
        accumScores(0) = totals(0)

        For a = 1 To nStudents - 1
            If s(a) > s(a - 1) Then
                ReDim Preserve binCounts(UBound(binCounts) + 1)
                ReDim Preserve binScores(UBound(binScores) + 1)
                ReDim Preserve accumScores(UBound(accumScores) + 1)
                binCounts(UBound(binCounts)) = 1
                binScores(UBound(binScores)) = s(a)
                accumScores(UBound(accumScores)) = totals(a)
            Else
                binCounts(UBound(binCounts)) = binCounts(UBound(binCounts)) + 1
                accumScores(UBound(accumScores)) = accumScores(UBound(accumScores)) + totals(a)
            End If
        Next


        'calculate percents

        ReDim groupFreqs(0 To runFormat.numUnequalGroup - 1)

        sum = 0
        pct = 0
        Grp = 0
        a = 0
        b = 0
        c = 0

        Do Until b > UBound(binCounts)
            ' In this path portions are cumulative shares of students from 0 to 1, not the
            ' percents used in mode 1. The last portion must reach 1, or Grp runs past the final
            ' group and the handler fires.
            If (sum / nStudents) > portions(Grp) Then
                Grp = Grp + 1
            Else

                pct = (sum + binCounts(b)) / nStudents


                'what if my lower lands exactly at threshold?
                If Math.Round(pct, 4) <= Math.Round(portions(Grp), 4) Then
                    groupFreqs(Grp) = groupFreqs(Grp) + binCounts(b)
                    If item.groupOnFlags(Grp) = 0 Then
                        item.groupOnFlags(Grp) = 1
                    End If
                    If item.groupUpperBounds(Grp) < binScores(b) Then
                        item.groupUpperBounds(Grp) = binScores(b)
                    End If
                    item.groupTestScoreMean(Grp) = item.groupTestScoreMean(Grp) + accumScores(b)
                    sum = sum + binCounts(b)
                    b = b + 1
                Else 'check to see if adding half of the adjacent bin will bring us under the threshold

                    ' Same half-bin rule as findQuintilesINDB: a bin whose middle student is at or
                    ' under the line joins whole.
                    If Math.Round((sum + (0.5 * binCounts(b))) / nStudents, 4) <= Math.Round(portions(Grp), 4) Then
                        groupFreqs(Grp) = groupFreqs(Grp) + binCounts(b)
                        If item.groupOnFlags(Grp) = 0 Then
                            item.groupOnFlags(Grp) = 1
                        End If
                        If item.groupUpperBounds(Grp) < binScores(b) Then
                            item.groupUpperBounds(Grp) = binScores(b)
                        End If
                        item.groupTestScoreMean(Grp) = item.groupTestScoreMean(Grp) + accumScores(b)
                        sum = sum + binCounts(b)
                        b = b + 1
                    Else
                        Grp = Grp + 1 'slide onto next group
                    End If
                End If
            End If
        Loop

        For p = 0 To runFormat.numUnequalGroup - 1
            quintiles(itemId, p) = Math.Round((groupFreqs(p) / nStudents) * 100, 0)
            If groupFreqs(p) > 0 Then
                item.groupTestScoreMean(p) = Math.Round((item.groupTestScoreMean(p) / groupFreqs(p)), 0)
            End If
        Next
        items(itemId) = item
        Exit Sub

888:    MsgBox("MathModule3:" & System.Reflection.MethodBase.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

    ''' <summary>
    ''' Overwrites x in place using the sample SD (n - 1). Example 2, 4, 6: mean 4, SD 2, giving -1,
    ''' 0, 1. A single value or all-equal values give NaN throughout.
    ''' </summary>
    Public Sub convertToZScores(ByRef x() As Single)
        'converting arrays with no missing values
        Dim i As Integer
        Dim SS As Single
        Dim x1 As Single
        Dim n As Integer
        Dim p As Single

        On Error GoTo 888

        'find the average -- initialize
        SS = 0
        For i = 0 To UBound(x)
            SS = SS + x(i)
        Next
        n = UBound(x) + 1
        x1 = SS / n

        'find SD
        SS = 0
        For i = 0 To UBound(x)
            SS = SS + ((x(i) - x1) * (x(i) - x1))
        Next

        p = Math.Sqrt(SS / (n - 1))
        'calculate the zscores and re-assign the values
        For i = 0 To UBound(x)
            x(i) = (x(i) - x1) / p
        Next
        Exit Sub

888:    MsgBox("MathModule3:" & System.Reflection.MethodBase.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub


    ''' <summary>
    ''' Abs makes excess and shortfall both add, so the result is never negative and is 0 only when
    ''' all three counts match. Example: ideals 10, 20, 10 with top 0..11, middle 12..29 and bottom
    ''' end -1 give 2 + 2 + 10 = 14.
    ''' </summary>
    Public Function getDeviation(ByVal idealT As Single, ByVal idealM As Single, ByVal idealB As Single, _
                                 ByVal tstart As Integer, ByVal tend As Integer, ByVal mstart As Integer, ByVal mend As Integer, _
                                 ByVal estart As Integer, ByVal eEnd As Integer) As Single
        'based on the number of allowed test students, allowed middle students
        'and allowed bottom students, determine the deviation from ideal.
        'positive deviation is added; negative deviation removed
        Dim topCount As Integer
        Dim middleCount As Integer
        Dim bottomCount As Integer

        ' A negative end index means an empty top range. The middle range has no such check, so it
        ' needs mend >= mstart - 1.
        If tend >= 0 Then
            topCount = tend - tstart + 1
        Else
            topCount = 0
        End If
        middleCount = mend - mstart + 1
        If eEnd >= 0 Then
            bottomCount = eEnd - estart + 1
        Else
            bottomCount = 0
        End If

        getDeviation = Math.Abs(idealT - topCount) + Math.Abs(idealM - middleCount) + Math.Abs(idealB - bottomCount)

    End Function

End Module
