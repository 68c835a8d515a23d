Imports System.Text.RegularExpressions

<Collection("Program")>
Public Class IrtTests
    <Fact>
    Sub EstimateThetaOnTheSampleRealThetaRanksAbilitiesByItemsRightAndCurvesFitTheirAxes()
        Screen.Run(Sub()
                       Browse(Input("irt.txt", Discrete("ABCDA", 4, 3, 2, 1, 3, 2)))
                       Format(1, 0)
                       Run4()
                       Messages.Clear()
                       OnShown("irtForm", Sub(f)
                                              Click(CType(f, irtForm).estimateButton)
                                              Click(CType(f, irtForm).realButton)
                                              Click(CType(f, irtForm).exitButton)
                                          End Sub)
                       Click(AnalysisScreen().irtButton)
                       Assert.Equal(2, Messages.Count)
                       Assert.Matches("^1: \S+\r\n2: \S+\r\nItem: 1: \S+ 1\r\nItem: 2: ", Messages(0))
                       Dim report = Messages(1)
                       ' Step 4 orders the students by total, so student 1 has 4 right and student 6 has 1.
                       Dim abilities = Regex.Matches(report, "(?<!Item: )\b(\d): (\S+)").Cast(Of Match).ToDictionary(Function(m) CInt(m.Groups(1).Value), Function(m) CSng(m.Groups(2).Value))
                       Assert.Equal(6, abilities.Count)
                       Assert.True(abilities(1) > abilities(6), report)
                       Assert.Contains("Item: 5: ", report)
                       ' The IRT page of item 1: the black curve starts on the -3 tick (x 20) and, at 100 pixels
                       ' a unit as the labels are drawn, stays under the top of the centre line (y 20).
                       Dim page As New Drawing.Bitmap(600, 750)
                       graphModule.drawGraphIRT(Drawing.Graphics.FromImage(page), {1})
                       Dim black = Function(x As Integer, y As Integer) page.GetPixel(x, y).ToArgb() = Drawing.Color.Black.ToArgb()
                       Assert.True(Enumerable.Range(60, 59).Any(Function(y) black(20, y)))
                       Assert.Equal(20, Enumerable.Range(0, 120).First(Function(y) Enumerable.Range(20, 241).Any(Function(x) black(x, y))))
                       ' Step 4's IRT pages take item positions, not the IDS line's 101..., and pass over a part page's empty slots.
                       Browse("mixed-wts-ids.txt")
                       Format(3, 1)
                       AnalysisScreen().IRTCheck.Checked = True
                       Try
                           Messages.Clear()
                           Run4()
                       Finally
                           AnalysisScreen().IRTCheck.Checked = False
                       End Try
                       Assert.True(Said("Analysis completed."), String.Join("|", Messages))
                       Assert.DoesNotContain(Messages, Function(m) m.StartsWith("IRTGraphModule"))
                   End Sub)
    End Sub
End Class
