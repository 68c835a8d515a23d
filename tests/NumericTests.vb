Imports System.Text.RegularExpressions

''' <summary>
''' Each test runs an example with letter answers, then the same data rewritten as numeric codes,
''' and requires identical item statistics.
''' </summary>
<Collection("Program")>
Public Class NumericTests
    ''' <summary>The difficulty, point-biserial and discrimination of every item in an INDB report.</summary>
    Private Shared Function Stats(report As String) As String()
        ' Each match is a "Difficulty:… Pt.Biserial:…" pair or a Discrimination line to its end;
        ' Trim drops the carriage return that ".*" keeps, since it stops only at a line feed.
        Return Regex.Matches(report, "Difficulty:\S+ Pt.Biserial:\S+|Discrimination:.*").Cast(Of Match).Select(Function(m) m.Value.Trim()).ToArray()
    End Function

    ''' <summary>Runs an example as it stands and again with each answer letter written as its Numeric code.</summary>
    Private Shared Sub AssertSameAsLetters(example As String, delimiter As Integer, code As Func(Of Char, String), firstAnswerColumn As Integer)
        Browse(example)
        Format(1, delimiter)
        Run4()
        Dim letters = Stats(Indb())
        ' Lines starting with "!" and the EXAM-NAME line are dropped. From firstAnswerColumn on,
        ' each capital letter becomes its code, so with width two "C" turns into "03". The columns
        ' before it stay as they are.
        Dim lines = File.ReadAllLines(Path.Combine(Examples, example)).Where(Function(l) Not l.StartsWith("!") And Not l.StartsWith("EXAM-NAME")).
            Select(Function(l) l.Substring(0, firstAnswerColumn) & String.Concat(l.Substring(firstAnswerColumn).Select(Function(c) If(c >= "A"c And c <= "Z"c, code(c), c.ToString()))))
        Browse(Input("numeric.txt", lines.ToArray()))
        ' The data width is the length of A's code: 1 for "1", 2 for "01".
        Format(1, delimiter, numeric:=True, width:=code("A"c).Length)
        Run4()
        Assert.True(Said("Analysis completed."), String.Join("|", Messages))
        Assert.Equal(letters, Stats(Indb()))
        ' Twenty statistics must appear, so two empty reports cannot pass as equal.
        Assert.Equal(20, letters.Length)
    End Sub

    <Fact>
    Sub NumericCodesCommaDelimitedGiveTheSameAnalysisAsLetters()
        ' A becomes 1 and B becomes 2, and answers start at column 5.
        Screen.Run(Sub() AssertSameAsLetters("discrete-comma-ids.txt", 1, Function(c) CStr(Asc(c) - 64), 5))
    End Sub

    <Fact>
    Sub NumericCodesOfWidthTwoGiveTheSameAnalysisAsLetters()
        ' Delimiter 0 is fixed width; A becomes "01", B "02".
        Screen.Run(Sub() AssertSameAsLetters("discrete-fixed.txt", 0, Function(c) (Asc(c) - 64).ToString("00"), 5))
    End Sub
End Class
