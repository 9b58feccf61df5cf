''' <summary>
''' Drives the licence tab and the licence-file routines against an HTTP listener that logs each
''' request line and refuses every request. The constructor and Dispose both clear the licence state
''' and delete cp10s.lic, so each case starts and ends with no licence; Dispose also restores the
''' system web proxy that Answering replaces. Button cases check the last logged request, the key
''' boxes left empty and the expected messages, while the last two cases call the Module1 routines
''' directly.
''' </summary>
Public Class LicenceTests
    Implements IDisposable

    Private ReadOnly LicFile As String = Path.Combine(HomeFolder(), "cp10s.lic")
    ''' <summary>
    ''' LicenceServer's body is "error: " followed by this text, so the expected message is its
    ''' reply with that prefix removed.
    ''' </summary>
    Private Const REFUSED As String = "the licence server refuses this request"

    Public Sub New()
        WriteLicenceState(Nothing)
        File.Delete(LicFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        WriteLicenceState(Nothing)
        File.Delete(LicFile)
        Net.WebRequest.DefaultWebProxy = Net.WebRequest.GetSystemWebProxy()
    End Sub

    Private Function LastRequest() As String
        ' Each request line is appended as one line, so the last line is the latest request, in
        ' the form "GET url HTTP/version".
        Return File.ReadAllLines(Environment.GetEnvironmentVariable("LICSERVER_LOG")).Last()
    End Function

    <Fact>
    Public Sub AutomaticDemo_ShowsTheLicenceServersRefusal()
        Ui.RunMain(
            Sub(f)
                f.Tabs.SelectedTab = f.tabLicense
                f.btnLicAutoDemo.PerformClick()
                Assert.Equal("", f.txtLicDemoK1.Text & f.txtLicDemoK2.Text)
            End Sub)
        Assert.Equal({REFUSED}, Ui.Messages)
        ' The trailing space in the expected start ends the URL, so no further query parameters
        ' may follow demokey=y.
        Assert.StartsWith("GET http://licensing.example/lic/cp1.cgi?aa&demokey=y ", LastRequest())
        Assert.False(File.Exists(LicFile))
    End Sub

    <Fact>
    Public Sub ManualDemo_KeysAreRefusedAndTheReportsErrorShown()
        Ui.RunMain(
            Sub(f)
                f.Tabs.SelectedTab = f.tabLicense
                f.txtLicDemoK1.Text = "DEMO-1"
                f.txtLicDemoK2.Text = "DEMO-2"
                f.btnLicManualDemo.PerformClick()
            End Sub)
        ' This is the text ActivationReport writes after "error: " when the licence state holds no
        ' serial; CurrentSSN stays Nothing.
        Assert.Equal({"no valid license key is installed"}, Ui.Messages)
        Assert.Null(Module1.CurrentSSN)
    End Sub

    <Fact>
    Public Sub PermanentAndTemporary_SendSerialAndPinAndShowTheRefusal()
        Dim systemID As String = ""
        Dim machineClass As String = ""
        Ui.RunMain(
            Sub(f)
                f.Tabs.SelectedTab = f.tabLicense
                systemID = f.txtSystemID.Text
                machineClass = f.txtMachineClass.Text
                f.txtSN.Text = "CP0051234"
                f.txtPIN.Text = "1234"
                f.btnLicPerm.PerformClick()
                ' Split at spaces, item 1 is the URL; the permanent request carries the System ID
                ' and machine class shown on the tab, while the temporary one ends at temp=y.
                Assert.EndsWith("?aa&serial_no=CP0051234&pin=1234&perm=y&system_id=" & systemID & "&class=" & machineClass, LastRequest().Split(" "c)(1))
                f.btnLicTemp.PerformClick()
                Assert.EndsWith("?aa&serial_no=CP0051234&pin=1234&temp=y", LastRequest().Split(" "c)(1))
                Assert.Equal("", f.txtLicLiveK1.Text & f.txtLicLiveK2.Text & f.txtLicLiveK3.Text)
            End Sub)
        Assert.Equal({REFUSED, REFUSED}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub LiveManual_ThreeKeysAreRefused()
        Ui.RunMain(
            Sub(f)
                f.Tabs.SelectedTab = f.tabLicense
                f.txtLicLiveK1.Text = "K-1"
                f.txtLicLiveK2.Text = "K-2"
                f.txtLicLiveK3.Text = "K-3"
                f.btnLicLiveManual.PerformClick()
            End Sub)
        Assert.Equal({"no valid license key is installed"}, Ui.Messages)
        Assert.Null(Module1.CurrentSSN)
    End Sub

    <Fact>
    Public Sub Activation_ReportsTheSerialAndExpiryThatTheLicenceStateHolds()
        ' ActivationReport turns this into an "exp:" line with the date's dashes removed and "ssn:
        ' CP0051234", because Val of "51234, CirrusPrint" is 51234, which is formatted to seven
        ' digits as 0051234 and prefixed with CP.
        WriteLicenceState("Exp: 2099-12-31 (frozen)" & vbLf & "License serial 51234, CirrusPrint" & vbLf)
        Ui.RunMain(
            Sub(f)
                f.Tabs.SelectedTab = f.tabLicense
                Module1.CurrentSSN = ""
                f.txtLicLiveK1.Text = "K-1"
                f.txtLicLiveK2.Text = "K-2"
                f.txtLicLiveK3.Text = "K-3"
                f.btnLicLiveManual.PerformClick()
                Assert.Equal("CP0051234", Module1.CurrentSSN)
            End Sub)
        ' The one expected message is msgExpires with "@1" replaced by the expiry date in its
        ' short form.
        Assert.Equal({Replace(Module1.GetMsg("License", "msgExpires"), "@1", FormatDateTime(New Date(2099, 12, 31).ToShortDateString(), DateFormat.GeneralDate))}, Ui.Messages)
    End Sub

    ' a licence server of the test's own, answering with the given lines
    Private Sub Answering(ByVal lines As String)
        ' Port 0 lets the system choose a free port, which the proxy address then reads from
        ' LocalEndpoint; only one connection is served before the listener stops.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Threading.Tasks.Task.Run(
            Sub()
                Using client As Net.Sockets.TcpClient = listener.AcceptTcpClient()
                    Dim reader As New StreamReader(client.GetStream())
                    Do While reader.ReadLine() > ""
                    Loop
                    ' No Content-Length is sent; under HTTP/1.0 the body ends when the connection
                    ' closes.
                    Dim answer() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & vbCrLf & lines)
                    client.GetStream().Write(answer, 0, answer.Length)
                End Using
                listener.Stop()
            End Sub)
        ' Every request made through the default proxy now reaches this listener, whatever host
        ' its URL names.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & CType(listener.LocalEndpoint, Net.IPEndPoint).Port)
    End Sub

    <Fact>
    Public Sub ResponseLines_GiveTheKeysAndTheLicenceFile()
        Dim ak1 As String = "", ak2 As String = ""
        Dim installed As String = "", activated As String = "", sn As String = "", std As String = ""
        Module1.Initialize()
        ' Key names match in any case and values are trimmed, so "ak2:two " gives "two"; the file
        ' gets the jul value twice, as install and activation day, followed by the serial and std.
        Answering("sn: CP0051234" & vbLf & "AK1: one" & vbLf & "ak2:two " & vbLf & "std: S-3" & vbLf & "jul: 2461000" & vbLf)
        Module1.GetActivationKeys("CP0051234", "1234", True, ak1, ak2)
        Assert.Equal({"one", "two"}, {ak1, ak2})
        Assert.Equal("2461000 2461000 CP0051234 S-3", File.ReadAllText(LicFile))
        ' a later activation keeps the install date; a demo key has no serial
        Answering("ak1: d1" & vbLf & "ak2: d2" & vbLf & "jul: 2461010" & vbLf)
        Module1.GetActivationKeys("", "", True, ak1, ak2)
        Assert.Equal({"d1", "d2"}, {ak1, ak2})
        Module1.ReadLicFile(installed, activated, sn, std)
        Assert.Equal({"2461000", "2461010", "", ""}, {installed, activated, sn, std})
        ' A missing serial and std are written as "na" and read back as empty strings.
        Assert.Equal("2461000 2461010 na na", File.ReadAllText(LicFile))
    End Sub

    <Fact>
    Public Sub LicFile_WritesTodayAndNaForWhatIsMissingAndReadsOnlyWholeLines()
        Dim installed As String = "", activated As String = "", sn As String = "", std As String = ""
        Module1.Initialize()
        Module1.ReadLicFile(installed, activated, sn, std)
        Assert.Equal("", installed & activated & sn & std)
        Module1.WriteLicFile("", "", "")
        Dim today As String = Module1.DateToJul(Now).ToString()
        Assert.Equal(today & " " & today & " na na", File.ReadAllText(LicFile))
        ' This has three fields instead of four, so ReadLicFile returns nothing at all rather than
        ' the first three values.
        File.WriteAllText(LicFile, "1 2 CP1")
        Module1.ReadLicFile(installed, activated, sn, std)
        Assert.Equal("", installed & activated & sn & std)
    End Sub

End Class
