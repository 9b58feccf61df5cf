''' <summary>
''' Starts the main window through Ui.RunMain and checks what it shows: captions, window title, the
''' system ID against the licence tool's -v output, the licence tab's input rules, saved window
''' placement, debug messages and the help files. Each RunMain is a fresh run of Sub Main, so
''' anything that carries across runs, such as window bounds, must be persisted by the program
''' itself.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindow_ShowsEveryCaptionTheTitleAndTheSystemID()
        Dim printed As String = ""
        Dim psi As New ProcessStartInfo(Path.Combine(HomeFolder(), "rt", "pxpreg.exe"), "-v")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Using p As Process = Process.Start(psi)
            ' The output is read to its end before the process is disposed, so it can be compared
            ' later with the window's fields.
            printed = p.StandardOutput.ReadToEnd()
        End Using
        Ui.RunMain(
            Sub(f)
                Dim missing As New List(Of String)
                Dim check As Action(Of String, String) =
                    Sub(name, shown)
                        ' A name counts as missing when its text differs from its message entry or
                        ' when the text is empty. That way an empty caption cannot pass for a
                        ' missing entry.
                        If shown <> Module1.GetMsg("FormMain", name) Or shown = "" Then missing.Add(name)
                    End Sub
                ' Declared first so that the lambda can call itself for the child controls.
                Dim walk As Action(Of Control) = Nothing
                walk = Sub(c)
                           ' Only these control types take captions; other containers are only
                           ' walked through.
                           If TypeOf c Is TabPage Or TypeOf c Is GroupBox Or TypeOf c Is Label Or TypeOf c Is CheckBox Or TypeOf c Is Button Then check(c.Name, c.Text)
                           For Each child As Control In c.Controls
                               walk(child)
                           Next
                       End Sub
                walk(f)
                For Each item As ToolStripItem In f.Toolbar.Items.OfType(Of ToolStripButton)()
                    check(item.Name, item.Text)
                    ' Each toolbar button also needs a "_tip" entry that matches its tooltip.
                    check(item.Name & "_tip", item.ToolTipText)
                Next
                For Each column As DataGridViewColumn In f.GridConnections.Columns.Cast(Of DataGridViewColumn).Concat(f.GridStats.Columns.Cast(Of DataGridViewColumn))
                    check(column.Name, column.HeaderText)
                Next
                Assert.Empty(missing)
                Assert.Equal(Module1.GetMsg("FormMain", "FormMain") & " (" & HomeFolder() & ")", f.Text)
                Assert.Contains("System ID: " & f.txtSystemID.Text & vbLf, printed)
                ' Val drops leading zeros, so a shown class of "007" matches the printed "Class:
                ' 7".
                Assert.Contains("Class: " & Val(f.txtMachineClass.Text) & vbLf, printed)
                Assert.Equal(3, f.txtMachineClass.Text.Length)
            End Sub)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub LicenseTab_ReformatsTheSerialAndEnablesButtonsByTheirRules()
        Ui.RunMain(
            Sub(f)
                f.Tabs.SelectedTab = f.tabLicense
                f.Activate()
                Pump(200)
                f.txtSN.Focus()
                f.txtSN.Text = "cp-12 345"
                ' Moving focus off the serial lets it be reformatted. "cp-12 345" becomes
                ' "CP0012345": it is uppercased, the separators are dropped and the digits are
                ' padded to seven.
                f.txtPIN.Focus()
                Pump(200)
                Assert.Equal("CP0012345", f.txtSN.Text)
                Assert.True(f.btnLicAutoDemo.Enabled)
                ' A three-character PIN leaves both buttons disabled and four enables them. A
                ' short serial such as "CP12" disables them again.
                f.txtPIN.Text = "123"
                Assert.False(f.btnLicPerm.Enabled Or f.btnLicTemp.Enabled)
                f.txtPIN.Text = "1234"
                Assert.True(f.btnLicPerm.Enabled And f.btnLicTemp.Enabled)
                f.txtSN.Text = "CP12"
                Assert.False(f.btnLicPerm.Enabled Or f.btnLicTemp.Enabled)
                f.txtLicDemoK1.Text = "k1"
                ' Manual demo needs both keys, and live manual needs all three.
                Assert.False(f.btnLicManualDemo.Enabled)
                f.txtLicDemoK2.Text = "k2"
                Assert.True(f.btnLicManualDemo.Enabled)
                f.txtLicLiveK1.Text = "k1"
                f.txtLicLiveK2.Text = "k2"
                Assert.False(f.btnLicLiveManual.Enabled)
                f.txtLicLiveK3.Text = "k3"
                Assert.True(f.btnLicLiveManual.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub WindowPlacement_IsSavedOnCloseAndRestoredAtTheNextStart()
        Ui.RunMain(Sub(f) f.SetBounds(150, 120, 700, 500))
        ' A fresh start must restore the bounds that were saved when the previous window closed.
        Ui.RunMain(Sub(f) Assert.Equal(New Drawing.Rectangle(150, 120, 700, 500), f.Bounds))
        ' Moves the window to another placement so that later starts do not inherit these bounds.
        Ui.RunMain(Sub(f) f.SetBounds(100, 100, 640, 480))
    End Sub

    <Fact>
    Public Sub DebugMode_ShowsTheDiagnosticMessages()
        ' With -debug, diagnostics come up as message boxes that Ui records.
        Ui.RunMain(Sub(f) Pump(100), "-debug")
        Assert.Contains("never activated", Ui.Messages)
        Assert.Contains("expire=9999-99-99", Ui.Messages)
        ' One diagnostic is the shell command that runs the licence tool with its output
        ' redirected.
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith(Environment.GetEnvironmentVariable("ComSpec") & " /c ") And m.Contains("pxpreg.exe -v >"))
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("current ssn=, systemid="))
    End Sub

    <Fact>
    Public Sub HelpAndManual_AreInTheInstallFolder()
        Ui.RunMain(Sub(f) Pump(100))
        ' Replace turns backslashes into slashes to match the separators Path.Combine uses here.
        Assert.Equal(Path.Combine(HomeFolder(), "cp10s_win.chm"), Replace(Module1.HelpFile, "\", "/"))
        ' "ITSF" starts a compiled HTML help file and "%PDF-" starts a PDF, and the help file must
        ' also contain the main window's topic.
        Assert.StartsWith("ITSF", File.ReadAllText(Module1.HelpFile))
        Assert.Contains("/Main_Window.htm", File.ReadAllText(Module1.HelpFile))
        Assert.StartsWith("%PDF-", File.ReadAllText(Path.Combine(HomeFolder(), "cp10s.pdf")))
    End Sub

End Class
