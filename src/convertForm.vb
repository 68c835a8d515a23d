Imports System.IO

Public Class convertForm
    Private inputFileName As String
    Private outFileName As String
    Private inFile As Integer, outFile As Integer
    Private inputLine As String
    Private convertedLine As String
    Private stringz As String
    Private skippedItems As Integer()
    Private skip As Boolean = False
    Private fileInfo As FileInfo

    Private Sub convertForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is designed at zoom 1.0, so it is resized only when the current zoom differs.
        previousZoomSize = 1.0
        If previousZoomSize <> currentZoomSize Then
            reSizeObject.resizeForm(Me)
        End If
        inputFileLabel.Focus()

    End Sub

    Private Sub browseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browseButton.Click
        On Error GoTo errorHandler

        inputFileLabel.Text = getFileName()
        If Len(inputFileLabel.Text) > 0 Then
            inputFileName = inputFileLabel.Text

            fileInfo = New FileInfo(inputFileName)

            outfileText.Text = fileInfo.DirectoryName
            CandOutfile.Text = fileInfo.Name
            ' Every dot is replaced: "answers.dat" gives "answers-Alpha.dat", and "a.b.dat" gives
            ' "a-Alpha.b-Alpha.dat". A name with no dot stays the same as the input name.
            CandOutfile.Text = Replace(CandOutfile.Text, ".", "-Alpha.")
            ' Cleared so the output Notepad button cannot open the result of an earlier input.
            finalOutputFileName.Text = ""

            changePathButton.Enabled = True

        End If

        Exit Sub

errorHandler:
        MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod().Name & "::" & Err.Description())
    End Sub

    Private Function getFileName()
        On Error GoTo errorHandler
        With importFileDialog
            .InitialDirectory = Application.StartupPath   'defaults to the directory where the executable resides
            ' Cleared first so that Cancel returns an empty name instead of the last selection.
            .FileName = ""
            .DefaultExt = ".dat"
            .Filter = "Dat files(*.dat)|*.dat|All files(*.*)|*.*"
            .ShowDialog()
        End With
        getFileName = importFileDialog.FileName

        Exit Function
errorHandler:
        If Err.Number = 32755 Then      '<== no file selected goes here
            getFileName = "" 'in case the no file is selected
        End If
    End Function

    Private Sub changePathButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles changePathButton.Click
        FolderBrowserDialog1.SelectedPath = outfileText.Text
        FolderBrowserDialog1.ShowDialog()
        ' Cancel leaves SelectedPath at the preset folder, so the text does not change.
        If Len(FolderBrowserDialog1.SelectedPath) > 0 Then outfileText.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub convertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles convertButton.Click
        Dim i As Integer, j As Integer, k As Integer
        Dim chSymbol(8) As Char
        Dim prev As Integer, prevString() As String, charString() As String, answer As Integer
        Dim ch As Char

        On Error GoTo errorHandler
        chSymbol(0) = "/"
        chSymbol(1) = "\"
        chSymbol(2) = ":"
        chSymbol(3) = "*"
        chSymbol(4) = "?"
        chSymbol(5) = "<"
        chSymbol(6) = ">"
        chSymbol(7) = "|"
        chSymbol(8) = """"

        CandOutfile.text = Trim(CandOutfile.text)

        If Len(CandOutfile.text) = 0 Then '<== no file name in the output file name text box
            MsgBox("File name blank")
            Exit Sub
        End If

        ' Only the file name is checked. The folder comes from the dialog or the input file.
        For j = 0 To UBound(chSymbol)   '<= check for illegal symbols in the intended outputfile text box
            If InStr(CandOutfile.text, chSymbol(j)) > 0 Then
                MsgBox("File name cannot use / \ : * ? < > | """)
                Exit Sub
            End If
        Next
        outFileName = Trim(outfileText.Text) & "\" & CandOutfile.text
        If Len(inputFileName) = 0 Then
            MsgBox("No Input file")
            Exit Sub
        End If
        If Len(outFileName) = 0 Then
            MsgBox("No output file")
            Exit Sub
        End If

        If File.Exists(outFileName) Then '<= outputfile already exists
            answer = MsgBox("File already existed. Overwrite ? ", MsgBoxStyle.YesNo)
            If answer = vbNo Then
                Exit Sub
            End If
        End If

        skipColumnText.Text = Trim(skipColumnText.Text)

        ' Reset on every run so that marks from an earlier conversion do not carry over.
        ReDim skippedItems(0)
        If Len(skipColumnText.Text) > 0 Then
            prevString = Split(skipColumnText.Text, ",")
            For prev = 0 To UBound(prevString)
                If InStr(prevString(prev), "-") > 0 Then
                    charString = Split(prevString(prev), "-")
                    If UBound(charString) <> 1 Then
                        MsgBox("Illegal skip specification.")
                        Exit Sub
                    End If
                    If Not IsNumeric(charString(0)) Or Not IsNumeric(charString(1)) Then
                        MsgBox("Illegal skip specification.")
                        Exit Sub
                    End If
                    ' Split leaves any spaces around the numbers, and Val ignores leading spaces,
                    ' so "1-8, 12" reads as 1 to 8 and 12.
                    i = Val(charString(0))
                    j = Val(charString(1))
                    ' A range must not run backwards. Equal ends are allowed, so "5-5" marks one
                    ' column.
                    If j < i Then
                        MsgBox("Illegal skip specification. EndIndex larger than StartIndex")
                        Exit Sub
                    End If
                    ' Grows the array to the highest column named so far, and Preserve keeps
                    ' earlier marks. For "1-8, 12, 28" the array runs 0 to 28, with 1 to 8, 12 and
                    ' 28 set to 1.
                    If j > UBound(skippedItems) Then
                        ReDim Preserve skippedItems(j)
                    End If
                    For k = i To j
                        skippedItems(k) = 1
                    Next
                Else
                    If IsNumeric(prevString(prev)) Then
                        If Val(prevString(prev)) > UBound(skippedItems) Then
                            ReDim Preserve skippedItems(Val(prevString(prev)))
                        End If
                        skippedItems(Val(prevString(prev))) = 1
                    Else
                        MsgBox("Illegal skip specification.")
                        Exit Sub
                    End If

                End If
            Next prev
        Else
            ReDim skippedItems(0)
        End If

        Dim sr As System.IO.StreamReader = File.OpenText(inputFileName)

        ' An existing file is truncated here. The user has already confirmed the overwrite above.
        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(outFileName)
        While sr.EndOfStream = False
            inputLine = sr.ReadLine
            convertedLine = ""
            ' Columns count from 1, the same as Mid, so skippedItems(0) is never read and a skip
            ' of 0 has no effect.
            For i = 1 To Len(inputLine)
                skip = False
                ' Columns past the end of the array were never named, so they are always
                ' converted.
                If i <= UBound(skippedItems) Then
                    If skippedItems(i) = 1 Then
                        skip = True
                    End If
                End If
                ch = Mid(inputLine, i, 1)
                If Not skip Then
                    If (ch >= "1") And (ch <= "9") Then
                        ' Shifts the digit 16 code points up the character table: "1" (49) becomes
                        ' "A" (65) and "9" (57) becomes "I" (73). "0" and all other characters are
                        ' copied unchanged.
                        ch = Chr(Asc(ch) + 16)
                    End If
                    convertedLine = convertedLine & ch
                Else
                    convertedLine = convertedLine & ch

                End If
            Next i
            sw.WriteLine(convertedLine)
        End While
        sr.Close()
        sw.Close()
        ' Set only after a complete conversion, so the output Notepad button opens only a finished
        ' file.
        finalOutputFileName.Text = outFileName
        MsgBox("Conversion Finished. ")

        Exit Sub
errorHandler:
        If Not sr Is Nothing Then sr.Close()
        If Not sw Is Nothing Then sw.Close()
        MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod().Name & "::" & Err.Description())


    End Sub

    Private Sub readInputButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles readInputButton.Click
        On Error GoTo errorHandler

        If Len(Trim(inputFileLabel.Text)) = 0 Then
            MsgBox("No data file to be read.")
            Exit Sub
        End If
        Process.Start("Notepad.exe", inputFileLabel.Text)

        Exit Sub
errorHandler:
        MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod().Name & "::" & Err.Description())
    End Sub

    Private Sub readOutFileButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles readOutFileButton.Click
        On Error GoTo errorHandler

        If Len(Trim(finalOutputFileName.Text)) = 0 Then
            MsgBox("No data file selected.")
            Exit Sub
        End If
        Process.Start("Notepad.exe", finalOutputFileName.Text)

        Exit Sub
errorHandler:
        MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod().Name & "::" & Err.Description())
    End Sub

    Private Sub exitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exitButton.Click
        Me.Close()
        My.Forms.topForm.ExamAnalysisToolStripMenuItem.PerformClick()
    End Sub

End Class
