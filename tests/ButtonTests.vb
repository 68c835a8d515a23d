''' <summary>The analysis screen's buttons that start other programs or screens, and its path boxes.</summary>
<Collection("Program")>
Public Class ButtonTests
    <Fact>
    Sub ReadOutputButtonsOpenTheReportsOrSayTheyAreMissing()
        Screen.Run(Sub()
                       Browse(Input("read.txt", Discrete("ABCDA", 5, 4, 3, 2, 1)))
                       Format(1, 0)
                       Run4()
                       Messages.Clear()
                       Click(AnalysisScreen().readOut1Button)
                       Click(AnalysisScreen().readOut2Button)
                       Assert.Empty(Messages)
                       File.Delete(Path.Combine(AnalysisScreen().outputPath.Text, "read-RPT.rtf"))
                       Click(AnalysisScreen().readOut2Button)
                       Assert.Equal({"File: " & AnalysisScreen().outputPath.Text & "\read-RPT.rtf Not found."}, Messages)
                   End Sub)
    End Sub

    <Fact>
    Sub ReadInputOpensTheInputFile()
        Screen.Run(Sub()
                       Browse("discrete-fixed.txt")
                       Click(AnalysisScreen().readInButton)
                       Assert.Empty(Messages)
                       AnalysisScreen().inFileNameText.Text = " "
                       Click(AnalysisScreen().readInButton)
                       Assert.Equal({"No input data file on the left selected."}, Messages)
                   End Sub)
    End Sub

    <Fact>
    Sub GotoInstalledDirectoryStartsExplorer()
        Screen.Run(Sub()
                       Click(AnalysisScreen().gotoButton)
                       Assert.Empty(Messages)
                   End Sub)
    End Sub

    <Fact>
    Sub VersionButtonTellsTheVersionAndWhereUpdatesAre()
        Screen.Run(Sub()
                       Click(AnalysisScreen().updateButton)
                       Assert.Equal({"Exam Analysis Version 1.0" & vbCrLf & "Updates are at WelnoTo.com/examAnalysis"}, Messages)
                   End Sub)
    End Sub

    <Fact>
    Sub IrtButtonOpensTheIrtScreen()
        Screen.Run(Sub()
                       Dim shown = False
                       OnShown("irtForm", Sub(f)
                                              shown = True
                                              Click(CType(f, irtForm).exitButton)
                                          End Sub)
                       Click(AnalysisScreen().irtButton)
                       Assert.True(shown)
                       Assert.False(AnalysisScreen().irtButton.Visible)
                   End Sub)
    End Sub

    <Fact>
    Sub ChangePathChoosesTheOutputFolder()
        Screen.Run(Sub()
                       Browse("discrete-fixed.txt")
                       Format(1, 0)
                       ChooseFolder(Path.GetTempPath())
                       Click(AnalysisScreen().changePathButton)
                       Assert.Equal(Path.GetTempPath(), AnalysisScreen().outputPath.Text)
                   End Sub)
    End Sub

    <Fact>
    Sub PathBoxesActAsBrowseAndChangePath()
        Screen.Run(Sub()
                       Dim file = Input("box.txt", Discrete("ABC", 3, 2))
                       OnShown("DialogForm", Sub(f) ChooseFile(AnalysisScreen().OpenFileDialog1, file))
                       Click(AnalysisScreen().inFileNameText)
                       Assert.Equal(file, AnalysisScreen().inFileNameText.Text)
                       Assert.Equal("box-INDB.TXT", AnalysisScreen().OutfileName1.Text)
                       ChooseFolder(Path.GetTempPath())
                       Click(AnalysisScreen().outputPath)
                       Assert.Equal(Path.GetDirectoryName(file), AnalysisScreen().outputPath.Text)
                       Format(1, 0)
                       Click(AnalysisScreen().outputPath)
                       Assert.Equal(Path.GetTempPath(), AnalysisScreen().outputPath.Text)
                   End Sub)
    End Sub
End Class
