<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared steps of the tests: a list file of their own, the program's info, and answers to the
''' message boxes and dialogs that a path opens.
''' </summary>
Friend Module Helpers

    Friend ReadOnly Header As String = FILE_HEADER
    Friend ReadOnly WorkFolder As String = Path.Combine(Path.GetTempPath(), "AutoStartStopTests")
    ' The captions of the message boxes answered so far
    Friend ReadOnly Answered As New List(Of String)

    ''' <summary>The program's info as Load sets it, with the list file holding these lines, or none.</summary>
    Friend Sub UseList(ParamArray Lines() As String)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(WorkFolder, "config"))
        My.Settings("DownloadFolder") = "http://127.0.0.1:9/downloads/"
        InitializeProgramInfo(2, "W0XYZ")
        File.Delete(StartStopListFileName)
        Registry.CurrentUser.DeleteSubKeyTree($"Software\{MyTrademark}\{MyName}", False)
        If Lines.Length > 0 Then File.WriteAllLines(StartStopListFileName, Lines)
    End Sub

    ''' <summary>Clicks the button with this text on the next form of this type that opens.</summary>
    Friend Function AnswerWhenOpen(Answer As String, Optional FormType As String = "MessageBoxForm") As Timer
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick,
            Sub()
                For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If frm.GetType.Name = FormType AndAlso frm.Modal Then
                        tmr.Dispose()
                        Answered.Add(frm.Text)
                        AllControls(frm).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = Answer).PerformClick()
                        Return
                    End If
                Next
            End Sub
        tmr.Start()
        Return tmr
    End Function

    Friend Function AllControls(Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(c) AllControls(c).Prepend(c))
    End Function

    ''' <summary>Shows the dialog modally and runs the steps once it is on screen.</summary>
    Friend Function RunDialog(dlg As Form, Steps As Action) As DialogResult
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick,
            Sub()
                tmr.Dispose()
                Steps()
            End Sub
        tmr.Start()
        Return dlg.ShowDialog()
    End Function

    ''' <summary>Lets the forms run until the condition holds, for at most the seconds given.</summary>
    Friend Function WaitFor(Condition As Func(Of Boolean), Optional Seconds As Integer = 10) As Boolean
        Dim Until As Date = Now.AddSeconds(Seconds)
        Do Until Condition() OrElse Now > Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return Condition()
    End Function

    ''' <summary>Closes every form that a test left open.</summary>
    Friend Sub CloseAll()
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            frm.Close()
        Next
    End Sub

End Module
