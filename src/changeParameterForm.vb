' Edits the analysis settings held in runFormat through a dialog. Load copies the current settings
' into the controls, and the restore button resets only the controls. confirmChange validates
' every text box before writing anything back, so a rejected entry leaves runFormat unchanged.
' Both confirm buttons go through confirmChange. The save button then also rewrites the profile
' stored in EA-System.txt from the values just applied.
Imports System.IO
Public Class changeParameterForm
    Dim magnifier As Single = 10
    Private Sub changeParameterForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        includeBisCombo.SelectedIndex = runFormat.includeBiser
        includeExplainCombo.SelectedIndex = runFormat.includeExplain

        dif0Text.Text = runFormat.difLevelLimits(0)
        dif1Text.Text = runFormat.difLevelLimits(1)
        dis0Text.Text = runFormat.disIndexLimits(0)
        cor0Text.Text = runFormat.correlationLimits(0)
        rel0Text.Text = runFormat.reliability(0)
        relContText.Text = runFormat.reliabilityCont(0)

        ' The tier combo has two entries, so any tier other than 27 is shown as the second entry.
        If runFormat.tierPercent = 27 Then
            tierCombo.SelectedIndex = 0
        Else : tierCombo.SelectedIndex = 1
        End If
        ' A count of 5 selects the first percentile entry, and any other count selects the second.
        If runFormat.quintiles = 5 Then
            quintileCombo.SelectedIndex = 0
        Else : quintileCombo.SelectedIndex = 1
        End If
        magnifierText.Text = runFormat.magnifier

        '-------For Text Displays

        previousZoomSize = 1
        ' previousZoomSize is set to 1 here, so the form is rescaled only when the current zoom
        ' differs from 1.
        If previousZoomSize <> currentZoomSize Then
            reSizeObject.resizeForm(Me)
        End If
        '-----


    End Sub


    ''' <summary>
    ''' Only the controls are reset; runFormat keeps its values until a confirm button runs
    ''' confirmChange.
    ''' </summary>
    Private Sub restoreButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles restoreButton.Click
        tierCombo.SelectedIndex = 0
        quintileCombo.SelectedIndex = 0
        includeBisCombo.SelectedIndex = 0
        includeExplainCombo.SelectedIndex = 0
        dif0Text.Text = 0
        dif1Text.Text = 100
        dis0Text.Text = 0
        cor0Text.Text = 0
        rel0Text.Text = 0.01
        relContText.Text = 0.1
        magnifierText.Text = 10

    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure with a message, returning False before
    ''' any runFormat field is changed. Only when all checks pass are the values copied over and
    ''' True returned. IsNumeric guards Val, which would otherwise read "abc" as 0.
    ''' </summary>
    Private Function confirmChange()

        If Not (IsNumeric(dif0Text.Text) And IsNumeric(dis0Text.Text) And IsNumeric(cor0Text.Text) And IsNumeric(rel0Text.Text) And _
        IsNumeric(dif1Text.Text) And IsNumeric(relContText.Text) And IsNumeric(magnifierText.Text)) Then
            MsgBox("Non-numeric input detected.")
            Return False
        ElseIf Val(dif0Text.Text) < 0 Or Val(dif0Text.Text) > 100 Then
            MsgBox("Dif Level out ouf range")
            Return False
        ElseIf Val(dif1Text.Text) < 0 Or Val(dif1Text.Text) > 100 Then
            MsgBox("Dif Level out ouf range")
            Return False
        ElseIf Val(dif0Text.Text) > Val(dif1Text.Text) Then
            MsgBox("Dif Level, lower bound cannot be larger than upper bound")
            Return False
        ElseIf Val(dis0Text.Text) < -100 Or Val(dis0Text.Text) > 100 Then
            MsgBox("Dis Index out ouf range")
            Return False
        ElseIf Val(cor0Text.Text) < -1 Or Val(cor0Text.Text) > 1 Then
            MsgBox("Correlation Coef out ouf range")
            Return False
        ElseIf Val(rel0Text.Text) < -1 Or Val(rel0Text.Text) > 1 Then
            MsgBox("Reliability out ouf range")
            Return False
        ElseIf Val(magnifierText.Text) < runFormat.minWt Then
            MsgBox("Full mark for scaling continuous scores out ouf range, at least " & runFormat.minWt)
            Return False
        Else '/---Change Info 
            runFormat.tierPercent = Val(tierCombo.SelectedItem)
            ' Index 0 gives 5 groups and index 1 gives 4.
            runFormat.quintiles = 5 - quintileCombo.SelectedIndex
            ' When equal groups are in use, the cumulative cut points are rebuilt to match the new
            ' count; for example, 4 groups give 0.25, 0.5, 0.75 and 1. Unequal group settings are
            ' left as they were.
            If Not runFormat.unequal Then
                runFormat.numUnequalGroup = runFormat.quintiles
                If runFormat.numUnequalGroup = 5 Then
                    runFormat.unequalPortions = New Single() {0.2, 0.4, 0.6, 0.8, 1}
                Else
                    runFormat.unequalPortions = New Single() {0.25, 0.5, 0.75, 1}
                End If
            End If
            runFormat.includeBiser = includeBisCombo.SelectedIndex
            runFormat.includeExplain = includeExplainCombo.SelectedIndex


            runFormat.difLevelLimits(0) = Val(dif0Text.Text)
            runFormat.difLevelLimits(1) = Val(dif1Text.Text)
            runFormat.disIndexLimits(0) = Val(dis0Text.Text)
            runFormat.correlationLimits(0) = Val(cor0Text.Text)
            runFormat.reliability(0) = Val(rel0Text.Text)
            runFormat.reliabilityCont(0) = Val(relContText.Text)

            runFormat.magnifier = Val(magnifierText.Text)
            ' The value is stored as a ratio to minWt; for example, a full mark of 10 with a minWt
            ' of 2 gives 5.
            runFormat.actualMagnifier = runFormat.magnifier / runFormat.minWt
            Return True
        End If
    End Function

    Private Sub confirmButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles confirmButton.Click

        ' Unexpected runtime errors are reported with the form and method name instead of ending
        ' the handler unannounced.
        On Error GoTo ErrorHandler
        ' /----Input Verification--------


        If confirmChange() Then
            Me.Close()
        End If

        '/-----------------
        Exit Sub
ErrorHandler:
        MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

    Private Sub confirmSaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles confirmSaveButton.Click
        On Error GoTo ErrorHandler
        ' /----Input Verification
        If Not confirmChange() Then
            Exit Sub
        End If

        '==========Change Profile==========
        Dim rSystemText As New StreamReader(Application.StartupPath & "\EA-System.txt")
        Dim encryText As String = rSystemText.ReadToEnd
        Dim text As String = decrypt(encryText)
        rSystemText.Close()
        ' The decrypted text is split on character 30. Only the first part is kept, and everything
        ' after it is replaced by the new profile line.
        Dim splitText As String() = Split(text, Chr(30))
        Dim tempText As String = splitText(0)

        ' Profile field order: tier percent, percentile combo index (0 = quintiles, 1 =
        ' quartiles), biserial flag, notes flag, then the seven limits as applied. With
        ' defaults: "Profile:27,0,0,0,0,100,0,0,0.01,0.1,10".
        Dim parameterText As String = "Profile:" & runFormat.tierPercent & "," & quintileCombo.SelectedIndex & "," & includeBisCombo.SelectedIndex & "," & includeExplainCombo.SelectedIndex
        parameterText = parameterText & "," & runFormat.difLevelLimits(0) & "," & runFormat.difLevelLimits(1) & "," & runFormat.disIndexLimits(0) & "," & runFormat.correlationLimits(0) & "," & runFormat.reliability(0) & "," & runFormat.reliabilityCont(0) & "," & runFormat.magnifier
        text = tempText & Chr(30) & parameterText

        Dim encryptedtext As String = encrypt(text)
        ' False makes the writer overwrite the file rather than append to it.
        Dim wText As New StreamWriter(Application.StartupPath & "\EA-System.txt", False)
        wText.Write(encryptedtext)
        wText.Close()

        MsgBox("Profile saved.")
        Me.Close()

        '/-----------------
        Exit Sub
ErrorHandler:
        MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)

    End Sub

    Private Sub exitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exitButton.Click
        ' Closing discards any unconfirmed edits, and runFormat is not touched.
        Me.Close()
        Me.Dispose()
    End Sub
End Class
