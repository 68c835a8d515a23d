Imports System.Reflection
Imports System.Threading

''' <summary>
''' Drives the program's own forms as a user does: every test body runs on one UI thread, where
''' the program's default form instances live, and a timer answers the modal message boxes and
''' dialogs that the program opens.
''' </summary>
Friend Module Screen
    Friend ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As New Queue(Of DialogResult)
    Private ReadOnly steps As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Private ReadOnly jobs As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private worker As Thread
    Private ticker As System.Windows.Forms.Timer
    Private started As Boolean

    ''' <summary>The program's own default form instances, as My.Forms gives them to its code.</summary>
    Friend ReadOnly Property Forms As Global.ExamAnalysis.My.MyProject.MyForms
        Get
            Return Global.ExamAnalysis.My.MyProject.Forms
        End Get
    End Property

    Friend ReadOnly Folder As String = Application.StartupPath
    Friend ReadOnly Examples As String = Path.Combine(Folder, "examples")

    ''' <summary>Runs a test body on the UI thread and rethrows what it throws.</summary>
    Sub Run(job As Action)
        If worker Is Nothing Then
            worker = New Thread(Sub()
                                    For Each j In jobs.GetConsumingEnumerable()
                                        j()
                                    Next
                                End Sub)
            worker.SetApartmentState(ApartmentState.STA)
            worker.IsBackground = True
            worker.Start()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        jobs.Add(Sub()
                     Try
                         If ticker Is Nothing Then
                             ticker = New System.Windows.Forms.Timer With {.Interval = 30}
                             AddHandler ticker.Tick, AddressOf Tick
                             ticker.Start()
                         End If
                         If Not started Then
                             started = True
                             Answer(DialogResult.No)
                             Forms.topForm.Show()
                             Application.DoEvents()
                         End If
                         Messages.Clear() : answers.Clear() : steps.Clear()
                         job()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         done.Set()
                     End Try
                 End Sub)
        If Not done.Wait(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("The program did not return. Messages: " & String.Join(" | ", Messages))
        If failure IsNot Nothing Then Throw New Exception(failure.Message & vbLf & "Messages: " & String.Join(" | ", Messages), failure)
    End Sub

    ''' <summary>
    ''' Disposes the program's forms on the UI thread once the tests are done; left to Mono's
    ''' finalizers, a dialog would lay out its owner after the owner's fonts are gone.
    ''' </summary>
    Sub CloseProgram()
        If worker Is Nothing Then Return
        Run(Sub()
                ticker.Stop()
                Dim all = GetType(Global.ExamAnalysis.My.MyProject.MyForms).GetFields(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).
                    Select(Function(x) TryCast(x.GetValue(Forms), Form)).Where(Function(f) f IsNot Nothing)
                For Each f In all.OrderBy(Function(x) TypeOf x Is topForm).ToList()
                    f.Dispose()
                Next
            End Sub)
    End Sub

    ''' <summary>The answer that the next Yes/No message box gets; a box left unanswered gets No.</summary>
    Sub Answer(r As DialogResult)
        answers.Enqueue(r)
    End Sub

    ''' <summary>What to do with the form of this name (or type name) once it is shown.</summary>
    Sub OnShown(name As String, act As Action(Of Form))
        steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))(name, act))
    End Sub

    ''' <summary>Raises a control's Click as a user's click does, visible or not.</summary>
    Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Answers the file dialog that is open: types the name and clicks Open.</summary>
    Sub ChooseFile(dialog As FileDialog, fileName As String)
        CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = fileName
        CType(Field(dialog, "openSaveButton"), Button).PerformClick()
    End Sub

    ''' <summary>Answers the next folder dialog of the analysis screen with this folder.</summary>
    Sub ChooseFolder(folderName As String)
        OnShown("DialogForm", Sub(f)
                                  Forms.analysisForm.FolderBrowserDialog1.SelectedPath = folderName
                                  f.DialogResult = DialogResult.OK
                              End Sub)
    End Sub

    Function Field(o As Object, name As String) As Object
        Dim t = o.GetType()
        Do Until t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing
            t = t.BaseType
        Loop
        Return t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(Field(f, "msgbox_text"))
                If Field(f, "msgbox_buttons") = MessageBoxButtons.OK Then
                    f.DialogResult = DialogResult.OK
                Else
                    f.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.No)
                End If
                Return
            End If
            If steps.Count > 0 AndAlso (steps.Peek().Key = f.Name Or steps.Peek().Key = f.GetType().Name) Then
                Dim act = steps.Dequeue().Value
                f.BeginInvoke(Sub() act(f))
                Return
            End If
        Next
    End Sub

    ''' <summary>Runs job on a copy of runFormat and puts the program's own settings back afterwards.</summary>
    Sub KeepRunFormat(job As Action)
        Dim kept = runFormat
        runFormat = New ClassData.runFormatStruct
        For Each f In GetType(ClassData.runFormatStruct).GetFields()
            Dim v = f.GetValue(kept)
            f.SetValue(runFormat, If(TypeOf v Is Array, CType(v, Array).Clone(), v))
        Next
        Try
            job()
        Finally
            runFormat = kept
        End Try
    End Sub

    ''' <summary>Clicks a menu item of the main window, as a user's click does.</summary>
    Sub Menu(item As ToolStripMenuItem)
        item.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Starts the program again on the main window: topForm_Load reads EA-System.txt anew.</summary>
    Sub Restart()
        Answer(DialogResult.No)
        GetType(topForm).GetMethod("topForm_Load", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Forms.topForm, {Forms.topForm, EventArgs.Empty})
    End Sub

    Friend ReadOnly Settings As String = Path.Combine(Folder, "EA-System.txt")

    ''' <summary>The plain text of EA-System.txt, read with the program's own decryption.</summary>
    Function SettingsText() As String
        Return decrypt(File.ReadAllText(Settings))
    End Function

    ''' <summary>Runs job and puts back EA-System.txt, the licence globals and runFormat afterwards.</summary>
    Sub KeepSettings(job As Action)
        Dim kept = File.ReadAllBytes(Settings)
        Dim keptLicense = license, keptName = username, keptEvaluation = evaluationCopy
        Try
            KeepRunFormat(job)
        Finally
            File.WriteAllBytes(Settings, kept)
            license = keptLicense : username = keptName : evaluationCopy = keptEvaluation
        End Try
    End Sub

    ''' <summary>Whether a message box said these words.</summary>
    Function Said(words As String) As Boolean
        Return Messages.Any(Function(m) m.Contains(words))
    End Function
End Module
