''' <summary>Step 3's item selection, the Tools screens, zoom and help.</summary>
<Collection("Program")>
Public Class ToolsTests
    <Fact>
    Sub ItemsSwitchedOffAreSkippedAndAtLeastTwoStayOn()
        Screen.Run(Sub()
                       Browse(Input("select.txt", Discrete("ABCDA", 5, 4, 3, 2, 1, 0)))
                       Format(1, 0)
                       OnShown("changeSelected", Sub(f)
                                                     Dim boxes = CType(f, changeSelected).Panel1.Controls.OfType(Of CheckBox).ToList()
                                                     boxes.ForEach(Sub(b) b.Checked = b.Text = "1")
                                                     Click(CType(f, changeSelected).exitButton)
                                                     boxes.ForEach(Sub(b) b.Checked = b.Text <> "2" And b.Text <> "4")
                                                     Click(CType(f, changeSelected).exitButton)
                                                 End Sub)
                       Click(AnalysisScreen().changeSelectedButton)
                       Assert.Equal({"Minimum number of items for analysis is 2 or more "}, Messages)
                       ' The accepted selection is written back into the input format text, with
                       ' the skipped IDs listed in ascending order.
                       Assert.EndsWith("; Item IDs to be skipped: 2, 4", AnalysisScreen().inputFormatText.Text)
                       Run4()
                       Assert.Contains("Number of Items analysed:3; IDs of items skipped: 2, 4", Indb())
                       ' Skipped items must not appear in the per-item report. Item 2's key answer
                       ' is B.
                       Assert.DoesNotContain("2 Answer:B", Indb())
                   End Sub)
    End Sub

    <Fact>
    Sub ConvertTurnsDigitsIntoLettersExceptSkippedColumns()
        Screen.Run(Sub()
                       Menu(Forms.topForm.ConvertDataToolStripMenuItem)
                       Dim c = Forms.convertForm
                       Assert.Same(c, currentForm)
                       Dim file = Input("digits.dat", "S0012 1230", "S0034 9876")
                       OnShown("DialogForm", Sub(f) ChooseFile(c.importFileDialog, file))
                       Click(c.browseButton)
                       ' The output name is the input name with "-Alpha" placed before the
                       ' extension.
                       Assert.Equal("digits-Alpha.dat", c.CandOutfile.Text)
                       ' Columns 1-5 hold the ID "S0012" and are copied as they stand. Each later
                       ' digit n becomes the nth letter, and 0 stays 0: "1230" becomes "ABC0" and
                       ' "9876" becomes "IHGF".
                       c.skipColumnText.Text = "1-5"
                       Click(c.convertButton)
                       Assert.Equal({"Conversion Finished. "}, Messages)
                       Assert.Equal({"S0012 ABC0", "S0034 IHGF"}, IO.File.ReadAllLines(c.finalOutputFileName.Text))
                       Click(c.readOutFileButton)
                       Messages.Clear()
                       ' The output from the first conversion already exists, so the overwrite
                       ' prompt needs a queued Yes.
                       Answer(DialogResult.Yes)
                       c.skipColumnText.Text = "1-x"
                       Click(c.convertButton)
                       ' The message order shows the overwrite question is asked before the bad
                       ' range "1-x" is rejected.
                       Assert.Equal({"File already existed. Overwrite ? ", "Illegal skip specification."}, Messages)
                       Click(c.exitButton)
                       Assert.Same(Forms.analysisForm, currentForm)
                       Assert.True(Forms.analysisForm.Visible)
                   End Sub)
    End Sub

    <Fact>
    Sub ExportWritesAnswersOrScoresWithTotalsAndCriterion()
        Screen.Run(Sub()
                       Browse(Input("export.txt", "WTS 1,2,1,1,1", "     ABCDA", "S0001ABCDA#90", "S0002ABCDB#80", "S0003ABCBB#70", "S0004ABBBB#60", "S0005BBBBB#50"))
                       Format(1, 0, criterion:=True)
                       Run4()
                       Menu(Forms.topForm.ExportDataToolStripMenuItem)
                       Dim x = Forms.otherToolsForm
                       Assert.Same(x, currentForm)
                       Dim export = Function(kind As Integer, delimiter As Integer, total As Boolean, criterion As Boolean)
                                        x.rawCombo.SelectedIndex = kind
                                        x.delimiterCombo.SelectedIndex = delimiter
                                        ' Only score exports (kind above 0) offer the total
                                        ' option: index 0 adds a total column, index 1 leaves it
                                        ' out.
                                        If kind > 0 Then x.optionCombo.SelectedIndex = If(total, 0, 1)
                                        x.criteriaCheck.Checked = criterion
                                        x.exportFN.Text = $"export-{kind}{delimiter}{total}{criterion}.txt"
                                        Click(x.exportButton)
                                        ' Lines starting with "!" are dropped, so only the first
                                        ' two data rows are compared.
                                        Return IO.File.ReadAllLines(Path.Combine(x.pathText.Text, x.exportFN.Text)).Where(Function(l) Not l.StartsWith("!")).Take(2).ToArray()
                                    End Function
                       ' Raw answers with comma delimiters. The key row comes first, its ID
                       ' blanked to spaces.
                       Assert.Equal({"      A,B,C,D,A", "S0001,A,B,C,D,A"}, export(0, 0, False, False))
                       ' Unweighted scores with pipe delimiters. S0001 matches all of ABCDA,
                       ' giving a total of 5. S0002 answers B on item 5, scoring 0 there and 4 in
                       ' total.
                       Assert.Equal({"S0001|1|1|1|1|1|5", "S0002|1|1|1|1|0|4"}, export(1, 1, True, False))
                       ' Weighted scores use the WTS line, so item 2 counts 2. S0001 totals
                       ' 1+2+1+1+1 = 6 and S0002 totals 5. The criterion follows a "#".
                       Assert.Equal({"S0001,1,2,1,1,1,6#90", "S0002,1,2,1,1,0,5#80"}, export(2, 0, True, True))
                       Assert.Equal({"S0001|1|1|1|1|1#90", "S0002|1|1|1|1|0#80"}, export(1, 1, False, True))
                       ' Each of the four exports reports completion once.
                       Assert.Equal(4, Messages.Where(Function(m) m = "Export finished.").Count())
                       Click(x.readOutButton)
                       Click(x.exitButton)
                       Assert.Same(Forms.analysisForm, currentForm)
                   End Sub)
    End Sub

    <Fact>
    Sub ZoomOneAndAHalfThenOnePutsTheControlsBack()
        Screen.Run(Sub()
                       ' Labels that size themselves to their text follow the font steps of ClassReSize.getChangeFont.
                       Dim sizes = Function() AnalysisScreen().Controls.Cast(Of Control).Select(Function(c) If(c.AutoSize, New Drawing.Rectangle(c.Location, Drawing.Size.Empty), c.Bounds)).ToArray()
                       ' Back from Convert Data by the menu, the analysis screen is the only one open.
                       Menu(Forms.topForm.ConvertDataToolStripMenuItem)
                       Menu(Forms.topForm.ExamAnalysisToolStripMenuItem)
                       Assert.Equal({Forms.analysisForm}, Forms.topForm.MdiChildren)
                       Dim before = sizes()
                       Menu(Forms.topForm.X15ToolStripMenuItem)
                       ' The first control's width is scaled by 1.5 and rounded by CInt.
                       Assert.Equal(CInt(before(0).Width * 1.5), AnalysisScreen().Controls(0).Width)
                       Menu(Forms.topForm.X10ToolStripMenuItem)
                       ' Returning to ×1.0 must restore every bounds exactly, so the scaling
                       ' leaves no rounding drift.
                       Assert.Equal(before, sizes())
                       Assert.Empty(Messages)
                   End Sub)
    End Sub

    <Fact>
    Sub HelpNamesTheInstallationPathAndFindsTheUserGuide()
        Screen.Run(Sub()
                       Menu(Forms.topForm.SeeInstallationPathToolStripMenuItem)
                       ' The message is the fixed text, a CR-LF, and then the program folder.
                       Assert.Equal({"Installation path (useful information for update etc):" & vbCrLf & Folder}, Messages)
                       Assert.True(IO.File.Exists(Path.Combine(Folder, "ExamAnalysis-UserGuide.pdf")))
                       Messages.Clear()
                       Menu(Forms.topForm.UserGuideToolStripMenuItem)
                       Assert.DoesNotContain(Messages, Function(m) m.Contains("Cannot find"))
                   End Sub)
    End Sub
End Class
