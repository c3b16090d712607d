Imports System.IO
Imports System.Reflection
Imports Ralletor.MailRemocon.Plugin

''' <summary>
''' What the Windows stand-in reported, and the plug-in loaded from its DLL as the program does.
''' </summary>
Friend Module Helpers

    Private ReadOnly reportPath As String = StartReports()

    Private Function StartReports() As String
        Dim p As String = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("RALLETOR_STUB_LOG", p)
        Return p
    End Function

    ''' <summary>
    ''' Returns what the stand-in reported since the last call, and forgets it.
    ''' </summary>
    Friend Function TakeReports() As String
        Dim s As String = File.ReadAllText(reportPath)
        File.WriteAllText(reportPath, String.Empty)
        Return s
    End Function

    Friend Function LoadExitOption() As ICommand
        Dim dll As String = Path.Combine(Path.GetDirectoryName(GetType(Helpers).Assembly.Location), "Plugins", "RalletorMailRemoconPlugin.dll")
        Dim t As Type = Assembly.LoadFrom(dll).GetTypes().Single(Function(p) GetType(ICommand).IsAssignableFrom(p))
        Return CType(Activator.CreateInstance(t), ICommand)
    End Function

    ''' <summary>
    ''' Shows the control in a form so that its Load runs.
    ''' </summary>
    Friend Function Show(ByVal control As Control) As Form
        Dim form As New Form()
        form.Controls.Add(control)
        form.Show()
        Return form
    End Function

    Friend Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' Runs action once on the first open form of type T, from a timer, so that a modal
    ''' ShowDialog can be driven.
    ''' </summary>
    Friend Sub OnceShown(Of T As Form)(ByVal action As Action(Of T))
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim form As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                If form Is Nothing Then Return
                timer.Dispose()
                action(form)
            End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Pumps messages until done returns True, for at most ten seconds.
    ''' </summary>
    Friend Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim limit As Date = Date.Now.AddSeconds(10)
        Do Until done() OrElse Date.Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

End Module
