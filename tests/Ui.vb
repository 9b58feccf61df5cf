Imports System.Threading

' Test helper: runs the program's own Sub Main on a thread of its own, as a user starts it, hands the
' main window to a driver once it is shown, answers each message box that comes up (with Answer) and
' keeps its text in Messages. Runs the program's executable as a process for the command line.
Public Module Ui

    Public Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK

    Public Function HomeFolder() As String
        Return Path.GetDirectoryName(GetType(FormMain).Assembly.Location)
    End Function

    ' works a dialog (such as FormSvcInstall) once it is shown
    Public DialogDriver As Action(Of Form)

    ' runs Sub Main as a fresh start with these command-line switches
    Public Sub RunMain(ByVal driver As Action(Of FormMain), Optional ByVal switches As String = "")
        Dim failure As Exception = Nothing
        Messages.Clear()
        Module1.CurrentSSN = Nothing
        Module1.debugmode = False
        Dim thread As New Thread(
            Sub()
                Dim boxes As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler boxes.Tick, AddressOf AnswerMessageBoxes
                boxes.Start()
                Dim go As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler go.Tick,
                    Sub()
                        Dim f As FormMain = Application.OpenForms.OfType(Of FormMain)().FirstOrDefault()
                        If f Is Nothing OrElse Not Shown(f) Then Return
                        go.Stop()
                        Try
                            Pump(300)
                            driver(f)
                        Catch ex As Exception
                            failure = ex
                        End Try
                        f.Close()
                    End Sub
                go.Start()
                ' My.Application is the program's own on each thread
                GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                    .SetValue(cp10s.My.MyProject.Application, New ObjectModel.ReadOnlyCollection(Of String)(Split(switches, " ").Where(Function(a) a > "").ToList()))
                Try
                    Module1.Main()
                Catch ex As Exception
                    failure = ex
                End Try
                boxes.Stop()
                go.Stop()
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        Assert.True(thread.Join(40000), "the program did not end")
        If failure IsNot Nothing Then Throw New Exception("the driver failed: " & failure.Message, failure)
    End Sub

    Private Sub AnswerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If TypeOf f Is FormSvcInstall And DialogDriver IsNot Nothing AndAlso Shown(f) Then
                Dim work As Action(Of Form) = DialogDriver
                DialogDriver = Nothing
                work(f)
            End If
            If field Is Nothing Or Not f.Visible Then Continue For
            Messages.Add(field.GetValue(f))
            Dim buttons = f.Controls.OfType(Of Button)()
            Dim button As Button = If(buttons.FirstOrDefault(Function(b) b.Text = Answer.ToString()), buttons.First())
            button.PerformClick()
        Next
    End Sub

    ' Mono's Form raises Shown once Load has ended
    Private Function Shown(ByVal f As Form) As Boolean
        Return GetType(Form).GetField("shown_raised", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    ' lets the window handle its events for a while
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do While Now < until
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 15) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Return False
            Pump(100)
        Loop
        Return True
    End Function

    ' runs cp10s.exe from the install folder with the switches, as a user does, and waits for it
    Public Function RunProgram(ByVal switches As String) As Integer
        Dim psi As New ProcessStartInfo("mono", "cp10s.exe " & switches)
        psi.WorkingDirectory = HomeFolder()
        psi.UseShellExecute = False
        Using p As Process = Process.Start(psi)
            Assert.True(p.WaitForExit(120000), "cp10s.exe " & switches & " did not end")
            Return p.ExitCode
        End Using
    End Function

    Public Function ServerRunning() As Boolean
        Module1.Initialize()
        Return Module1.IsServerRunning()
    End Function

    ' the licence state that the licence tool stand-in shows; Nothing removes it
    Public Sub WriteLicenceState(ByVal text As String)
        Dim lic As String = Path.Combine(HomeFolder(), "rt", "pxpreg.lic")
        If text Is Nothing Then File.Delete(lic) Else File.WriteAllText(lic, text)
    End Sub

End Module
