Imports System.Reflection
Imports LrcSync

''' <summary>
''' Drives the program's own forms from tests: frmMain shown as the program shows it, its private
''' handlers and fields reached by name, and modal dialogs answered once they are shown.
''' </summary>
Friend Module Ui

    Private Const Any As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>A new main window, shown so that its Load start-up runs.</summary>
    Function NewMain() As frmMain
        Dim f As New frmMain()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Loads the LRC file lrc into f as File > Open does once a file is picked, with the offset
    ''' option at its default (the file's offset re-bases the shown times), whatever Options.ini holds.
    ''' </summary>
    Function LoadLrc(f As frmMain, lrc As String) As frmMain
        iOptionOffset = 0
        f.sSelectedTarget = lrc
        f.sSelectedFile = Path.GetFileNameWithoutExtension(lrc)
        Run(f, "DoLoadEditor")
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>A new main window with the LRC text loaded from a new file.</summary>
    Function Opened(text As String) As frmMain
        Return LoadLrc(NewMain(), TempFile(".lrc", text))
    End Function

    ''' <summary>Runs test on Opened(text) with lyric line row selected (-1: none), then closes the window.</summary>
    Sub WithLrc(text As String, row As Integer, test As Action(Of frmMain))
        Dim f As frmMain = Opened(text)
        Try
            If row >= 0 Then f.iGridLyrics.SetCurRow(row)
            test(f)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>Calls a (private) method of the form by name, e.g. a menu handler.</summary>
    Function Run(target As Object, name As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType().GetMethods(Any).First(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
        Try
            Return m.Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>Reads a (private) field or property of the form by name.</summary>
    Function Peek(target As Object, name As String) As Object
        Dim fi As FieldInfo = target.GetType().GetField(name, Any)
        If fi IsNot Nothing Then Return fi.GetValue(target)
        Return target.GetType().GetProperty(name, Any).GetValue(target, Nothing)
    End Function

    Sub Poke(target As Object, name As String, value As Object)
        target.GetType().GetField(name, Any).SetValue(target, value)
    End Sub

    ''' <summary>
    ''' Answers the next shown form of type T (a modal dialog opened by the code under test) with
    ''' the given action, which sets its fields and closes it. typeName picks a form by its class
    ''' name, for Mono's own dialogs (MessageBoxForm, DialogForm, the plain Form of InputBox).
    ''' </summary>
    Sub WhenShown(Of T As Form)(answer As Action(Of T), Optional typeName As String = Nothing)
        Dim poll As New Timer With {.Interval = 50}
        AddHandler poll.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is T AndAlso f.Visible AndAlso (typeName Is Nothing OrElse f.GetType().Name = typeName) Then
                        poll.Stop()
                        poll.Dispose()
                        answer(DirectCast(f, T))
                        Exit For
                    End If
                Next
            End Sub
        poll.Start()
    End Sub

    ''' <summary>Answers the next message box with the given button's result.</summary>
    Sub AnswerMessageBox(result As DialogResult)
        WhenShown(Of Form)(Sub(f) f.DialogResult = result, "MessageBoxForm")
    End Sub

    ''' <summary>Answers the next common dialog (under Mono a "DialogForm") with OK once fill has set it.</summary>
    Sub AnswerCommonDialog(Of T As CommonDialog)(fill As Action(Of T))
        WhenShown(Of Form)(Sub(b)
                               fill(DirectCast(Peek(b, "owner"), T))
                               b.DialogResult = DialogResult.OK
                           End Sub, "DialogForm")
    End Sub

    Function TempFile(ext As String, text As String) As String
        Dim p As String = Path.Combine(Path.GetTempPath(), "lrcsync-" & Guid.NewGuid().ToString("N") & ext)
        File.WriteAllText(p, text, System.Text.Encoding.UTF8)
        Return p
    End Function

    ''' <summary>A file of the repository (the tests run in tests/LrcSync.Tests/bin/Debug/net48).</summary>
    Function RepoPath(rel As String) As String
        Return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../..", rel))
    End Function

    ''' <summary>Puts the stand-in browser and shell (stubs/host) first on PATH and gives them a new log, whose path this returns.</summary>
    Function HostLog() As String
        Dim host As String = RepoPath("stubs/host")
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(host & ":") Then Environment.SetEnvironmentVariable("PATH", host & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim log As String = TempFile(".log", "")
        Environment.SetEnvironmentVariable("LRCSYNC_OPEN_LOG", log)
        Return log
    End Function

    ''' <summary>The log's lines once it holds count of them, or after 10 s what it holds then.</summary>
    Function LogLines(log As String, count As Integer) As String()
        Dim until As Date = Now.AddSeconds(10)
        While File.ReadAllLines(log).Length < count AndAlso Now < until
            Threading.Thread.Sleep(100)
        End While
        Return File.ReadAllLines(log)
    End Function

End Module
