' Lets the user pick how many unequal intervals to use (3 or more) and their upper limits under
' one of three modes, and stores the result in runFormat when confirmed. Load copies runFormat's
' stored limits into a local array and calls loadCombos, which builds a numbered column of labels
' and text boxes in Panel1. Changing either combo recomputes default limits and rebuilds that
' column. The confirm handler checks the boxes before copying them back. Option Strict Off lets
' text and numbers be assigned to each other implicitly throughout.
Option Strict Off

Public Class unequalForm
    Dim numIntervals As Integer, counter As Integer, upperLimitTexts() As TextBox, uLimitLabels() As Label
    ''' <summary>
    ''' begin stays True until Load finishes, so the SelectedIndexChanged events raised when Load
    ''' sets the combo indexes do not overwrite the stored limits.
    ''' </summary>
    Dim upperLimits() As Single, mode As Integer, begin As Boolean = True
    Dim upperLimitLabel As Label
    Private Sub unequalForm_Load() Handles MyBase.Load
        ''' <summary>
        ''' Form Load subroutine populates necessary components and checks screen 
        ''' resolution.
        ''' </summary>
        ''' <remarks></remarks>

        Dim i As Integer
        ' With previousZoomSize forced to 1, the form is resized only when the current zoom is not
        ' 1.
        previousZoomSize = 1
        If previousZoomSize <> currentZoomSize Then
            reSizeObject.resizeForm(Me)
        End If
        ' Combo index 0 means 3 intervals, so the count minus 3 gives the index; the handler and
        ' the confirm step add the 3 back.
        unequalCombo.SelectedIndex = runFormat.numUnequalGroup - 3
        unequalModeCombo.SelectedIndex = runFormat.unequalMode
        numIntervals = runFormat.numUnequalGroup
        mode = runFormat.unequalMode
        ' A local copy lets the user edit freely; runFormat changes only on confirm.
        ReDim upperLimits(0 To UBound(runFormat.unequalPortions))
        For i = 0 To UBound(runFormat.unequalPortions)
            upperLimits(i) = runFormat.unequalPortions(i)
        Next i
        loadCombos()
        begin = False
    End Sub
    Private Sub loadCombos()
        Dim i As Integer
        ' upperLimits must hold at least numIntervals values, or the Text assignments below fail.
        ' Clearing the panel removes the previous column before a rebuild.
        ReDim upperLimitTexts(0 To numIntervals - 1), uLimitLabels(0 To numIntervals - 1)
        Panel1.Controls.Clear()
        upperLimitLabel = New Label
        upperLimitLabel.Text = "Upper Limit:"
        upperLimitLabel.Left = 116 * currentZoomSize
        upperLimitLabel.Top = 5 * currentZoomSize
        Panel1.Controls.Add(upperLimitLabel)
        uLimitLabels(0) = New Label
        uLimitLabels(0).Height = 15 * currentZoomSize
        uLimitLabels(0).Width = 40 * currentZoomSize
        uLimitLabels(0).Left = 38 * currentZoomSize
        uLimitLabels(0).Top = 30 * currentZoomSize
        uLimitLabels(0).Text = 1
        Panel1.Controls.Add(uLimitLabels(0))
        upperLimitTexts(0) = New TextBox
        upperLimitTexts(0).Height = 22 * currentZoomSize
        upperLimitTexts(0).Width = 84 * currentZoomSize
        upperLimitTexts(0).Left = 116 * currentZoomSize
        upperLimitTexts(0).Top = 30 * currentZoomSize
        upperLimitTexts(0).Text = upperLimits(0)
        Panel1.Controls.Add(upperLimitTexts(0))
        ' Each row copies the size and left edge of the row above and sits 1.1 text box heights
        ' lower. The box is placed from the previous label's top, so each label and box share a
        ' row.
        For i = 1 To numIntervals - 1
            uLimitLabels(i) = New Label
            uLimitLabels(i).Text = i + 1
            uLimitLabels(i).Height = uLimitLabels(i - 1).Height
            uLimitLabels(i).Width = uLimitLabels(i - 1).Width
            uLimitLabels(i).Left = uLimitLabels(i - 1).Left
            uLimitLabels(i).Top = uLimitLabels(i - 1).Top + 1.1 * upperLimitTexts(i - 1).Height
            upperLimitTexts(i) = New TextBox
            upperLimitTexts(i).Text = upperLimits(i)
            upperLimitTexts(i).Height = upperLimitTexts(i - 1).Height
            upperLimitTexts(i).Width = upperLimitTexts(i - 1).Width
            upperLimitTexts(i).Left = upperLimitTexts(i - 1).Left
            upperLimitTexts(i).Top = uLimitLabels(i - 1).Top + 1.1 * upperLimitTexts(i - 1).Height
            Panel1.Controls.Add(upperLimitTexts(i))
            Panel1.Controls.Add(uLimitLabels(i))
        Next i
        ' The last limit is fixed by the mode, so it cannot be edited.
        upperLimitTexts(numIntervals - 1).Enabled = False
    End Sub
    Private Sub unequalCombo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles unequalCombo.SelectedIndexChanged, unequalModeCombo.SelectedIndexChanged
        ''' <summary>
        ''' Procedure sets up initial scores when user changes the number of intervals
        ''' or the unequal intervals grouping criterion. THe initial values are based on 
        ''' an equally spaced set of bins
        ''' </summary>
        ''' <remarks></remarks>
        Dim i As Integer, interval As Single
        If Not begin Then
            numIntervals = unequalCombo.SelectedIndex + 3
            ReDim upperLimits(0 To numIntervals - 1)
            If unequalModeCombo.SelectedIndex = 0 Then
                'equally spaced
                interval = Math.Round(1 / numIntervals, 4)
                upperLimits(0) = interval
            ElseIf unequalModeCombo.SelectedIndex = 1 Then
                interval = Math.Round(100 / numIntervals, 4)
                upperLimits(0) = interval
            Else
                'z score
                upperLimits(numIntervals - 1) = 2
                ' Z score limits are built downward from 2. Example: 4 intervals give a step of 1
                ' and limits -1, 0, 1, 2.
                interval = Math.Round(4 / numIntervals, 4)
            End If
            If unequalModeCombo.SelectedIndex = 2 Then
                For i = numIntervals - 2 To 0 Step -1
                    upperLimits(i) = Math.Round(upperLimits(i + 1) - interval, 4)
                Next i
            Else
                For i = 1 To numIntervals - 1
                    upperLimits(i) = Math.Round(interval + upperLimits(i - 1), 4)
                Next i
                If unequalModeCombo.SelectedIndex = 0 Then
                    ' Forcing the exact top value removes rounding drift. Example: 3 intervals
                    ' give 0.3333, 0.6666, 0.9999, which becomes 1.
                    upperLimits(numIntervals - 1) = 1
                ElseIf unequalModeCombo.SelectedIndex = 1 Then
                    upperLimits(numIntervals - 1) = 100

                End If
            End If
            loadCombos()
        End If
    End Sub
    Private Sub confirmButton_Click(sender As System.Object, e As System.EventArgs) Handles confirmButton.Click
        ''' <summary>
        ''' Procedure verifies user input values and sets these values as the 
        ''' effective settings
        ''' </summary>
        ''' <remarks></remarks>

        Dim counter As Integer = 1, tempVar As Single, reject As Boolean = False
        ' Any runtime error, such as a conversion overflow, jumps to the handler that reports the
        ' form and method name.
        On Error GoTo 888
        For counter = 0 To numIntervals - 1
            If Not IsNumeric(upperLimitTexts(counter).Text) Then
                MsgBox("Non numeric input detected")
                Exit Sub
            End If
        Next counter
        tempVar = upperLimitTexts(0).Text
        counter = 1
        ' Values must rise strictly. Equal neighbours are rejected, so 0.3, 0.3, 1 fails at the
        ' second box.
        Do While counter <= numIntervals - 1 And Not reject
            If tempVar < CSng(upperLimitTexts(counter).Text) Then
                tempVar = upperLimitTexts(counter).Text
            Else
                reject = True
            End If
            counter = counter + 1
        Loop
        If reject Then
            MsgBox("Error in upper limit detected. Ascending values expected. Change not accepted.")
            Exit Sub
        End If
        ' runFormat is written only after every check passes, so a rejected entry leaves the
        ' stored settings unchanged.
        runFormat.numUnequalGroup = unequalCombo.SelectedIndex + 3
        runFormat.unequal = True
        runFormat.unequalMode = unequalModeCombo.SelectedIndex
        ReDim runFormat.unequalPortions(0 To numIntervals - 1)
        For counter = 0 To numIntervals - 1
            ' The text is converted to Single implicitly; IsNumeric was checked above.
            runFormat.unequalPortions(counter) = upperLimitTexts(counter).Text
        Next counter
        Me.Close()
        ' Exit Sub keeps a successful run from falling into the error handler.
        Exit Sub
888:
        MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub
    Private Sub exitButton_Click(sender As System.Object, e As System.EventArgs) Handles exitButton.Click
        ''' <summary>
        ''' Procedure sets cancels all user changes and closes the form
        ''' </summary>
        ''' <remarks></remarks>
        Me.Close()
        ' Nothing is written to runFormat, so closing here discards all edits.
        Me.Dispose()
    End Sub
End Class
