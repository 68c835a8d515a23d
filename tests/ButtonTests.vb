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
                       Click(Screen4().readOut1Button)
                       Click(Screen4().readOut2Button)
                       Assert.Empty(Messages)
                       File.Delete(Path.Combine(Screen4().outputPath.Text, "read-RPT.rtf"))
                       Click(Screen4().readOut2Button)
                       Assert.Equal({"File: " & Screen4().outputPath.Text & "\read-RPT.rtf Not found."}, Messages)
                   End Sub)
    End Sub

    <Fact>
    Sub ReadInputOpensTheInputFile()
        Screen.Run(Sub()
                       Browse("discrete-fixed.txt")
                       Click(Screen4().readInButton)
                       Assert.Empty(Messages)
                       Screen4().inFileNameText.Text = " "
                       Click(Screen4().readInButton)
                       Assert.Equal({"No input data file on the left selected."}, Messages)
                   End Sub)
    End Sub

    <Fact>
    Sub GotoInstalledDirectoryStartsExplorer()
        Screen.Run(Sub()
                       Click(Screen4().gotoButton)
                       Assert.Empty(Messages)
                   End Sub)
    End Sub

    <Fact>
    Sub VersionButtonTellsTheVersionAndWhereUpdatesAre()
        Screen.Run(Sub()
                       Click(Screen4().updateButton)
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
                       Click(Screen4().Button2)
                       Assert.True(shown)
                       Assert.False(Screen4().Button2.Visible)
                   End Sub)
    End Sub

    <Fact>
    Sub ChangePathChoosesTheOutputFolder()
        Screen.Run(Sub()
                       Browse("discrete-fixed.txt")
                       Format(1, 0)
                       ChooseFolder(Path.GetTempPath())
                       Click(Screen4().changePathButton)
                       Assert.Equal(Path.GetTempPath(), Screen4().outputPath.Text)
                   End Sub)
    End Sub

    <Fact>
    Sub PathBoxesActAsBrowseAndChangePath()
        Screen.Run(Sub()
                       Dim file = Input("box.txt", Discrete("ABC", 3, 2))
                       OnShown("DialogForm", Sub(f) ChooseFile(Screen4().OpenFileDialog1, file))
                       Click(Screen4().inFileNameText)
                       Assert.Equal(file, Screen4().inFileNameText.Text)
                       Assert.Equal("box-INDB.TXT", Screen4().OutfileName1.Text)
                       ChooseFolder(Path.GetTempPath())
                       Click(Screen4().outputPath)
                       Assert.Equal(Path.GetDirectoryName(file), Screen4().outputPath.Text)
                       Format(1, 0)
                       Click(Screen4().outputPath)
                       Assert.Equal(Path.GetTempPath(), Screen4().outputPath.Text)
                   End Sub)
    End Sub
End Class
