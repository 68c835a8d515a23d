''' <summary>
''' Estimates student abilities and item difficulties under a two-parameter logistic model by
''' alternating two steps inside a bounded calibration loop. Each round first solves every student's
''' ability by Newton-Raphson against the current difficulties. It then shifts each item's
''' difficulty by +0.2 or -0.2 when that lowers the summed absolute gap between scores and predicted
''' success. Calibration stops once a round moves no item or the round limit is passed, and a
''' message box shows the results. One button runs a fixed sample of two students and three items,
''' the other runs the loaded items and studs, and both use getPsuccess for the probability.
''' </summary>
Public Class irtForm
    ''' <summary>
    ''' Working arrays per item for one student: ps is the predicted success, qs its complement,
    ''' aups the discrimination-weighted residual and aapqs the a²·p·q information term, all
    ''' rewritten on each Newton step.
    ''' </summary>
    Structure studStruc
        Dim scores As Integer()
        Dim ps As Single()
        Dim qs As Single()
        Dim aups As Single()
        Dim aapqs As Single()
        Dim observedAbility As Single
        Dim predictedAbility As Single
    End Structure
    Private Sub irtForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub estimateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles estimateButton.Click
        Dim Theta_predicted As Single = 1
        Dim Calibrated As Boolean = False
        Dim Report As String
        Dim Student_j As Integer = 0
        Dim Rounds_done As Integer = 0
        Dim Max_Iterations As Integer = 10
        Dim DeltaA As Single
        Dim DeltaA_Sum As Single
        Dim DeltaB_Sum As Single
        Dim k As Integer
        Dim MinDeviationIndex As Integer
        Dim Item_moved As Boolean
        Dim DeltaForItemParams(2) As Single
        Dim SumDeviation(2) As Single
        Dim ItemParamValues(2) As Single
        Dim ItemDiscrimValues(2) As Single
        ' Fixed sample: three items with difficulties 0, 1 and 0.5, all with discrimination 1, and
        ' two students scoring 1-0-1 and 1-0-0.
        Dim studs(1) As studStruc
        ItemParamValues(0) = 0
        ItemParamValues(1) = 1
        ItemParamValues(2) = 0.5
        ItemDiscrimValues(0) = 1
        ItemDiscrimValues(1) = 1
        ItemDiscrimValues(2) = 1
        studs(0).scores = New Integer(2) {}
        studs(0).ps = New Single(2) {}
        studs(0).qs = New Single(2) {}
        studs(0).aups = New Single(2) {}
        studs(0).aapqs = New Single(2) {}
        studs(0).scores(0) = 1
        studs(0).scores(1) = 0
        studs(0).scores(2) = 1
        studs(0).observedAbility = 2 / 3
        studs(1).scores = New Integer(2) {}
        studs(1).ps = New Single(2) {}
        studs(1).qs = New Single(2) {}
        studs(1).aups = New Single(2) {}
        studs(1).aapqs = New Single(2) {}
        studs(1).scores(0) = 1
        studs(1).scores(1) = 0
        studs(1).scores(2) = 0
        studs(1).observedAbility = 1 / 3
        'start calibrating
        Do While Rounds_done <= Max_Iterations And Calibrated = False
            ' The loop condition is tested before Rounds_done increments and uses <=, so up to
            ' Max_Iterations + 1 = 11 rounds can run.
            Item_moved = False
            'calculate theta_predicted for all students
            For Student_j = 0 To 1
                ' Each round restarts from 1, so an ability depends only on the current
                ' difficulties, not on the previous round's estimate.
                Theta_predicted = 1 'start with 1, good guess
                Dim NR_max_reached As Boolean = False
                Do Until NR_max_reached
                    DeltaB_Sum = 0
                    DeltaA_Sum = 0
                    For Item_number_j = 0 To 2 'consider items j to N
                        studs(Student_j).ps(Item_number_j) = getPsuccess(ItemParamValues(Item_number_j), ItemDiscrimValues(Item_number_j), Theta_predicted)
                        studs(Student_j).qs(Item_number_j) = 1 - studs(Student_j).ps(Item_number_j)
                        ' Summing a·(u - p) gives the slope of the log-likelihood in theta, and
                        ' summing a²·p·q gives its information; their ratio is the Newton step.
                        studs(Student_j).aups(Item_number_j) = ItemDiscrimValues(Item_number_j) * (studs(Student_j).scores(Item_number_j) - studs(Student_j).ps(Item_number_j))
                        DeltaA_Sum += studs(Student_j).aups(Item_number_j)
                        studs(Student_j).aapqs(Item_number_j) = ItemDiscrimValues(Item_number_j) * ItemDiscrimValues(Item_number_j) * studs(Student_j).ps(Item_number_j) * studs(Student_j).qs(Item_number_j)
                        DeltaB_Sum += studs(Student_j).aapqs(Item_number_j)
                    Next
                    ' Example for student 0 at theta 1: p is about 0.731, 0.5 and 0.622, so the
                    ' slope is 0.147 and the information is 0.682, giving a step of about 0.215
                    ' and a new theta near 1.215.
                    DeltaA = DeltaA_Sum / DeltaB_Sum
                    If Math.Abs(DeltaA) < 0.05 Then
                        ' The stored ability is the theta before the final small step, not after
                        ' it.
                        studs(Student_j).predictedAbility = Theta_predicted
                        NR_max_reached = True
                    Else
                        Theta_predicted += DeltaA
                    End If
                Loop
            Next

            ' Three candidate moves per item: index 0 keeps the difficulty, 1 raises it by 0.2, 2
            ' lowers it by 0.2.
            DeltaForItemParams(0) = 0
            DeltaForItemParams(1) = 0.2
            DeltaForItemParams(2) = -0.2
            Item_moved = False 'amending myvariable to False as default
            For Item_j = 0 To 2
                For NR_k = 0 To 2
                    SumDeviation(NR_k) = 0
                    For Student_j = 0 To 1
                        ' Abilities stay fixed for the whole item pass; each term is the absolute
                        ' residual between a score of 0 or 1 and the predicted success at the
                        ' shifted difficulty.
                        SumDeviation(NR_k) += Math.Abs(studs(Student_j).scores(Item_j) - getPsuccess(ItemParamValues(Item_j) + DeltaForItemParams(NR_k), ItemDiscrimValues(Item_j), studs(Student_j).predictedAbility))
                    Next
                Next
                MinDeviationIndex = 0
                For NR_k = 1 To 2
                    ' The strict > keeps the lower index on ties, so staying put beats +0.2, which
                    ' beats -0.2, when deviations are equal.
                    If SumDeviation(MinDeviationIndex) > SumDeviation(NR_k) Then MinDeviationIndex = NR_k
                Next
                ' Item_moved turns True as soon as any item's difficulty moves, and that keeps the
                ' calibration running.
                If MinDeviationIndex > 0 Then Item_moved = True
                ' The new difficulty takes effect immediately but is used only in the next round's
                ' ability estimates. Discrimination is never adjusted and stays 1.
                ItemParamValues(Item_j) += DeltaForItemParams(MinDeviationIndex)
            Next
            ' A round with no moved item counts as converged and ends the outer loop.
            If Item_moved = False Then Calibrated = True
            Rounds_done += 1
        Loop 'calibration cycle
        Report = ""
        Student_j = 0
        Do
            ' One line per student with a 1-based number and the predicted ability, followed by
            ' one line per item with difficulty and discrimination.
            Report = Report & (Student_j + 1) & ": " & studs(Student_j).predictedAbility & vbCr & vbLf
            Student_j += 1
        Loop Until Student_j > 1
        k = 0
        Do
            Report = Report & "Item: " & (k + 1) & ": " & ItemParamValues(k) & " " & ItemDiscrimValues(k) & vbCrLf
            k += 1
        Loop Until k > 2
        MsgBox(Report)
    End Sub

    ''' <summary>
    ''' Logistic probability 1 / (1 + e^(-a·(theta - b))). At theta = b it gives 0.5, and a larger a
    ''' makes the curve steeper around b.
    ''' </summary>
    Private Function getPsuccess(b As Single, a As Single, theta As Single)
        Dim e As Single = 2.7182817
        ' Raising to the power -1 takes the reciprocal of the denominator.
        Dim result As Single = (1.0 + e ^ (-1 * a * (theta - b))) ^ -1
        Return result
    End Function

    Private Sub realButton_Click(sender As System.Object, e As System.EventArgs) Handles realButton.Click
        Dim Theta_predicted As Single = 1
        Dim Calibrated As Boolean = False
        Dim Report As String
        Dim Student_j As Integer = 0
        Dim Rounds_done As Integer = 0
        Dim Max_Iterations As Integer = 10
        Dim DeltaA As Single
        Dim DeltaA_Sum As Single
        Dim DeltaB_Sum As Single
        Dim MinDeviationIndex As Integer
        Dim Item_moved As Boolean
        Dim DeltaForItemParams(2) As Single
        Dim SumDeviation(2) As Single
        ' Both collections must exist before any arrays are sized from their counts.
        If items Is Nothing Or studs Is Nothing Then
            MsgBox("No data loaded")
            Exit Sub
        End If
        ' Per-item and per-student values stay local, as in the sample: difficulty 0, discrimination 1.
        Dim ItemParamValues(items.Count - 1) As Single
        Dim ItemDiscrimValues(items.Count - 1) As Single
        ' Abilities are indexed in parallel with studs and hold the Newton result from the latest
        ' round.
        Dim abilities(studs.Count - 1) As Single
        Dim p As Single
        For i As Integer = 0 To items.Count - 1
            ItemParamValues(i) = 0
            ItemDiscrimValues(i) = 1
        Next
        Do While Rounds_done <= Max_Iterations And Calibrated = False
            Item_moved = False
            'calculate theta_predicted for all students
            For j As Integer = 0 To studs.Count - 1
                Theta_predicted = 1
                Dim NR_max As Boolean = False
                Dim NR_steps As Integer = 0
                Do Until NR_max
                    DeltaB_Sum = 0
                    DeltaA_Sum = 0
                    For i As Integer = 0 To items.Count - 1
                        p = getPsuccess(ItemParamValues(i), ItemDiscrimValues(i), Theta_predicted)
                        ' rawScoresUnweight(i) serves as the response for item i. With
                        ' discrimination 1, the slope reduces to the sum of score minus p.
                        DeltaA_Sum += ItemDiscrimValues(i) * (studs(j).rawScoresUnweight(i) - p)
                        DeltaB_Sum += ItemDiscrimValues(i) * ItemDiscrimValues(i) * p * (1 - p)
                    Next
                    DeltaA = DeltaA_Sum / DeltaB_Sum
                    ' An all-right or all-wrong student never converges, so the steps stop at the
                    ' same limit as the rounds.
                    NR_steps += 1
                    ' Whichever condition ends the loop, the current theta is stored unchanged.
                    If Math.Abs(DeltaA) < 0.05 Or NR_steps > Max_Iterations Then
                        abilities(j) = Theta_predicted
                        NR_max = True
                    Else
                        Theta_predicted += DeltaA
                    End If
                Loop
            Next
            DeltaForItemParams(0) = 0
            DeltaForItemParams(1) = 0.2
            DeltaForItemParams(2) = -0.2
            Item_moved = False 'amending myvariable to False as default
            For Item_j = 0 To items.Count - 1
                For NR_k = 0 To 2
                    SumDeviation(NR_k) = 0
                    For S_j = 0 To studs.Count - 1
                        ' The residual is taken against the abilities from this round's Newton
                        ' pass.
                        SumDeviation(NR_k) += Math.Abs(studs(S_j).rawScoresUnweight(Item_j) - getPsuccess(ItemParamValues(Item_j) + DeltaForItemParams(NR_k), ItemDiscrimValues(Item_j), abilities(S_j)))
                    Next
                Next
                MinDeviationIndex = 0
                For NR_k = 1 To 2
                    If SumDeviation(MinDeviationIndex) > SumDeviation(NR_k) Then MinDeviationIndex = NR_k
                Next
                If MinDeviationIndex > 0 Then Item_moved = True
                ItemParamValues(Item_j) += DeltaForItemParams(MinDeviationIndex)
            Next
            If Item_moved = False Then Calibrated = True
            Rounds_done += 1
        Loop 'calibration cycle
        Report = ""
        For j As Integer = 0 To studs.Count - 1
            ' Every fifth entry starts a new block after a blank line, which keeps long lists
            ' readable in the message box.
            If j Mod 5 = 0 Then Report &= vbCrLf & vbCrLf
            Report &= (j + 1) & ": " & abilities(j) & "   "
        Next
        For i As Integer = 0 To items.Count - 1
            If i Mod 5 = 0 Then Report &= vbCrLf & vbCrLf
            Report &= "Item: " & (i + 1) & ": " & ItemParamValues(i) & " " & ItemDiscrimValues(i) & "   "
        Next
        MsgBox(Report)
    End Sub

    Private Sub exitButton_Click(sender As System.Object, e As System.EventArgs) Handles exitButton.Click
        ' Closing the form ends the only place where these results are shown.
        Me.Close()
    End Sub
End Class
