Imports System.IO
Imports System.Net

Public Class enterLicenseForm
    Dim decryptedText As String
    Dim systemInfo() As String

    Dim profileString As String

    ''' <summary>
    ''' Reads EA-System.txt and decrypts it, then splits it into a license/user block and a profile
    ''' string. The profile is kept unchanged so that saving can write it back.
    ''' </summary>
    Private Sub enterLicenseForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any runtime error jumps to the message at label 888. Examples are a missing file, or a
        ' record with no separator, which leaves temArray(1) out of range.
        On Error GoTo 888

        Dim objStreamReader As TextReader
        Dim temArray() As String

        objStreamReader = New StreamReader(Application.StartupPath & "\EA-System.txt")
        decryptedText = decrypt(objStreamReader.ReadToEnd())
        objStreamReader.Close()

        ' Chr(30) separates the license block from the profile. Inside the block, line feeds
        ' separate the fields.
        temArray = Split(decryptedText, Chr(30))     'value of 30 is RS(Record Separator)

        profileString = temArray(1)

        systemInfo = Split(temArray(0), vbLf)

        'systemInfo(1) is UserName and systemInfo(0) is license
        licenseText.Text = ""
        ' Uppercasing lets both "License: " and "license: " match. A valid line splits into
        ' exactly two parts: "license: EA-1" gives "" and "EA-1", so UBound is 1.
        temArray = Split(UCase(systemInfo(0)), "LICENSE: ")
        If UBound(temArray) <> 1 Then
            MsgBox("Wrong License.")
            Exit Sub
        End If
        currentLicense.Text = license

        ' Unlike the license line, this split is case-sensitive.
        temArray = Split(systemInfo(1), "UserName: ")
        If UBound(temArray) <> 1 Then
            MsgBox("Wrong License.")
            Exit Sub
        End If
        nameText.Text = username

        Exit Sub
888:
        MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

    ''' <summary>
    ''' Saves the user name and license in one of two ways. A blank or evaluation key is saved
    ''' directly. Any other key must pass checkLicense and then online activation before it is
    ''' saved.
    ''' </summary>
    Private Sub saveButton_Click(sender As Object, e As EventArgs) Handles saveButton.Click
        On Error GoTo 888

        Dim myString As String
        Dim encryptedText As String

        Dim objWriter As StreamWriter
        Dim j As Integer

        Dim myHostName As String
        Dim myIPaddress As String

        Dim myClient As System.Net.WebClient

        Dim returnText As String

        Dim proc As Process
        Dim i As Integer

        Dim answer As Integer

        nameText.Text = Trim(nameText.Text)

        ' Len returns 0 for an empty name and Nothing converts to 0, so this catches a name that
        ' is blank after trimming.
        If Len(nameText.Text) = Nothing Then
            MsgBox("User Name is blank")
            Exit Sub
        End If

        licenseText.Text = Trim(UCase(licenseText.Text))

        ' A blank box keeps the license shown in currentLicense. The evaluation key EA-9999-9999
        ' is stored without going online.
        If UCase(licenseText.Text) = "EA-9999-9999" Or Len(licenseText.Text) = 0 Then
            If Len(licenseText.Text) = 0 Then
                license = currentLicense.Text
            Else
                license = UCase(licenseText.Text)
            End If

            If license <> "EA-9999-9999" Then
                evaluationCopy = False
            Else
                evaluationCopy = True
            End If

            myString = "License: " & license
            systemInfo(0) = "license: " & license
            systemInfo(1) = "UserName: " & nameText.Text

            ' The loop runs once and appends only the user name line. The record becomes "License:
            ' X", a line feed, "UserName: name", then Chr(30) and the unchanged profile.
            For j = 1 To 1
                myString = myString & vbLf & systemInfo(j)
            Next j

            myString = myString & Chr(30) & profileString

            encryptedText = encrypt(myString)
            ' False overwrites the file rather than appending to it.
            objWriter = New StreamWriter(Application.StartupPath & "\EA-System.txt", False)
            objWriter.Write(encryptedText)
            objWriter.Close()

            MsgBox("Info. recorded")
            Me.Close()
            Exit Sub
        End If

        If Not checkLicense(licenseText.Text) Then
            MsgBox("Invalid License, Not recorded.")
            Exit Sub
        End If

        'Check if computer is connected to the network

        If My.Computer.Network.IsAvailable = False Then
            MsgBox("Sorry, Connection to the net needed for activation.")
            Exit Sub
        End If

        myClient = New System.Net.WebClient                              'This piece of code works with ip address

        myHostName = Dns.GetHostName()
        ' The request sends the last entry in the host's address list.
        i = UBound(Dns.GetHostEntry(myHostName).AddressList)
        myIPaddress = Dns.GetHostEntry(myHostName).AddressList(i).ToString

        returnText = myClient.DownloadString("http://www.WelnoTo.com/examAnalysis/activate.php/?license=" & licenseText.Text & "&ip=" & myIPaddress)

        ' InStr returns 0 when "success" is absent, and CompareMethod.Text makes the match
        ' case-insensitive.
        If InStr(returnText, "success", CompareMethod.Text) < 1 Then
            MsgBox("Sorry, For some reasons, your license could not be activated. Please check the license or contact WelnoTo.com/examAnalysis")
            Exit Sub
        End If

        evaluationCopy = False
        license = licenseText.Text

        myString = "License: " & license
        systemInfo(0) = "license: " & license
        systemInfo(1) = "UserName: " & nameText.Text

        For j = 1 To 1
            myString = myString & vbLf & systemInfo(j)
        Next j

        myString = myString & Chr(30) & profileString

        encryptedText = encrypt(myString)
        objWriter = New StreamWriter(Application.StartupPath & "\EA-System.txt", False)
        objWriter.Write(encryptedText)
        objWriter.Close()

        MsgBox("New License Info. recorded. You need to logout and re-login.")

        ' Whatever the answer, the End that follows stops the whole application, matching the
        ' logout message above.
        answer = MsgBox("Do you want to register", MsgBoxStyle.YesNo)
        ' MsgBox returns vbYes, which is 6, when the user chooses Yes.
        If answer = vbYes Then       '6 yes
            proc = Process.Start("http://www.welnoto.com/examAnalysis/members.php?license=" & license)
        End If
        End

        Me.Close()
        Exit Sub
888:
        MsgBox(Me.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & "::" & Err.Description)
    End Sub

    Private Sub exitButton_Click(sender As Object, e As EventArgs) Handles exitButton.Click
        Me.Close()
    End Sub
End Class
