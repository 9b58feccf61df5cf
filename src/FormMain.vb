''' <summary>
''' Main window that starts and stops a server, installs or removes it as a service, edits the port
''' and secure settings in cp10s.ini, and runs licence activation. TimerStatus sets the toolbar from
''' IsServerRunning and IsService. While the server runs, it also copies the tab-separated files
''' data\connections.txt and data\stats.txt into two grids. btnSaveConfig.Enabled also marks unsaved
''' settings: edits and checkbox toggles set it, while Save and each reload from the INI clear it
''' after refilling the boxes. EnableButtons enables the licence buttons from the key, serial and
''' PIN boxes, and the automatic buttons fill those boxes before clicking the manual ones.
''' </summary>
Public Class FormMain

    ''' <summary>
    ''' Process opened by linkServerINI, kept so its Exited event can trigger a reload of the
    ''' settings; each link click replaces it with the newly started process.
    ''' </summary>
    Dim INIEditor As Process

    Private Sub FormMain_Activated(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) Handles Me.Activated

        ' The tick runs at once so the toolbar and grids are current on activation, not one timer
        ' interval later. Activated fires each time the form regains focus, so the INI values
        ' below are re-read every time, unless Save is enabled by edits not yet saved.
        TimerStatus.Enabled = True
        TimerStatus_Tick(TimerStatus, Nothing)

        If Not btnSaveConfig.Enabled Then
            txtClientPort.Text = ReadINI(HomeFolder + "\cp10s.ini", "service", "port")
            If ReadINI(HomeFolder + "\cp10s.ini", "service", "secure") = "1" Then
                chkClientSecure.Checked = True
            Else
                chkClientSecure.Checked = False
            End If

            txtHttpdPort.Text = ReadINI(HomeFolder + "\cp10s.ini", "httpd", "port")
            If ReadINI(HomeFolder + "\cp10s.ini", "httpd", "secure") = "1" Then
                chkHttpdSecure.Checked = True
            Else
                chkHttpdSecure.Checked = False
            End If
            ' Filling the boxes above raises TextChanged and CheckedChanged, which enable Save, so
            ' it is cleared here to show there are no unsaved edits.
            btnSaveConfig.Enabled = False
        End If
        ' Recomputed on every activation because the key, serial and PIN boxes may have been
        ' filled while the form was inactive.
        EnableButtons()
    End Sub

    Private Sub FormMain_FormClosing(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the window's position and size, which RestoreWindow applies again in
        ' FormMain_Load.
        SaveWindow(Me)
    End Sub

    Private Sub txtLicDemoK1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLicDemoK1.TextChanged
        EnableButtons()
    End Sub

    Private Sub EnableButtons()
        ' The automatic demo needs no input, so it stays enabled.
        btnLicAutoDemo.Enabled = True
        ' A string compared as greater than "" is simply non-empty, so both demo keys must be
        ' present.
        btnLicManualDemo.Enabled = ((txtLicDemoK1.Text > "") And (txtLicDemoK2.Text > ""))
        ' Needs a serial of at least 5 characters and a PIN of exactly 4; txtSN_LostFocus pads the
        ' serial to "CP" plus seven digits, so 9 characters.
        btnLicPerm.Enabled = ((txtSN.Text.Length >= 5) And (txtPIN.Text.Length = 4))
        ' Permanent and temporary activation use the same inputs, so both follow the same rule.
        btnLicTemp.Enabled = btnLicPerm.Enabled
        ' All three live keys must be present. DoActivation only receives the first two, but K3
        ' still controls whether this button can be clicked.
        btnLicLiveManual.Enabled = ((txtLicLiveK1.Text > "") And (txtLicLiveK2.Text > "") And (txtLicLiveK3.Text > ""))
    End Sub

    Private Sub txtLicDemoK2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLicDemoK2.TextChanged
        EnableButtons()
    End Sub

    Private Sub txtLicLiveK1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLicLiveK1.TextChanged
        EnableButtons()
    End Sub

    Private Sub txtLicLiveK2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLicLiveK2.TextChanged
        EnableButtons()
    End Sub

    Private Sub txtLicLiveK3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLicLiveK3.TextChanged
        EnableButtons()
    End Sub

    Private Sub txtSN_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSN.LostFocus
        ' The leading "0" lets CInt succeed even when no digits are found, so an empty or
        ' digit-free entry becomes "CP0000000".
        Dim x As String = "0"

        If txtSN.Text > "" Then
            ' (re)Format s/n
            For i As Integer = 1 To txtSN.TextLength
                ' Only digits are kept, so "cp-51234" gives x = "051234", CInt gives 51234, and
                ' the box shows "CP0051234". A digit run longer than the Integer range makes CInt
                ' raise an exception.
                If InStr("0123456789", Mid(txtSN.Text, i, 1)) > 0 Then
                    x = x + Mid(txtSN.Text, i, 1)
                End If
            Next
        End If
        txtSN.Text = "CP" + Format(CInt(x), "0000000")
    End Sub

    Private Sub txtSN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSN.TextChanged
        ' Assigning the trimmed text raises TextChanged again, but the second pass finds nothing
        ' to trim, so the text stays the same.
        txtSN.Text = Trim(txtSN.Text)
        EnableButtons()
    End Sub

    Private Sub txtPIN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPIN.TextChanged
        txtPIN.Text = Trim(txtPIN.Text)
        EnableButtons()
    End Sub

    Private Sub FormMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Snaps the form back to a minimum of 640 by 480 whenever a resize goes below that size.
        If Me.Width < 640 Then
            Me.Width = 640
        End If
        If Me.Height < 480 Then
            Me.Height = 480
        End If
    End Sub

    Private Sub btnLicAutoDemo_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles btnLicAutoDemo.Click
        Dim K1 As String = ""
        Dim K2 As String = ""
        ' Empty serial and PIN with True request demo keys; the boxes' TextChanged handlers then
        ' update the buttons through EnableButtons.
        GetActivationKeys("", "", True, K1, K2)
        txtLicDemoK1.Text = K1
        txtLicDemoK2.Text = K2
        ' PerformClick has no effect while the button is disabled, so activation only happens when
        ' both returned keys are non-empty.
        btnLicManualDemo.PerformClick()
    End Sub

    Private Sub btnLicManualDemo_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles btnLicManualDemo.Click
        DoActivation(txtLicDemoK1.Text, txtLicDemoK2.Text)
    End Sub

    Private Sub EnableToolbar()


        ' Each button below follows the server's actual state, not the last button pressed.
        Dim isRunning As Boolean = IsServerRunning()

        btnStart.Enabled = Not isRunning
        btnStop.Enabled = isRunning
        btnBrowseServer.Enabled = isRunning

        ' Only one of Install and Uninstall is enabled at a time, chosen by whether the server is
        ' already a service.
        If IsService() Then
            btnServiceUninstall.Enabled = True
            btnServiceInstall.Enabled = False
        Else
            btnServiceInstall.Enabled = True
            btnServiceUninstall.Enabled = False
        End If

    End Sub


    Private Sub btnStart_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles btnStart.Click

        ' Mid from position 3 drops the two-character prefix, and the string comparison then needs
        ' the rest to fall between "0050000" and "0059999". For example, "CP0051234" passes and
        ' "CP0060000" shows the licence message.
        If (Mid(CurrentSSN, 3) < "0050000") Or (Mid(CurrentSSN, 3) > "0059999") Then
            MsgBox(GetMsg(Me.Name, "msgNeedLicense"), MsgBoxStyle.Information, MessageTitle)
            Exit Sub
        End If

        ' Buttons are disabled at once so they cannot be clicked twice; the next timer tick resets
        ' them from IsServerRunning.
        btnStart.Enabled = False
        btnBrowseServer.Enabled = False
        StartServer()

    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnStop.Click

        btnStop.Enabled = False
        btnBrowseServer.Enabled = False
        ' The wait cursor stays on until StopServer returns, then the default cursor comes back.
        Cursor = Cursors.WaitCursor
        StopServer()
        Cursor = Cursors.Default

    End Sub

    Private Sub TimerStatus_Tick(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles TimerStatus.Tick
        EnableToolbar()
        ' Start enabled means the server is not running, so both grids are emptied instead of
        ' showing old data.
        If btnStart.Enabled Then
            GridConnections.Rows.Clear()
            GridStats.Rows.Clear()
        Else

            ' These Static dates persist between ticks. The 1970 starting value makes the first
            ' tick after launch read each file.
            Static LastConnectionsChange As Date = DateSerial(1970, 1, 1)
            Static LastStatsChange As Date = DateSerial(1970, 1, 1)
            Dim FileName As String
            Dim FileTime As Date
            FileName = HomeFolder + "\data\connections.txt"
            If My.Computer.FileSystem.FileExists(FileName) Then
                Try
                    FileTime = FileDateTime(FileName)
                    If FileTime <> LastConnectionsChange Then
                        Dim Ret As String = GetFile(FileName)
                        ' Remove CR's
                        Ret = Ret.Replace(vbCr, "")
                        Dim Lines() As String = Ret.Split(vbLf)
                        Dim lc As Integer = Lines.Length - 1
                        Dim rowNum As Integer = 0
                        With GridConnections
                            .SuspendLayout()
                            If lc <= 1 Then
                                .Rows.Clear()
                            Else
                                For li As Integer = 1 To lc
                                    If Lines(li) <> "" Then
                                        Dim Items() As String = Lines(li).Split(vbTab)
                                        ' Existing rows are overwritten in place rather than
                                        ' rebuilt. Cells past the last tab-separated item keep
                                        ' their earlier values.
                                        If rowNum < .Rows.Count Then
                                            'Change existing row
                                            For ii = 0 To Items.GetUpperBound(0)
                                                ' More items than grid columns throws here, and the
                                                ' empty Catch ends the update with the rows filled
                                                ' so far.
                                                .Rows(rowNum).Cells(ii).Value = Items(ii)
                                            Next
                                        Else
                                            'Add new row to grid
                                            Dim NewRow As New DataGridViewRow
                                            NewRow.CreateCells(GridConnections)
                                            For ii = 0 To Items.GetUpperBound(0)
                                                NewRow.Cells(ii).Value = Items(ii)
                                            Next
                                            .Rows.Add(NewRow)
                                        End If
                                        rowNum = rowNum + 1
                                    End If
                                Next
                                ' Removes leftover rows when the file now has fewer non-empty
                                ' lines than the grid.
                                Do While .Rows.Count > rowNum
                                    .Rows.RemoveAt(.Rows.Count - 1)
                                Loop
                            End If
                            .ResumeLayout()
                        End With
                        LastConnectionsChange = FileTime
                    End If
                Catch ex As Exception
                End Try
            End If
            ' Same steps as for connections, with their own timestamp tracked in LastStatsChange.
            FileName = HomeFolder + "\data\stats.txt"
            If My.Computer.FileSystem.FileExists(FileName) Then
                Try
                    FileTime = FileDateTime(FileName)
                    If FileTime <> LastStatsChange Then
                        Dim Ret As String = GetFile(FileName)
                        ' Remove CR's
                        Ret = Ret.Replace(vbCr, "")
                        Dim Lines() As String = Ret.Split(vbLf)
                        Dim lc As Integer = Lines.Length - 1
                        Dim rowNum As Integer = 0
                        With GridStats
                            .SuspendLayout()
                            ' lc follows the same rule as for connections: one data line with no
                            ' final newline clears the grid.
                            If lc <= 1 Then
                                .Rows.Clear()
                            Else
                                For li As Integer = 1 To lc
                                    If Lines(li) <> "" Then
                                        Dim Items() As String = Lines(li).Split(vbTab)
                                        If rowNum < .Rows.Count Then
                                            'Change existing row
                                            For ii = 0 To Items.GetUpperBound(0)
                                                .Rows(rowNum).Cells(ii).Value = Items(ii)
                                            Next
                                        Else
                                            'Add new row to grid
                                            Dim NewRow As New DataGridViewRow
                                            NewRow.CreateCells(GridStats)
                                            For ii = 0 To Items.GetUpperBound(0)
                                                NewRow.Cells(ii).Value = Items(ii)
                                            Next
                                            .Rows.Add(NewRow)
                                        End If
                                        rowNum = rowNum + 1
                                    End If
                                Next
                                Do While .Rows.Count > rowNum
                                    .Rows.RemoveAt(.Rows.Count - 1)
                                Loop
                            End If
                            .ResumeLayout()
                        End With
                        ' Stored only after the grid update finishes, so a failed update is
                        ' retried on the next tick.
                        LastStatsChange = FileTime
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    Private Sub FormMain_Load(ByVal sender As Object, _
                              ByVal e As System.EventArgs) Handles MyBase.Load
        RestoreWindow(Me)
        LoadCaptions(Me, Me.Name)
        ' The title shows HomeFolder, the folder that holds the INI, data files and manual.
        Text = Text + " (" + HomeFolder + ")"
        ' Splitters start at half the status tab's height and one third of the licence tab's
        ' width.
        SplitterStatus.SplitterDistance = CInt(tabStatus.Height / 2)
        SplitterLicense.SplitterDistance = CInt(tabLicense.Width / 3)
        ' Toolbar buttons start disabled, and the EnableToolbar call at the end sets them from the
        ' real server and service state.
        btnStart.Enabled = False
        btnStop.Enabled = False
        btnServiceInstall.Enabled = False
        btnServiceUninstall.Enabled = False
        ' Disabled until the first activation reads the INI values; from then on it shows unsaved edits.
        btnSaveConfig.Enabled = False
        Dim tmpSystemID As String = ""
        Dim tmpMachineClass As String = ""
        ' GetSystemID returns both values through ByRef arguments, shown read-only as identifiers
        ' for licensing.
        GetSystemID(tmpSystemID, tmpMachineClass)
        txtSystemID.Text = tmpSystemID
        txtMachineClass.Text = tmpMachineClass

        EnableToolbar()

    End Sub

    Private Sub btnSaveConfig_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles btnSaveConfig.Click
        WriteINI(HomeFolder + "\cp10s.ini", "service", "port", txtClientPort.Text)
        ' IIf stores secure as "1" or "0", the same values that FormMain_Activated and
        ' INIEditorExit test for.
        WriteINI(HomeFolder + "\cp10s.ini", "service", "secure", IIf(chkClientSecure.Checked, "1", "0"))
        WriteINI(HomeFolder + "\cp10s.ini", "httpd", "port", txtHttpdPort.Text)
        WriteINI(HomeFolder + "\cp10s.ini", "httpd", "secure", IIf(chkHttpdSecure.Checked, "1", "0"))
        MsgBox(GetMsg("FormMain", "msgSaveConfig"), MsgBoxStyle.Information, MessageTitle)
        ' Clears the unsaved-edits flag; a later edit or toggle sets it again.
        btnSaveConfig.Enabled = False
    End Sub

    Private Sub btnBrowseServer_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btnBrowseServer.Click
        ' Defaults apply when a key is missing: port 8284, not secure, no bind address.
        Dim port As String = ReadINI(HomeFolder + "\cp10s.ini", "httpd", "port", "8284")
        Dim secure As String = ReadINI(HomeFolder + "\cp10s.ini", "httpd", "secure", "0")
        Dim bindto As String = ReadINI(HomeFolder + "\cp10s.ini", "httpd", "bindto", "")
        Dim URL As String = ""

        URL = IIf((secure <> "1"), "http://", "https://")

        If bindto > "" Then
            URL = URL + bindto + ":" + port
        Else
            URL = URL + "127.0.0.1:" + port
        End If

        ' The URL is passed to the shell, which opens it in the default browser.
        Process.Start(URL)

    End Sub

    Private Sub txtHttpdPort_TextChanged(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) Handles txtHttpdPort.TextChanged

        ' Any value that passes IsNumeric is compared as a Double, so 2000.5 is accepted as well
        ' as whole numbers.
        If IsNumeric(txtHttpdPort.Text) Then
            ' Accepts 1025 to 65535; any other value disables Save.
            If (CDbl(txtHttpdPort.Text) > 1024) And (CDbl(txtHttpdPort.Text) < 65536) Then
                btnSaveConfig.Enabled = True
            Else
                btnSaveConfig.Enabled = False
            End If
        Else
            btnSaveConfig.Enabled = False
        End If


    End Sub

    Private Sub chkHttpdSecure_CheckedChanged(ByVal sender As Object, _
                                              ByVal e As System.EventArgs) Handles chkHttpdSecure.CheckedChanged
        ' Any toggle counts as an unsaved edit, whatever the port boxes contain.
        btnSaveConfig.Enabled = True
    End Sub

    Private Sub linkServerINI_LinkClicked(ByVal sender As System.Object, _
                                          ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkServerINI.LinkClicked
        ' Opens the INI in the program associated with its file type and keeps the process so its
        ' exit can be detected.
        INIEditor = Process.Start(HomeFolder + "\cp10s.ini")
        AddHandler INIEditor.Exited, AddressOf INIEditorExit
        ' Exited is raised on the form's thread, which owns the boxes that the handler sets.
        INIEditor.SynchronizingObject = Me
        ' Set after the handler is attached, so Exited can be raised once the editor closes.
        INIEditor.EnableRaisingEvents = True
    End Sub

    ''' <summary>
    ''' Reloads both sections after the external editor closes, since that editor may have changed
    ''' the file on disk.
    ''' </summary>
    Private Sub INIEditorExit(ByVal source As Object, _
                              ByVal e As System.EventArgs)

        txtHttpdPort.Text = ReadINI(HomeFolder + "\cp10s.ini", "httpd", "port")
        If ReadINI(HomeFolder + "\cp10s.ini", "httpd", "secure") = "1" Then
            chkHttpdSecure.Checked = True
        Else
            chkHttpdSecure.Checked = False
        End If

        txtClientPort.Text = ReadINI(HomeFolder + "\cp10s.ini", "service", "port")
        If ReadINI(HomeFolder + "\cp10s.ini", "service", "secure") = "1" Then
            chkClientSecure.Checked = True
        Else
            chkClientSecure.Checked = False
        End If


        ' The assignments above fire the change handlers that enable Save, so the flag is cleared
        ' to match the file.
        btnSaveConfig.Enabled = False

    End Sub

    Private Sub btnLicPerm_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btnLicPerm.Click
        Dim K1 As String = ""
        Dim K2 As String = ""
        Dim K3 As String = ""

        ' False asks for permanent keys for the serial and PIN; an empty K1 means none were
        ' produced, so nothing else runs.
        GetActivationKeys(txtSN.Text, txtPIN.Text, False, K1, K2)
        If K1 = "" Then
            Exit Sub
        End If
        txtLicLiveK1.Text = K1
        txtLicLiveK2.Text = K2
        Dim LicInstalled As String = ""
        Dim LicActivated As String = ""
        Dim LicSN As String = ""
        ' Only K3 is used. Filling the third box lets EnableButtons enable btnLicLiveManual before
        ' PerformClick.
        ReadLicFile(LicInstalled, LicActivated, LicSN, K3)
        txtLicLiveK3.Text = K3
        btnLicLiveManual.PerformClick()
        ' Shown after the click attempt, whether or not PerformClick actually activated.
        MsgBox(GetMsg(Me.Name, "msgActivated"), MsgBoxStyle.Information, MessageTitle)

    End Sub

    Private Sub btnLicTemp_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btnLicTemp.Click
        Dim K1 As String = ""
        Dim K2 As String = ""
        Dim K3 As String = ""

        ' True requests temporary keys. There is no empty-K1 check here; an empty key leaves
        ' btnLicLiveManual disabled, so PerformClick does nothing.
        GetActivationKeys(txtSN.Text, txtPIN.Text, True, K1, K2)
        txtLicLiveK1.Text = K1
        txtLicLiveK2.Text = K2
        Dim LicInstalled As String = ""
        Dim LicActivated As String = ""
        Dim LicSN As String = ""
        ReadLicFile(LicInstalled, LicActivated, LicSN, K3)
        txtLicLiveK3.Text = K3
        btnLicLiveManual.PerformClick()
    End Sub

    Private Sub btnLicLiveManual_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles btnLicLiveManual.Click
        ' Only K1 and K2 are passed; K3 only decides whether this button is enabled.
        DoActivation(txtLicLiveK1.Text, txtLicLiveK2.Text)
    End Sub

    Private Sub btnServiceInstall_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles btnServiceInstall.Click

        ' Same licence range check as btnStart_Click.
        If (Mid(CurrentSSN, 3) < "0050000") Or (Mid(CurrentSSN, 3) > "0059999") Then
            MsgBox(GetMsg(Me.Name, "msgNeedLicense"), MsgBoxStyle.Information, MessageTitle)
            Exit Sub
        End If


        Dim dlg As FormSvcInstall
        ' Uses the form's default instance. After Dispose, the next use of FormSvcInstall gets a
        ' new form with empty fields.
        dlg = FormSvcInstall
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Choosing the system account clears the login and password, so InstallService
            ' receives empty strings.
            If dlg.chkSystemAccount.Checked Then
                dlg.txtLogin.Text = ""
                dlg.txtPassword.Text = ""
            End If
            Cursor = Cursors.WaitCursor
            InstallService(dlg.txtLogin.Text, dlg.txtPassword.Text)
            Cursor = Cursors.Default
        End If
        dlg.Dispose()
        dlg = Nothing

    End Sub

    Private Sub btnServiceUninstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServiceUninstall.Click

        ' When ArgExists finds /Force, the confirmation prompt is skipped and the service is
        ' removed at once.
        If Not ArgExists("/Force") Then
            If MsgBox(GetMsg(Me.Name, "msgConfirmUninstall"), _
                      MsgBoxStyle.YesNo, _
                      QuestionTitle) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        Cursor = Cursors.WaitCursor
        UninstallService()
        Cursor = Cursors.Default

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' Opens the main-window topic inside the compiled help file named by HelpFile.
        Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "/Main_Window.htm")
    End Sub

    Private Sub btnManual_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnManual.Click

        ' Opens the PDF manual in the viewer associated with its file type.
        Process.Start(HomeFolder + "\cp10s.pdf")

    End Sub

    Private Sub txtClientPort_TextChanged(ByVal sender As Object, _
                                          ByVal e As System.EventArgs) Handles txtClientPort.TextChanged

        If IsNumeric(txtClientPort.Text) Then
            ' Uses the same 1025 to 65535 rule as the httpd port; any other value disables Save.
            If (CDbl(txtClientPort.Text) > 1024) And (CDbl(txtClientPort.Text) < 65536) Then
                btnSaveConfig.Enabled = True
            Else
                btnSaveConfig.Enabled = False
            End If
        Else
            btnSaveConfig.Enabled = False
        End If

    End Sub

    Private Sub chkClientSecure_CheckedChanged(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) Handles chkClientSecure.CheckedChanged
        ' Like the httpd checkbox, any toggle marks the settings unsaved.
        btnSaveConfig.Enabled = True
    End Sub


    Private Sub Toolbar_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar.ItemClicked

    End Sub
End Class
