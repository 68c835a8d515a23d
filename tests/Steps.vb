''' <summary>The analysis screen's four steps, done through its own controls and handlers.</summary>
Friend Module Steps
    Function AnalysisScreen() As analysisForm
        Return Forms.analysisForm
    End Function

    ''' <summary>Step 1: Browse, answering the file dialog with a file from examples (or a full path).</summary>
    Sub Browse(file As String)
        Dim a = AnalysisScreen()
        OnShown("DialogForm", Sub(f) ChooseFile(a.OpenFileDialog1, If(Path.IsPathRooted(file), file, Path.Combine(Examples, file))))
        Click(a.browseButton)
    End Sub

    ''' <summary>Step 2 with the given data type (1 Discrete ... 4 Scores only) and delimiter (0 None, 1 ",", 2 "|").</summary>
    Sub Format(dataType As Integer, delimiter As Integer, Optional criterion As Boolean = False, Optional numeric As Boolean = False, Optional width As Integer = 1)
        Dim a = AnalysisScreen()
        a.inputTypeCombo.SelectedIndex = dataType
        a.delimiterCombo.SelectedIndex = delimiter
        a.CheckCriterion.Checked = criterion
        a.dataRepCombo.SelectedIndex = If(numeric, 1, 0)
        a.dwidthCombo.SelectedIndex = width - 1
        Click(a.getInFormatButton)
    End Sub

    ''' <summary>Step 4 Run; the outputs of an earlier run are removed first so no overwrite is asked.</summary>
    Sub Run4()
        Dim a = AnalysisScreen()
        File.Delete(Path.Combine(a.outputPath.Text, a.OutfileName1.Text))
        File.Delete(Path.Combine(a.outputPath.Text, a.OutFileName2.Text))
        Click(a.runButton)
    End Sub

    ''' <summary>A copy of lines as an input file in a fresh folder; returns its full path.</summary>
    Function Input(name As String, ParamArray lines As String()) As String
        Dim dir = Path.Combine(Path.GetTempPath(), "ea-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim p = Path.Combine(dir, name)
        File.WriteAllLines(p, lines)
        Return p
    End Function

    ''' <summary>A fixed-width discrete file: the key, then one student per count, with that many first answers right.</summary>
    Function Discrete(key As String, ParamArray rights As Integer()) As String()
        Dim lines As New List(Of String) From {"     " & key}
        For s = 0 To rights.Length - 1
            Dim r = rights(s)
            lines.Add("S" & (s + 1).ToString("0000") & String.Concat(key.Select(Function(k, j) If(j < r, k, If(k = "A"c, "B"c, "A"c)))))
        Next
        Return lines.ToArray()
    End Function

    ''' <summary>The numbers on the first report row after label (to the line's or the rtf paragraph's end).</summary>
    Function Numbers(report As String, label As String) As Single()
        Dim row = report.Substring(report.IndexOf(label) + label.Length)
        row = row.Split({vbCr, vbLf, "\par"}, StringSplitOptions.None)(0)
        Return row.Split(" "c).Where(Function(w) IsNumeric(w)).Select(Function(w) CSng(w)).ToArray()
    End Function

    Function Indb() As String
        Return File.ReadAllText(Path.Combine(AnalysisScreen().outputPath.Text, AnalysisScreen().OutfileName1.Text))
    End Function

    Function Rpt() As String
        Return File.ReadAllText(Path.Combine(AnalysisScreen().outputPath.Text, AnalysisScreen().OutFileName2.Text))
    End Function
End Module
