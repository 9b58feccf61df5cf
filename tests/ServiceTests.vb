''' <summary>
''' Tests installing, starting and removing the program's Windows service, both from the command
''' line and from the main window's toolbar, and checks each outcome through the service's registry
''' key and whether the server answers. The constructor and Dispose each delete the licence state
''' file. Dispose also uninstalls any service still registered and resets the shared Ui dialog
''' driver and message-box answer, so every test starts with no licence, no service and default
''' answers. Command-line runs go through Ui.RunProgram as a separate process, and toolbar runs go
''' through Ui.RunMain in-process.
''' </summary>
Public Class ServiceTests
    Implements IDisposable

    ''' <summary>
    ''' The ObjectName value under this key is the account the service logs on as, and a missing key
    ''' means no service is installed.
    ''' </summary>
    Private Const KEY As String = "SYSTEM\CurrentControlSet\Services\" & Module1.SERVICENAME

    Public Sub New()
        WriteLicenceState(Nothing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        WriteLicenceState(Nothing)
        If Module1.IsService() Then RunProgram("-uninstall")
        ' DialogDriver and Answer are module-level state in Ui, so a leftover driver would work
        ' the next test's install dialog.
        Ui.DialogDriver = Nothing
        Ui.Answer = DialogResult.OK
    End Sub

    Private Function Account() As String
        Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(KEY)
            ' Returns Nothing when the key is absent, which the tests read as not installed.
            Return If(k Is Nothing, Nothing, k.GetValue("ObjectName"))
        End Using
    End Function

    <Fact>
    Public Sub CommandLine_InstallsWithAnAccountOrTheSystemAndUninstalls()
        ' A second -install with no login over an existing service switches it to LocalSystem and
        ' still exits with 0.
        Assert.Equal(0, RunProgram("-install -login U -password P"))
        Assert.Equal("U", Account())
        Assert.True(WaitFor(AddressOf ServerRunning))
        Assert.Equal(0, RunProgram("-install"))
        Assert.Equal("LocalSystem", Account())
        Assert.True(WaitFor(AddressOf ServerRunning))
        Assert.Equal(0, RunProgram("-uninstall"))
        Assert.Null(Account())
        ' Checked at once with no wait, so uninstalling has stopped the server by the time the
        ' process exits.
        Assert.False(ServerRunning())
    End Sub

    <Fact>
    Public Sub ToolbarInstall_IsRefusedWithoutTheLicensedSerial()
        ' The constructor removed the licence file, so the click yields exactly one refusal
        ' message and no service key.
        Ui.RunMain(Sub(f) f.btnServiceInstall.PerformClick())
        Assert.Equal({Module1.GetMsg("FormMain", "msgNeedLicense")}, Ui.Messages)
        Assert.Null(Account())
    End Sub

    <Fact>
    Public Sub ToolbarInstall_AsksForTheAccountThenInstallsAndStartsTheService()
        WriteLicenceState("License serial 51234, CirrusPrint" & vbLf)
        Ui.RunMain(
            Sub(f)
                Dim seen As New List(Of String)
                Ui.DialogDriver =
                    Sub(d)
                        Dim dlg As FormSvcInstall = d
                        ' The captions are joined with "|" so one assertion compares them all, and
                        ' the last field is the prefilled login.
                        seen.Add(dlg.Text & "|" & dlg.lblLogin.Text & "|" & dlg.chkSystemAccount.Text & "|" & dlg.btnInstall.Text & "|" & dlg.btnCancel.Text & "|" & dlg.txtLogin.Text)
                        ' The expected states are False, then True, then False, then "True,False".
                        ' Install needs a password and a login, or the system account, and ticking
                        ' the system account disables the login box.
                        seen.Add(dlg.btnInstall.Enabled)
                        dlg.txtPassword.Text = "pw"
                        seen.Add(dlg.btnInstall.Enabled)
                        dlg.txtLogin.Text = ""
                        seen.Add(dlg.btnInstall.Enabled)
                        dlg.chkSystemAccount.Checked = True
                        seen.Add(dlg.btnInstall.Enabled & "," & dlg.txtLogin.Enabled)
                        ' Cancelling must leave nothing installed, which the test asserts after
                        ' the click.
                        dlg.btnCancel.PerformClick()
                    End Sub
                f.btnServiceInstall.PerformClick()
                Dim caption As Func(Of String, String) = Function(n) Module1.GetMsg("FormSvcInstall", n)
                ' Cuts the text after its last "|" to drop the login, so "A|B|C|D|E|user" becomes
                ' "A|B|C|D|E|".
                Assert.Equal(caption("FormSvcInstall") & "|" & caption("lblLogin") & "|" & caption("chkSystemAccount") & "|" & caption("btnInstall") & "|" & caption("btnCancel") & "|", seen(0).Substring(0, seen(0).LastIndexOf("|") + 1))
                Assert.EndsWith(Environment.UserName, seen(0))
                Assert.Equal({"False", "True", "False", "True,False"}, seen.Skip(1))
                Assert.Null(Account())

                ' Ui clears DialogDriver after each use, so the second dialog needs a new one.
                Ui.DialogDriver =
                    Sub(d)
                        Dim dlg As FormSvcInstall = d
                        dlg.txtLogin.Text = "printer"
                        dlg.txtPassword.Text = "secret"
                        dlg.btnInstall.PerformClick()
                    End Sub
                f.btnServiceInstall.PerformClick()
                Assert.Equal("printer", Account())
                ' The window updates its buttons only once it notices the running service, so this
                ' polls for WaitFor's default of 15 seconds.
                Assert.True(WaitFor(Function() f.btnServiceUninstall.Enabled And Not f.btnServiceInstall.Enabled And f.btnStop.Enabled))
                Assert.True(ServerRunning())
            End Sub)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub ToolbarUninstall_AsksFirstUnlessForced()
        RunProgram("-install")
        ' Answering No still records the one confirmation, and the service stays installed.
        Ui.Answer = DialogResult.No
        Ui.RunMain(Sub(f) f.btnServiceUninstall.PerformClick())
        Assert.Equal({Module1.GetMsg("FormMain", "msgConfirmUninstall")}, Ui.Messages)
        Assert.Equal("LocalSystem", Account())
        Ui.Answer = DialogResult.Yes
        Ui.RunMain(
            Sub(f)
                f.btnServiceUninstall.PerformClick()
                Assert.True(WaitFor(Function() f.btnServiceInstall.Enabled And Not f.btnServiceUninstall.Enabled))
            End Sub)
        Assert.Equal({Module1.GetMsg("FormMain", "msgConfirmUninstall")}, Ui.Messages)
        Assert.Null(Account())
        Assert.False(ServerRunning())
        RunProgram("-install")
        ' The /Force switch skips the confirmation entirely, so no message is recorded.
        Ui.RunMain(Sub(f) f.btnServiceUninstall.PerformClick(), "/Force")
        Assert.Empty(Ui.Messages)
        Assert.Null(Account())
    End Sub

    <Fact>
    Public Sub Start_WarnsWhenTheServiceComesFromAnotherFolder()
        Dim other As String = Path.Combine(Path.GetTempPath(), "other install")
        ' Registers the service through the runtime's service tool with another folder, so at
        ' startup the window finds a service that is not from its own install folder.
        Dim psi As New ProcessStartInfo(Path.Combine(HomeFolder(), "rt", "cp10srun.exe"), "-i runtime.ini """ & Module1.SERVICENAME & """ ""d"" 1 """ & other & """ '-bkg ""x.pv""'")
        psi.UseShellExecute = False
        Process.Start(psi).WaitForExit()
        Try
            Ui.RunMain(Sub(f) Pump(100))
            ' The expected text fills the @name and @path placeholders of the message.
            Assert.Equal(Replace(Replace(Module1.GetMsg("FormMain", "msgConflict"), "@name", Module1.SERVICEDESC), "@path", other), Ui.Messages(0))
        Finally
            ' Runs in Finally so that a failed assertion still removes the key, and False
            ' suppresses the error if it is already gone.
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(KEY, False)
        End Try
    End Sub

End Class
