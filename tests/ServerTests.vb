''' <summary>
''' Runs the server through the program's command line and through the main form, and checks the
''' status and configuration tabs and the licence checks that gate starting. The home folder, its
''' cp10s.ini, data files, licence state and the one server process are shared, which is why test
''' parallelization is disabled for the assembly. The constructor and Dispose clear the licence
''' state, and Dispose stops any server left running so that a failing case leaves no process for
''' the next. A server is recognized as a cp10srun process whose executable lies under the home
''' folder.
''' </summary>
Public Class ServerTests
    Implements IDisposable

    Public Sub New()
        WriteLicenceState(Nothing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        WriteLicenceState(Nothing)
        If ServerRunning() Then RunProgram("-stop")
    End Sub

    <Fact>
    Public Sub CommandLine_StartsStopsAndRestartsTheServer()
        Assert.Equal(0, RunProgram("-start"))
        Assert.True(ServerRunning())
        ' Filtering on the home folder skips cp10srun processes from elsewhere; after -restart
        ' this id must be gone, so a restart has to end the old process and not keep it.
        Dim first As Integer = Process.GetProcessesByName("cp10srun").First(Function(p) p.MainModule.FileName.StartsWith(HomeFolder())).Id
        Assert.Equal(0, RunProgram("-restart"))
        Assert.True(ServerRunning())
        Assert.DoesNotContain(first, Process.GetProcessesByName("cp10srun").Select(Function(p) p.Id))
        Assert.Equal(0, RunProgram("-stop"))
        Assert.False(ServerRunning())
        ' a server that does not answer the die file is killed
        RunProgram("-start")
        Dim hung As Process = Process.GetProcessesByName("cp10srun").First(Function(p) p.MainModule.FileName.StartsWith(HomeFolder()))
        ' SIGSTOP suspends the process, so its 200 ms poll for cp10s.die never runs and -stop has
        ' to end it some other way; Finally kills it if it is still there.
        Process.Start("kill", "-STOP " & hung.Id).WaitForExit()
        Try
            Assert.Equal(0, RunProgram("-stop"))
            Assert.False(ServerRunning())
        Finally
            If Not hung.HasExited Then hung.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ToolbarStart_IsRefusedWithoutTheLicensedSerial()
        ' This serial formats to CP0060000, not the CP0051234 that the next case starts with, so
        ' start is refused with msgNeedLicense and no server runs.
        WriteLicenceState("License serial 60000, CirrusPrint" & vbLf)
        Ui.RunMain(Sub(f) f.btnStart.PerformClick())
        Assert.Equal({Module1.GetMsg("FormMain", "msgNeedLicense")}, Ui.Messages)
        Assert.False(ServerRunning())
    End Sub

    <Fact>
    Public Sub ToolbarStartAndStop_RunTheServerAndTheToolbarFollows()
        WriteLicenceState("License serial 51234, CirrusPrint" & vbLf)
        Ui.RunMain(
            Sub(f)
                Assert.Equal("CP0051234", Module1.CurrentSSN)
                Assert.True(f.btnStart.Enabled And Not f.btnStop.Enabled)
                f.btnStart.PerformClick()
                ' Starting does not finish within the click, so the state is polled until Stop
                ' becomes enabled.
                Assert.True(WaitFor(Function() f.btnStop.Enabled))
                Assert.True(ServerRunning())
                Assert.False(f.btnStart.Enabled)
                Assert.True(f.btnBrowseServer.Enabled)
                f.btnStop.PerformClick()
                Assert.True(WaitFor(Function() f.btnStart.Enabled))
                Assert.False(ServerRunning())
            End Sub)
        Assert.Empty(Ui.Messages)
    End Sub

    ''' <summary>
    ''' The stamp is set explicitly, and each later rewrite of the same file below is given a later
    ''' stamp than the one before.
    ''' </summary>
    Private Sub WriteData(ByVal name As String, ByVal lines As String, ByVal stamp As Date)
        Dim file As String = Path.Combine(HomeFolder(), "data", name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, lines)
        IO.File.SetLastWriteTime(file, stamp)
    End Sub

    Private Function Rows(ByVal grid As DataGridView) As String
        ' Rows are joined by "|" and cells by ",", so a five-column row with only two values reads
        ' "1,a,,,".
        Return String.Join("|", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))))
    End Function

    <Fact>
    Public Sub StatusTab_ShowsTheServersFilesWhileItRuns()
        Dim header As String = "id" & vbTab & "address" & vbTab & "since" & vbTab & "in" & vbTab & "out" & vbCrLf
        ' The lines are tab-separated under a five-field header; the blank line between rows 1 and
        ' 2 yields no row, and short lines leave their remaining cells empty.
        WriteData("connections.txt", header & "1" & vbTab & "a" & vbCrLf & vbCrLf & "2" & vbTab & "b" & vbTab & "c" & vbCrLf & "3" & vbCrLf, #1/1/2026 10:00:00 AM#)
        WriteData("stats.txt", header & "d1" & vbTab & "5" & vbCrLf, #1/1/2026 10:00:00 AM#)
        RunProgram("-start")
        Ui.RunMain(
            Sub(f)
                ' blank lines are skipped; each data line is one row
                Assert.True(WaitFor(Function() Rows(f.GridConnections) = "1,a,,,|2,b,c,,|3,,,,"))
                Assert.Equal("d1,5,,,", Rows(f.GridStats))
                ' a changed file is read again: rows are overwritten and surplus rows go
                WriteData("connections.txt", header & "9" & vbTab & "z" & vbLf, #1/1/2026 10:00:05 AM#)
                Assert.True(WaitFor(Function() Rows(f.GridConnections) = "9,z,,,"))
                ' a file with its header alone empties its grid
                WriteData("stats.txt", header, #1/1/2026 10:00:05 AM#)
                Assert.True(WaitFor(Function() f.GridStats.Rows.Count = 0))
                WriteData("stats.txt", header & "d2" & vbTab & "7" & vbCrLf, #1/1/2026 10:00:09 AM#)
                Assert.True(WaitFor(Function() Rows(f.GridStats) = "d2,7,,,"))
                ' both grids are emptied when the server stops
                f.btnStop.PerformClick()
                Assert.True(WaitFor(Function() f.GridConnections.Rows.Count = 0 And f.GridStats.Rows.Count = 0))
            End Sub)
    End Sub

    <Fact>
    Public Sub ConfigTab_ReadsTheIniEnablesSaveForValidPortsAndSaves()
        Dim ini As String = Path.Combine(HomeFolder(), "cp10s.ini")
        Dim original As String = File.ReadAllText(ini)
        Try
            ' Both sections have port and secure keys; secure=1 must check its box and secure=0
            ' must leave it clear.
            File.WriteAllText(ini, "[service]" & vbCrLf & "port=9101" & vbCrLf & "secure=1" & vbCrLf & "[httpd]" & vbCrLf & "port=8285" & vbCrLf & "secure=0" & vbCrLf)
            Ui.RunMain(
                Sub(f)
                    f.Tabs.SelectedTab = f.tabConfig
                    f.Activate()
                    Assert.True(WaitFor(Function() f.txtClientPort.Text = "9101"))
                    Assert.True(f.chkClientSecure.Checked)
                    Assert.Equal("8285", f.txtHttpdPort.Text)
                    Assert.False(f.chkHttpdSecure.Checked)
                    ' Loading the values does not count as an edit, so Save starts disabled.
                    Assert.False(f.btnSaveConfig.Enabled)
                    ' Each value is outside 1025 to 65535 or is not a number: too low, too high,
                    ' with a letter, empty, and eleven digits long.
                    For Each port As String In {"1024", "65536", "80a", "", "99999999999"}
                        f.txtHttpdPort.Text = port
                        f.txtClientPort.Text = port
                        Assert.False(f.btnSaveConfig.Enabled, port)
                    Next
                    For Each box As TextBox In {f.txtHttpdPort, f.txtClientPort}
                        For Each port As String In {"1025", "65535"}
                            ' Disabling Save first makes each assertion show that this one change
                            ' of text enables it.
                            f.btnSaveConfig.Enabled = False
                            box.Text = port
                            Assert.True(f.btnSaveConfig.Enabled, box.Name & " " & port)
                        Next
                    Next
                    f.txtHttpdPort.Text = "8300"
                    f.chkHttpdSecure.Checked = True
                    ' unsaved edits outlast a switch to another window and back
                    Using other As New Form
                        other.Show()
                        Pump(500)
                        f.Activate()
                        Pump(500)
                    End Using
                    Assert.Equal("8300", f.txtHttpdPort.Text)
                    Assert.True(f.btnSaveConfig.Enabled)
                    f.btnSaveConfig.PerformClick()
                    Assert.False(f.btnSaveConfig.Enabled)
                End Sub)
            Assert.Equal({Module1.GetMsg("FormMain", "msgSaveConfig")}, Ui.Messages)
            Assert.Equal("8300", Module1.ReadINI(ini, "httpd", "port"))
            Assert.Equal("1", Module1.ReadINI(ini, "httpd", "secure"))
            ' The loop left 65535 in the client box and its secure box was never cleared, so both
            ' are saved as shown.
            Assert.Equal("65535", Module1.ReadINI(ini, "service", "port"))
            Assert.Equal("1", Module1.ReadINI(ini, "service", "secure"))
        Finally
            File.WriteAllText(ini, original)
        End Try
    End Sub

    <Fact>
    Public Sub Expiry_RunsNoServerProgramAndStopsARunningServerAtLoad()
        ' The server is started from the command line before the form loads, and then the licence
        ' state is given an expiry already past.
        RunProgram("-start")
        Assert.True(ServerRunning())
        WriteLicenceState("Exp: 2020-01-31 (frozen)" & vbLf & "License serial 51234, CirrusPrint" & vbLf)
        Ui.RunMain(
            Sub(f)
                Assert.False(ServerRunning())
                ' With the licence expired, StartServer launches nothing, and after a second of
                ' pumping no server has appeared; msgExpired is the only message.
                Module1.StartServer()
                Pump(1000)
                Assert.False(ServerRunning())
            End Sub)
        Assert.Equal({Module1.GetMsg("License", "msgExpired")}, Ui.Messages)
    End Sub

End Class
