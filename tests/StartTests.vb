''' <summary>
''' The first Screen.Run starts the program, so this checks the state it reaches on its own: the
''' analysis screen inside the main window, the evaluation licence and the default run profile.
''' </summary>
<Collection("Program")>
Public Class StartTests
    <Fact>
    Sub StartShowsTheAnalysisScreenWithTheEvaluationLicenceAndProfile()
        Screen.Run(Sub()
                       Assert.True(Forms.analysisForm.Visible)
                       Assert.Same(Forms.topForm, Forms.analysisForm.MdiParent)
                       Assert.Equal("EA-9999-9999", license)
                       Assert.True(evaluationCopy)
                       Assert.Equal(27.0!, runFormat.tierPercent)
                       Assert.Equal(5, runFormat.quintiles)
                       Assert.Equal(New Single() {0, 100}, runFormat.difLevelLimits)
                       Assert.Equal(0.01!, runFormat.reliability(0))
                       Assert.Equal(0.1!, runFormat.reliabilityCont(0))
                       Assert.Equal(10.0!, runFormat.magnifier)
                   End Sub)
    End Sub
End Class
