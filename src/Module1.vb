Option Explicit On
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Module Module1

    ''' <summary>
    ''' Double-quote character, used to wrap command-line arguments so that a value containing
    ''' spaces stays one argument.
    ''' </summary>
    Public Const QUOTE As Char = Chr(34)
    Public WebStream As System.IO.Stream      'web form stream
    ''' <summary>
    ''' Set from the serial line that GetSystemID parses or the ssn line that DoActivation reads.
    ''' Whichever of those runs last decides the value.
    ''' </summary>
    Public CurrentSSN As String
    ''' <summary>
    ''' Registry key under which window geometry and named settings are stored. Main sets it before
    ''' any form opens, and PutSetting, GetSetting, SaveWindow and RestoreWindow all build their key
    ''' paths from it.
    ''' </summary>
    Public SettingsKeyRoot As String
    Public Language As String
    ''' <summary>
    ''' Message catalogue paths read by GetMsg: MsgsFile is tried first and EngMsgsFile is the
    ''' fallback. With Language fixed to "eng" in Main, both point at the same file.
    ''' </summary>
    Public MsgsFile As String
    Public EngMsgsFile As String
    Public MessageTitle As String
    Public QuestionTitle As String
    Public ErrorTitle As String
    Public HelpFile As String
    Public MyProcessID As Integer
    Public HomeFolder As String
    Public RuntimeFolder As String
    Public TempFolder As String
    Public UserDataPath As String
    Public LocalINI As String
    Public ComSpec As String
    ''' <summary>
    ''' Name used with net start and net stop and as the key under the Services registry branch;
    ''' SERVICEDESC is passed as its description when installing.
    ''' </summary>
    Public Const SERVICENAME As String = "CirrusPrint_1.0_Server"
    Public Const SERVICEDESC As String = "CirrusPrint 1.0 Server"

    ''' <summary>
    ''' Fills the folder globals. Main calls it first because every path built later (message files,
    ''' config, runtime tools, temp files) starts from these values.
    ''' </summary>
    Public Sub Initialize()
        HomeFolder = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        RuntimeFolder = HomeFolder & "\rt"
        ' GetTempPath returns the folder with a trailing backslash, which is why the temp-file
        ' names built elsewhere append the process ID with no separator.
        TempFolder = Path.GetTempPath()
        ' The per-user application data folder is created if it does not exist yet, so the PutFile
        ' calls in Main can write into it.
        UserDataPath = Application.UserAppDataPath
        ' Path of the command interpreter. Tools are launched through it with "/c" so that the <
        ' and > redirections work, which Shell alone does not interpret.
        ComSpec = Environment.GetEnvironmentVariable("ComSpec")
    End Sub

    ' parent of a registry key path: DirName("HKEY_CURRENT_USER\Software\a\b") gives "HKEY_CURRENT_USER\Software\a"
    Public Function DirName(ByVal keypath As String) As String
        ' Cuts at the last backslash. The path must contain one: without it InStrRev returns 0,
        ' Left is asked for -1 characters, and it throws.
        Return Left(keypath, InStrRev(keypath, "\") - 1)
    End Function

    ''' <summary>
    ''' Unicode declaration of the Win32 GetShortPathNameW. bufferSize is passed as the
    ''' StringBuilder capacity in characters.
    ''' </summary>
    Public Declare Unicode Function APIGetShortPathName Lib "kernel32.dll" Alias "GetShortPathNameW" (ByVal longPath As String, _
        <MarshalAs(UnmanagedType.LPTStr)> ByVal ShortPath As System.Text.StringBuilder, _
        <MarshalAs(UnmanagedType.U4)> ByVal bufferSize As Integer) As Integer

    ''' <summary>
    ''' Converts a path to its short form so that it can be placed unquoted on a cmd command line.
    ''' The API only resolves paths that exist, which is why callers create their temp file before
    ''' calling this. The API's return value is not checked.
    ''' </summary>
    Public Function GetShortPathname(ByVal longname As String) As String
        Dim sb As New System.Text.StringBuilder(1024)
        APIGetShortPathName(longname, sb, sb.Capacity)
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Code page 1252 maps each byte to one character, so GetFile and PutFile move message and INI
    ''' files between bytes and strings one to one.
    ''' </summary>
    Public isoLatin1 As Encoding = System.Text.Encoding.GetEncoding(1252)
    ''' <summary>
    ''' Set by the "debug" switch; it turns on message boxes that trace the licensing tool calls.
    ''' </summary>
    Public debugmode As Boolean = False

    Sub Main()

        Initialize()
        ' The per-user application registry key ends in the product version under the company and
        ' product keys. DirName drops that last segment, so settings are kept per product rather
        ' than per version.
        SettingsKeyRoot = DirName(Application.UserAppDataRegistry.Name)
        Language = "eng"

        MsgsFile = UserDataPath & "\msgs." & Language & ".ini"
        EngMsgsFile = UserDataPath & "\msgs.eng.ini"
        LocalINI = UserDataPath & "\config.ini"

        ' Both catalogue files are rewritten from the embedded English resource on every start, so
        ' edits made to them on disk do not survive a restart.
        PutFile(MsgsFile, My.Resources.msgs_eng)
        PutFile(EngMsgsFile, My.Resources.msgs_eng)

        ' The titles are read only after the catalogue has been written, because GetMsg reads from
        ' those files.
        MessageTitle = GetMsg("Main", "MessageTitle")
        QuestionTitle = GetMsg("Main", "QuestionTitle")
        ErrorTitle = GetMsg("Main", "ErrorTitle")

        HelpFile = HomeFolder & "\cp10s_win.chm"

        ReadSettings()
        My.User.InitializeWithWindowsUser()

        Dim msg As String

        ' Checked before the command switches, so "-debug" combined with "-start" or "-install"
        ' also traces the licensing calls those paths reach through RunProgram.
        If ArgExists("debug") Then
            debugmode = True
        End If
        ' Only the first matching switch in this chain runs; "-restart" stops and then starts.
        ' These branches never call Application.Run, so Main returns after the action.
        If ArgExists("stop") Then
            StopServer()
            System.Windows.Forms.Application.Exit()
        ElseIf ArgExists("start") Then
            StartServer()
            System.Windows.Forms.Application.Exit()
        ElseIf ArgExists("restart") Then
            StopServer()
            StartServer()
            System.Windows.Forms.Application.Exit()
        ElseIf ArgExists("install") Then
            ' Credentials come from the values after "-login" and "-password". InstallService adds
            ' them to the service command only when both are non-empty.
            InstallService(ArgValue("login"), ArgValue("password"))
            System.Windows.Forms.Application.Exit()
        ElseIf ArgExists("uninstall") Then
            UninstallService()
            System.Windows.Forms.Application.Exit()
        Else
            ' GetServicePath returns HomeFolder when no service is registered, so this warning
            ' appears only when a registered service points at another folder. The comparison
            ' ignores case, and the form still opens after the warning.
            If GetServicePath().ToLower <> HomeFolder.ToLower Then

                ' "@name" and "@path" are placeholders in the catalogue text, replaced here.
                msg = GetMsg("FormMain", "msgConflict")
                msg = Replace(msg, "@name", SERVICEDESC)
                msg = Replace(msg, "@path", GetServicePath)
                MsgBox(msg, MsgBoxStyle.Exclamation, ErrorTitle)

            End If
            Application.Run(FormMain)
        End If

    End Sub

    ''' <summary>
    ''' Accepts the name with or without a leading "-" or "/" and matches an argument equal to
    ''' "-name" or "/name", ignoring case. Example: ArgExists("/Stop") is True for the argument
    ''' "-stop" but False for "-stopnow".
    ''' </summary>
    Public Function ArgExists(ByVal argname As String) As Boolean

        If InStr("-/", Left(argname, 1)) > 0 Then
            argname = Mid(argname, 2)
        End If
        argname = LCase(argname)

        For Each arg As String In My.Application.CommandLineArgs
            If LCase(arg) = "-" & argname Then Return True
            If LCase(arg) = "/" & argname Then Return True
        Next
        Return False

    End Function

    ''' <summary>
    ''' Returns the argument that follows the matching switch: "-login svcuser" gives "svcuser" for
    ''' ArgValue("login"). The loop stops one short of the end, so a switch given as the last
    ''' argument yields "". A missing switch, or fewer than two arguments, also yields "".
    ''' </summary>
    Public Function ArgValue(ByVal argname As String) As String

        Dim arg As String
        Dim i As Integer

        If My.Application.CommandLineArgs.Count < 2 Then Return ""

        If InStr("-/", Left(argname, 1)) > 0 Then
            argname = Mid(argname, 2)
        End If
        argname = LCase(argname)

        For i = 0 To My.Application.CommandLineArgs.Count - 2
            arg = My.Application.CommandLineArgs.Item(i)
            If LCase(arg) = "-" & argname Or LCase(arg) = "/" & argname Then
                Return My.Application.CommandLineArgs.Item(i + 1)
            End If
        Next
        Return ""

    End Function

    ' extract something from a text string, typically a line in a config file
    ' text - text to extract from, itemname - receives the element found, dlm - delimiter to extract until
    ' WithQuotes - True to preserve the value in quotes if it is quoted, False to dequote it
    ' typical call: NextElement("create abc.txt", word, " ")
    ' each call will remove the element found from the text string

    Public Sub NextElement(ByRef Text As String, ByRef itemname As String, ByVal dlm As String, Optional ByVal WithQuotes As Boolean = False)

        Dim ch As String
        Dim Quoted As Boolean
        Dim BraceQuoted As Boolean

        ' The literal escapes "\t" and "\n" are turned into a real tab and CR-LF across the whole
        ' remaining text on every call, before scanning starts.
        itemname = ""
        Quoted = False
        BraceQuoted = False
        Text = Replace(Text, "\t", vbTab)
        Text = Replace(Text, "\n", vbCrLf)

        ' With no delimiter the text is normalised first: tabs become spaces, runs of spaces
        ' collapse to one, the ends are trimmed, and a single space becomes the delimiter. Words
        ' separated by any whitespace then come out one per call.
        If dlm = "" Then
            Text = Replace(Text, vbTab, " ")
            While InStr(Text, "  ") > 0
                Text = Replace(Text, "  ", " ")
            End While
            Text = Trim(Text)
            dlm = " "
        End If

        ' Brace mode is entered only when the element starts with "{". Delimiters and quotes
        ' inside are kept until the first "}", which is also kept, so "{a b} c" with dlm " "
        ' yields "{a b}" and leaves "c".
        If Left(Text, 1) = "{" Then BraceQuoted = True

        ' Each character is removed from Text as it is read, including the delimiter that ends the
        ' element, so the caller's Text holds only the rest. Example: "copy ""a b.txt"" c" with
        ' dlm " " gives "copy". The next call gives "a b.txt" with the quotes dropped and leaves
        ' Text as "c".
        Do While Text > ""

            ch = Left(Text, 1)
            Text = Mid(Text, 2)

            Select Case ch
                ' This case is tested before the quote case, so a delimiter outside quotes or
                ' braces ends the element, while inside them it is kept as an ordinary character.
                ' A multi-character dlm never equals a single character, so then the whole text is
                ' consumed.
                Case dlm
                    If Not Quoted And Not BraceQuoted Then
                        Exit Do
                    Else
                        itemname &= ch
                    End If
                ' Quotes toggle quoting only outside brace mode. They are copied into the result
                ' only when WithQuotes is True.
                Case QUOTE
                    If Not BraceQuoted Then
                        Quoted = Not Quoted
                    End If
                    If WithQuotes Then itemname = itemname & ch
                Case "}"
                    If BraceQuoted Then
                        BraceQuoted = False
                    End If
                    itemname = itemname & ch
                Case Else
                    itemname = itemname & ch
            End Select
        Loop

        ' Spaces around the element are trimmed: "a , b" with dlm "," gives "a" and leaves " b". A
        ' text with no delimiter returns all of it and leaves Text empty.
        itemname = Trim(itemname)

    End Sub

    ''' <summary>
    ''' Looks the key up in MsgsFile, then falls back to EngMsgsFile, then to defval. An entry that
    ''' is present but empty counts as missing.
    ''' </summary>
    Public Function GetMsg(ByVal section As String, ByVal name As String, Optional ByVal defval As String = "") As String

        Dim msg As String

        msg = ReadINI(MsgsFile, section, name)
        If msg = "" Then
            msg = ReadINI(EngMsgsFile, section, name)
        End If
        If msg = "" Then msg = defval
        Return msg

    End Function

    ''' <summary>
    ''' Single-file cache shared by ReadINI and WriteINI: the text of the last file read and its
    ''' last-write time. Reading another file replaces it, so alternating between two files rereads
    ''' each one every time.
    ''' </summary>
    Private srcfile As String    'source file
    Private srctext As String    'source text cache
    Private srctime As Date      'source file's time when cached
    ''' <summary>
    ''' Finds "[section]" case-sensitively, then the first line in that section that begins with
    ''' "name=", ignoring case. Leading spaces, or a space before "=", prevent a match. The value
    ''' has \n, \r and \\ turned back into LF, CR and a backslash, reversing WriteINI's escaping. An
    ''' empty name returns the section body without its header line, and a missing section or key
    ''' gives defval. Example: a "[Main]" header followed by "MessageTitle=Info" returns "Info" for
    ''' ("Main", "MessageTitle").
    ''' </summary>
    Public Function ReadINI(ByVal filename As String, ByVal section As String, ByVal name As String, Optional ByVal defval As String = "") As String

        Dim pos As Integer
        Dim content As String
        Dim value As String
        Dim list() As String
        Dim line As String
        Dim i As Integer
        Dim filetime As Date

        If File.Exists(filename) Then
            filetime = File.GetLastWriteTime(filename)
            ' The file is reread only when its name or last-write time differs from the cache;
            ' otherwise the cached text is reused. A CR-LF is prefixed so that a section at the
            ' very start of the file is found by the same search as the others.
            If srcfile <> filename Or srctime <> filetime Then
                content = vbCrLf & GetFile(filename)
            Else
                content = srctext
            End If
            srcfile = filename
            srctext = content
            srctime = filetime
        Else
            content = vbCrLf & filename
            srcfile = ""
            srctext = ""
        End If

        value = ""

        pos = InStr(content, vbCrLf & "[" & section & "]")
        If pos > 0 Then
            ' pos points at the CR before "[", so skipping two characters starts the slice at the
            ' header. The slice then ends after the CR-LF that precedes the next header, which
            ' keeps later sections out of the key search.
            value = Mid(content, pos + 2)
            pos = InStr(value, vbCrLf & "[")
            If pos > 0 Then
                value = Left(value, pos + 1)
            End If
        Else
            Return defval
        End If

        If name > "" Then
            list = Split(value, vbCrLf)
            If list.Length > 0 Then
                ' Starts at 1 because element 0 is the "[section]" header line; the first matching
                ' line wins.
                For i = 1 To list.Length - 1
                    line = list(i)
                    If InStr(LCase(line), LCase(name) & "=") <> 1 Then
                        Continue For
                    End If
                    ' Everything after the first "=" is the value, so values may themselves
                    ' contain "=".
                    value = Mid(line, InStr(line, "=") + 1)
                    value = Replace(value, "\n", vbLf)
                    value = Replace(value, "\r", vbCr)
                    value = Replace(value, "\\", "\")
                    Return value
                Next
            End If
            Return defval
        Else
            ' Drops the header line. The body keeps its trailing CR-LF when another section
            ' follows.
            value = Mid(value, InStr(value, vbCrLf) + 2)
            Return value
        End If

    End Function

    ''' <summary>
    ''' Rewrites one key, or the whole section body when name is empty. It splits the file into the
    ''' text before the section, the section itself and the text after it, then joins them back. A
    ''' missing file reads as "" and a missing section is appended at the end, so both are created
    ''' on demand. Existing keys are matched as in ReadINI and rewritten with the caller's spelling
    ''' of the name.
    ''' </summary>
    Public Sub WriteINI(filename As String, section As String, name As String, value As String)

        Dim content As String
        Dim before As String
        Dim inside As String
        Dim after As String
        Dim list() As String
        Dim b As Boolean
        Dim line As String
        Dim p1 As String
        Dim p2 As String
        Dim i As Integer
        Dim pos As Integer

        ' The CR-LF prefix matches ReadINI's, so a section on the first line is found.
        content = vbCrLf & GetFile(filename)

        before = ""
        inside = ""
        after = ""

        pos = InStr(content, vbCrLf & "[" & section & "]")
        If pos > 0 Then
            ' before ends with the CR-LF in front of the header, inside starts at the header, and
            ' after starts at the next header. The pos+1 and pos+2 offsets step over the two
            ' line-break characters.
            before = Left(content, pos + 1)
            inside = Mid(content, pos + 2)
            pos = InStr(inside, vbCrLf & "[")
            If pos > 0 Then
                after = Mid(inside, pos + 2)
                inside = Left(inside, pos + 1)
            End If
        Else
            before = content
            inside = "[" & section & "]" & vbCrLf
        End If

        If name > "" Then
            list = Split(inside, vbCrLf)
            b = False
            p1 = ""
            p2 = ""
            ' Backslashes are escaped first; doing it after the CR and LF replacements would
            ' double the backslashes those replacements add. Example: "C:\a" & vbCrLf becomes
            ' "C:\\a\r\n".
            value = Replace(value, "\", "\\")
            value = Replace(value, vbCr, "\r")
            value = Replace(value, vbLf, "\n")
            If list.Length > 0 Then
                For i = 1 To list.Length - 1
                    line = list(i)
                    If InStr(LCase(line), LCase(name) & "=") <> 1 Then
                        Continue For
                    End If
                    list(i) = name & "=" & value
                    b = True
                    Exit For
                Next
            End If
            If Not b Then
                ' When no line matched, the array grows by one and the key is appended at the end
                ' of the section.
                ReDim Preserve list(list.Length)
                list(list.Length - 1) = name & "=" & value
            End If
            inside = Join(list, vbCrLf)
        Else
            ' With an empty name, the value becomes the whole section body after its header,
            ' replacing every key that was there.
            inside = "[" & section & "]" & vbCrLf & value
        End If

        ' Each part is stripped of line breaks at both ends and rejoined with a single CR-LF.
        ' Blank lines at section boundaries therefore collapse, and the file ends with exactly one
        ' CR-LF.
        content = TrimCRLF(TrimCRLF(before, 3) & vbCrLf & TrimCRLF(inside, 3) & vbCrLf & TrimCRLF(after, 3), 3) & vbCrLf
        PutFile(filename, content)
        ' the next ReadINI reads the file again, even within the file time's resolution
        srcfile = ""

    End Sub

    ''' <summary>
    ''' A missing file gives "" rather than an exception; WriteINI relies on that to create new
    ''' files.
    ''' </summary>
    Public Function GetFile(ByVal filename As String) As String

        If File.Exists(filename) Then
            Return isoLatin1.GetString(File.ReadAllBytes(filename))
        Else
            Return ""
        End If

    End Function

    Public Sub PutFile(ByVal filename As String, ByVal content As String)

        ' Overwrites the whole file, creating it if needed. Characters outside code page 1252
        ' cannot be stored as they are.
        File.WriteAllBytes(filename, isoLatin1.GetBytes(content))

    End Sub

    'remove crlf from start/end of string
    Public Function TrimCRLF(ByVal s As String, ByVal mode As Integer) As String
        Dim ch As String
        ' Mode 1 strips CR and LF from the start, mode 2 from the end, and mode 3 from both. Any
        ' other mode returns s unchanged, and an empty string ends both loops at once.
        If mode = 1 Or mode = 3 Then
            ch = Left(s, 1)
            While ch = vbCr Or ch = vbLf
                s = Mid(s, 2)
                ch = Left(s, 1)
            End While
        End If
        If mode = 2 Or mode = 3 Then
            ch = Right(s, 1)
            While ch = vbCr Or ch = vbLf
                s = Left(s, s.Length - 1)
                ch = Right(s, 1)
            End While
        End If
        Return s
    End Function

    ' form window settings

    Public Sub SaveWindow(ByRef f As Form, Optional ByVal subid As String = "")
        Dim k As Microsoft.Win32.RegistryKey
        Dim v As String
        Dim name As String
        Dim ctl As Control

        ' A subid lets one form keep several geometries: subid "2" on a form named FormMain uses
        ' the key "FormMain-2" under SettingsKeyRoot.
        If subid > "" Then subid = "-" & subid
        ' A minimized form is not saved, so its minimized position never becomes the restored
        ' geometry; the previously stored value is kept.
        If f.WindowState = FormWindowState.Minimized Then Exit Sub
        k = My.Computer.Registry.CurrentUser.CreateSubKey( _
                SettingsKeyRoot & "\" & f.Name & subid)
        ' Stored as "left,top,width,height,state", with the window state as its enum number; this
        ' is the format RestoreWindow splits.
        v = f.Left & "," & f.Top & "," & f.Width & "," & f.Height & "," & f.WindowState
        k.SetValue("window", v)
        For Each ctl In f.Controls
            name = LCase(ctl.GetType().Name)
        Next
        k.Close()
    End Sub

    ''' <summary>
    ''' Applies the geometry SaveWindow stored, then clamps it to the working area of the screen the
    ''' form is on. Afterwards it sets the icon and loads the catalogue captions for the form.
    ''' </summary>
    Public Sub RestoreWindow(ByRef f As Form, Optional ByVal subid As String = "")
        Dim k As Microsoft.Win32.RegistryKey
        Dim v As String
        Dim a() As String
        Dim th As Integer
        Dim tw As Integer
        Dim ex As Exception

        If subid > "" Then subid = "-" & subid
        ' CreateSubKey also creates the key on first use. A missing value comes back as Nothing,
        ' which compares equal to "" and selects the default.
        k = My.Computer.Registry.CurrentUser.CreateSubKey( _
            SettingsKeyRoot & "\" & f.Name & subid)
        v = k.GetValue("window")
        ' The default's last field, 1, is FormWindowState.Minimized, which the next step refuses
        ' to apply. A form with no saved value therefore keeps its current state, placed at
        ' 100,100 with a size of 640 by 480.
        If v = "" Then v = "100,100,640,480,1"
        tw = Screen.GetWorkingArea(f).Width
        th = Screen.GetWorkingArea(f).Height
        ' A stored value with fewer than five fields throws on the array index. The Catch swallows
        ' it, which skips the remaining positioning and ResumeLayout, but the icon and captions
        ' below are still set.
        Try
            f.SuspendLayout()
            a = Split(v, ",")
            With f
                .Left = Val(a(0))
                .Top = Val(a(1))
                .Width = Val(a(2))
                .Height = Val(a(3))
                ' Minimized is never restored, and a form that is already minimized is set back to
                ' Normal just below.
                If Val(a(4)) <> FormWindowState.Minimized Then
                    .WindowState = Val(a(4))
                End If
            End With
            If f.WindowState = FormWindowState.Minimized Then
                f.WindowState = FormWindowState.Normal
            End If
            ' Clamping example with a 1280-wide working area: a saved Left of 1000 and Width of
            ' 640 puts the centre at 1320, past the edge, so Left becomes 640 and the form sits
            ' flush right. Size is capped first, so the flush move cannot give a negative Left.
            f.Width = Math.Min(f.Width, tw)
            f.Height = Math.Min(f.Height, th)
            If f.Left < 0 Then f.Left = 0
            If f.Top < 0 Then f.Top = 0
            If (f.Left + f.Width / 2) > tw Then
                f.Left = tw - f.Width
            End If
            If (f.Top + f.Height / 2) > th Then
                f.Top = th - f.Height
            End If
            f.ResumeLayout()
        Catch ex
        End Try
        k.Close()
        f.Icon = My.Resources.cirrusprint
        LoadCaptions(f, f.Name)
    End Sub

    ''' <summary>
    ''' Walks a control tree and replaces Text, tool tips and column headers with catalogue entries
    ''' from the section named after the form, keyed by each element's Name. Keys with a "_tip"
    ''' suffix give tool tips. Elements without a name or without an entry keep their designer text.
    ''' </summary>
    Public Sub LoadCaptions(ByRef Container As Control, ByVal FormName As String)

        Dim msg As String
        Dim ctl As Control
        Dim toolTip As String
        Dim tsb As ToolStripButton
        Dim ts As ToolStrip
        Dim tsi As ToolStripItem
        Dim dtg As DataGridView
        Dim dtgc As DataGridViewColumn

        msg = ""
        toolTip = ""

        ' Unnamed containers are not looked up, but their children still are.
        If Container.Name > "" Then

            msg = GetMsg(FormName, Container.Name)
            If msg > "" Then Container.Text = msg

            toolTip = GetMsg(FormName, Container.Name & "_tip")
            If toolTip > "" Then
                If TypeName(Container).ToLower() = "toolstripbutton" Then
                    tsb = New ToolStripButton
                    tsb.ToolTipText = toolTip
                End If
            End If

        End If

        ' Children are handled recursively before the strip items and grid columns below, which
        ' are not in Controls and need their own loops.
        For Each ctl In Container.Controls
            LoadCaptions(ctl, FormName)
        Next

        Select Case TypeName(Container).ToLower()

            ' Items of tool, menu, status and context strips are components rather than controls,
            ' so they are read from Items. Only top-level items are visited, not drop-down
            ' entries.
            Case "toolstrip", "menustrip", "statusstrip", "contextmenustrip"
                ts = Container
                For Each tsi In ts.Items
                    If tsi.Name > "" Then
                        msg = GetMsg(FormName, tsi.Name)
                        toolTip = GetMsg(FormName, tsi.Name & "_tip")
                        If msg > "" Then tsi.Text = msg
                        If toolTip > "" Then
                            tsi.ToolTipText = toolTip
                        End If
                    End If
                Next

            ' Column headers use the column's Name as the key.
            Case "datagridview"

                dtg = Container
                For Each dtgc In dtg.Columns
                    If dtgc.Name > "" Then
                        msg = GetMsg(FormName, dtgc.Name)
                        If msg > "" Then dtgc.HeaderText = msg
                    End If
                Next

        End Select

    End Sub


    ' setting management

    Public Sub PutSetting(ByVal section As String, ByVal name As String, ByVal value As String)

        ' An empty section maps to "Defaults". Registry.SetValue takes a full key name starting
        ' with the hive, which SettingsKeyRoot supplies, and creates the key if needed.
        If section = "" Then section = "Defaults"
        Registry.SetValue(SettingsKeyRoot & "\" & section, name, value)

    End Sub

    Public Function GetSetting(ByVal section As String, ByVal name As String, Optional ByVal defval As String = "") As String
        Dim value As Object

        If section = "" Then section = "Defaults"
        ' Registry.GetValue returns defval when the value is missing but Nothing when the key
        ' itself is missing, hence the second fallback. Values come back as text through ToString.
        value = Registry.GetValue(SettingsKeyRoot & "\" & section, name, defval)
        If value Is Nothing Then value = defval
        Return value.ToString()
    End Function

    Public Sub ReadSettings()
        With My.Settings
        End With
    End Sub

    Public Sub WriteSettings()
        With My.Settings
        End With
    End Sub


    ''' <summary>
    ''' Runs the licensing tool's "-v" report into a temp file named after the process ID and reads
    ''' its "Exp: " line. The file is created before GetShortPathName because the API only shortens
    ''' existing paths. The short names keep spaces out of the unquoted cmd line.
    ''' </summary>
    Public Function IsRuntimeExpired() As Boolean

        Dim tempfile As String
        Dim content() As String
        Dim expire As String
        Dim pxpreg As String
        Dim today As String
        Dim i As Integer

        tempfile = TempFolder & Process.GetCurrentProcess.Id.ToString & ".tmp"
        pxpreg = RuntimeFolder & "\pxpreg.exe"

        today = Format(Now, "yyyy-MM-dd")
        File.Create(tempfile).Close()
        tempfile = GetShortPathname(tempfile)
        pxpreg = GetShortPathname(pxpreg)

        ' Input comes from NUL and output goes to the file. Shell waits for cmd to exit before the
        ' file is read.
        Shell(ComSpec & " /c " & pxpreg & " -v <NUL > " & tempfile, AppWinStyle.Hide, True)
        content = File.ReadAllLines(tempfile)

        ' Exp: 2012-02-17 (frozen: no high availability, disk characteristic)

        expire = "9999-99-99"
        ' The ten characters after the first "Exp: " are taken as the date. That value and today
        ' are both in yyyy-MM-dd form, so the string comparison below orders them like dates. With
        ' no such line, the "9999-99-99" default sorts after every date and the runtime counts as
        ' not expired.
        For i = content.GetLowerBound(0) To content.GetUpperBound(0)
            If InStr(content(i), "Exp: ") > 0 Then
                expire = Mid(content(i), InStr(content(i), "Exp: ") + 5)
                expire = Mid(expire, 1, 10)
                Exit For
            End If
        Next
        If debugmode Then
            MsgBox("expire=" & expire)
        End If
        Try
            Kill(tempfile)
        Catch ex As Exception
        End Try
        ' Expired only when the date is strictly before today, so the expiry day itself still
        ' passes.
        If expire < today Then Return True
        Return False

    End Function

    ''' <summary>
    ''' Uses the same report as IsRuntimeExpired, but returns True when any line contains "no key
    ''' information found" in any letter case.
    ''' </summary>
    Public Function NeverActivated() As Boolean

        Dim tempfile As String
        Dim content() As String
        Dim pxpreg As String
        Dim result As Boolean
        Dim i As Integer

        ' This helper and the other tool helpers reuse one temp path built from the process ID,
        ' each creating and deleting it in turn, so they must run one after another.
        tempfile = TempFolder & Process.GetCurrentProcess.Id.ToString & ".tmp"
        pxpreg = RuntimeFolder & "\pxpreg.exe"
        result = False

        File.Create(tempfile).Close()
        tempfile = GetShortPathname(tempfile)
        pxpreg = GetShortPathname(pxpreg)

        Shell(ComSpec & " /c " & pxpreg & " -v <NUL > " & tempfile, AppWinStyle.Hide, True)
        content = File.ReadAllLines(tempfile)

        For i = content.GetLowerBound(0) To content.GetUpperBound(0)
            If InStr(LCase(content(i)), "no key information found") > 0 Then
                result = True
            End If
        Next
        Try
            Kill(tempfile)
        Catch ex As Exception
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Fills systemid and machineclass from the tool's report and sets CurrentSSN as a side effect.
    ''' Before reading, it registers the tool when no key exists. When the runtime has expired, it
    ''' stops a running server instead and leaves both values as "".
    ''' </summary>
    Public Sub GetSystemID(ByRef systemid As String, ByRef machineclass As String)

        Dim tempfile As String
        Dim pxpreg As String
        Dim hfile As String
        Dim line As String
        Dim content() As String
        Dim sr As System.IO.StreamReader
        Dim n As Integer

        tempfile = TempFolder & Process.GetCurrentProcess.Id.ToString & ".tmp"
        pxpreg = RuntimeFolder & "\pxpreg.exe"
        File.Create(tempfile).Close()
        hfile = GetShortPathname(tempfile)
        pxpreg = GetShortPathname(pxpreg)

        systemid = ""
        machineclass = ""

        ' big booboo here
        ' make sure you specify <NUL >NUL, or the server will inherit 
        ' the open file handles from the desktop and hang around trying to control this machine

        If NeverActivated() Then
            ' Runs only when NeverActivated found no key; its output goes to NUL.
            Shell(ComSpec & " /c " & pxpreg & " -n CirrusPrint -i -d <NUL >NUL", AppWinStyle.Hide, True)
            If debugmode Then
                MsgBox("never activated")
            End If
        End If
        If IsRuntimeExpired() Then
            If debugmode Then
                MsgBox("runtime expired")
            End If
            If IsServerRunning() Then
                StopServer()
            End If
        Else
            If debugmode Then
                MsgBox(ComSpec & " /c " & pxpreg & " -v >" & hfile)
            End If
            ' hfile is the short name of the same temp file, so the File.Exists check below looks
            ' at what this command wrote. NeverActivated and IsRuntimeExpired have already created
            ' and deleted that path before this point.
            Shell(ComSpec & " /c " & pxpreg & " -v >" & hfile, AppWinStyle.Hide, True)
            If Not File.Exists(tempfile) Then
                If debugmode Then
                    MsgBox("failed to create " & tempfile)
                End If
            Else
                With My.Computer.FileSystem
                    sr = .OpenTextFileReader(tempfile, System.Text.Encoding.ASCII)
                    line = ""
                    Do While True
                        line = sr.ReadLine
                        If line Is Nothing Then
                            Exit Do
                        End If
                        If InStr(LCase(line), "system id:") > 0 Then
                            ' Takes the trimmed text after the first colon on the "system id:"
                            ' line.
                            systemid = Trim(Mid(line, InStr(line, ":") + 1))
                        End If
                        If InStr(LCase(line), "class:") > 0 Then
                            ' The class is formatted as three digits, so "class: 7" gives "007".
                            ' Val reads leading digits and gives 0 for non-numeric text.
                            machineclass = Format(Val(Trim(Mid(line, InStr(line, ":") + 1))), "000")
                        End If
                        ' The serial is the text after " serial " up to the first comma, padded to
                        ' seven digits and given a "CP" prefix: "... serial 1234, ..." gives
                        ' "CP0001234". The line must have a comma after the number, or the Mid
                        ' length becomes -1 and throws.
                        n = InStr(LCase(line), " serial ")
                        If n > 0 Then
                            CurrentSSN = Trim(Mid(line, n + 8))
                            CurrentSSN = Mid(CurrentSSN, 1, InStr(CurrentSSN, ",") - 1)
                            CurrentSSN = "CP" & Format(Val(CurrentSSN), "0000000")
                        End If
                    Loop
                    sr.Close()
                    Kill(tempfile)
                    If debugmode Then
                        MsgBox("current ssn=" & CurrentSSN & _
                            ", systemid=" & systemid & ", machineclass=" & machineclass)
                    End If
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Launches a program from the prog folder through the runtime executable and its runtime.ini.
    ''' If the runtime has expired, only a message is shown and nothing runs. With wait=True the
    ''' call blocks until the program exits.
    ''' </summary>
    Public Sub RunProgram(ByVal program As String, ByVal args() As String, Optional ByVal wait As Boolean = False)

        Dim prog_path As String
        Dim prog_args As String
        Dim pxprun As String
        Dim pxpini As String
        Dim i As Integer

        If IsRuntimeExpired() Then
            MsgBox(GetMsg("License", "msgExpired"), _
                    MsgBoxStyle.OkOnly, ErrorTitle)
        Else

            ' build the command line
            program = """" & HomeFolder & "\prog\" & program & """"
            pxprun = """" & RuntimeFolder & "\cp10srun.exe"""
            pxpini = """" & RuntimeFolder & "\runtime.ini" & """"
            ' For any programs and their parameters not in double-quotes, replace the quotes in the program parameters with backslash-quote.
            prog_args = pxprun & " " & pxpini & " " & program
            ' Arguments follow a "-arg" marker, each wrapped in quotes with embedded quotes
            ' escaped as \". Example: args {"a b", "x""y"} produce -arg "a b" "x\"y". With no
            ' arguments the marker is left out.
            If args.Length > 0 Then
                prog_args &= " -arg"
                For i = 0 To args.Length - 1
                    prog_args &= " " & QUOTE & Replace(args(i), QUOTE, "\" & QUOTE) & QUOTE
                Next
            End If

            ' ok, go!
            Shell(prog_args, AppWinStyle.Hide, wait)

        End If

    End Sub

    ''' <summary>
    ''' Asks the licensing web service for activation keys and records the result in the license
    ''' file. An empty serial requests a demo key. Otherwise serial and PIN are sent with either a
    ''' temporary flag, or a permanent flag plus this machine's system ID and class. ak1 and ak2 are
    ''' returned to the caller. A server "error:" line or any request failure is shown in a message
    ''' box, and the license file is left alone.
    ''' </summary>
    Public Sub GetActivationKeys(ByVal sn As String, ByVal pin As String, ByVal temp As Boolean, ByRef ak1 As String, ByRef ak2 As String)

        Dim url As String
        Dim req As System.Net.HttpWebRequest
        Dim resp As System.Net.HttpWebResponse
        Dim ssn As String
        Dim jul As String
        Dim std As String
        Dim systemid As String
        Dim machineclass As String
        Dim errmsg As String

        url = "http://licensing.example/lic/cp1.cgi?aa"
        systemid = ""
        machineclass = ""
        ak1 = ""
        ak2 = ""
        ssn = ""
        jul = ""
        std = ""
        errmsg = ""

        If sn = "" Then
            url = url & "&demokey=y"
        Else
            url = url & "&serial_no=" & System.Web.HttpUtility.UrlEncode(sn)
            url = url & "&pin=" & System.Web.HttpUtility.UrlEncode(pin)
            If temp Then
                url = url & "&temp=y"
            Else
                url = url & "&perm=y"
                ' GetSystemID can register the tool or stop the server as side effects, and it
                ' gives "" values when the runtime has expired.
                GetSystemID(systemid, machineclass)
                url = url & "&system_id=" & System.Web.HttpUtility.UrlEncode(systemid)
                url = url & "&class=" & System.Web.HttpUtility.UrlEncode(machineclass)
            End If
        End If

        req = System.Net.HttpWebRequest.Create(url)

        Try
            ' GetResponse throws for network failures and for HTTP error statuses; the Catch turns
            ' either into errmsg.
            resp = req.GetResponse()

            Dim ws As System.IO.Stream
            Dim enc As System.Text.Encoding
            Dim sr As StreamReader

            Dim content As String = ""
            ws = resp.GetResponseStream
            enc = System.Text.Encoding.ASCII
            sr = New StreamReader(ws, enc)
            Dim line As String = ""

            ' The reply is read as "tag: value" lines. Each line is tested against every tag, and
            ' the value is the trimmed text after the first colon, so a later line with the same
            ' tag overwrites an earlier one. "sn:" also matches inside "ssn:".
            Do While Not sr.EndOfStream
                line = sr.ReadLine()
                If InStr(LCase(line), "sn:") > 0 Then
                    ssn = Trim(Mid(line, InStr(line, ":") + 1))
                End If
                If InStr(LCase(line), "ak1:") > 0 Then
                    ak1 = Trim(Mid(line, InStr(line, ":") + 1))
                End If
                If InStr(LCase(line), "ak2:") > 0 Then
                    ak2 = Trim(Mid(line, InStr(line, ":") + 1))
                End If
                If InStr(LCase(line), "std:") > 0 Then
                    std = Trim(Mid(line, InStr(line, ":") + 1))
                End If
                If InStr(LCase(line), "jul:") > 0 Then
                    jul = Trim(Mid(line, InStr(line, ":") + 1))
                End If
                If InStr(LCase(line), "error:") > 0 Then
                    errmsg = Trim(Mid(line, InStr(line, ":") + 1))
                End If
            Loop
            sr.Close()
        Catch ex As Exception
            errmsg = ex.Message
        End Try

        If errmsg > "" Then

            MsgBox(errmsg, MsgBoxStyle.Exclamation, ErrorTitle)

        Else

            ' Both serial and PIN empty is the demo case, which stores no serial. WriteLicFile
            ' turns an empty jul or std into its defaults.
            If sn = "" And pin = "" Then
                WriteLicFile("", jul, std)
            Else
                WriteLicFile(ssn, jul, std)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Follows the same flow as GetActivationKeys, but makes the request by running cpaa.pv with
    ''' the temp file path, serial, PIN and "temp" or "perm". It then parses the "tag: value" lines
    ''' that program writes into that file.
    ''' </summary>
    Public Sub GetActivationKeysX(ByVal sn As String, ByVal pin As String, ByVal temp As Boolean, ByRef ak1 As String, ByRef ak2 As String)

        Dim tempfile As String
        Dim pxpreg As String
        Dim content() As String
        Dim ssn As String
        Dim jul As String
        Dim std As String
        Dim error_ As String
        Dim line As String
        Dim sr As System.IO.StreamReader

        tempfile = TempFolder & Process.GetCurrentProcess.Id.ToString & ".tmp"
        pxpreg = RuntimeFolder & "\pxpreg.exe"
        File.Create(tempfile).Close()
        tempfile = GetShortPathname(tempfile)
        pxpreg = GetShortPathname(pxpreg)

        ak1 = ""
        ak2 = ""
        ' trimmed key, not included in return
        ssn = ""
        jul = ""
        ' standard key
        std = ""
        error_ = ""

        ' RunProgram first calls IsRuntimeExpired, which creates and deletes this same process-ID
        ' temp file, so afterwards the file exists only if cpaa.pv wrote it. When the runtime has
        ' expired nothing runs, and the branch below is taken.
        RunProgram("cpaa.pv", {tempfile, sn, pin, IIf(temp, "temp", "perm")}, True)

        If Not File.Exists(tempfile) Then
            ' only occurs during setup when pxpreg.lic may not exist yet
            Shell(ComSpec & " /c " & pxpreg & " -n Cirrus i -d <NUL > " & tempfile, AppWinStyle.Hide, True)
            ' Repeats the same request after registering the tool.
            RunProgram("cpaa.pv", {tempfile, sn, pin, IIf(temp, "temp", "perm")}, True)
        End If

        With My.Computer.FileSystem
            sr = .OpenTextFileReader(tempfile, System.Text.Encoding.ASCII)
            line = ""
            Do While True
                line = sr.ReadLine
                If line Is Nothing Then
                    Exit Do
                End If
                If InStr(LCase(line), "sn:") > 0 Then
                    ssn = Trim(Mid(line, InStr(line, ":") + 1))
                End If
                If InStr(LCase(line), "ak1:") > 0 Then
                    ak1 = Trim(Mid(line, InStr(line, ":") + 1))
                End If
                If InStr(LCase(line), "ak2:") > 0 Then
                    ak2 = Trim(Mid(line, InStr(line, ":") + 1))
                End If
                If InStr(LCase(line), "std:") > 0 Then
                    std = Trim(Mid(line, InStr(line, ":") + 1))
                End If
                If InStr(LCase(line), "jul:") > 0 Then
                    jul = Trim(Mid(line, InStr(line, ":") + 1))
                End If
                If InStr(LCase(line), "error:") > 0 Then
                    error_ = Trim(Mid(line, InStr(line, ":") + 1))
                End If
            Loop
            sr.Close()
            Kill(tempfile)
        End With

        ' As in the web version, an error line suppresses the license-file write.
        If error_ > "" Then
            MsgBox(error_, MsgBoxStyle.Exclamation, ErrorTitle)
        Else
            If sn = "" And pin = "" Then
                WriteLicFile("", jul, std)
            Else
                WriteLicFile(ssn, jul, std)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Feeds the two activation keys to the tool, then runs cpaa.pv with "ids" to report the result
    ''' into the temp file. Any error is shown, along with the new expiry date when one is reported.
    ''' </summary>
    Public Sub DoActivation(ByVal ak1 As String, ByVal ak2 As String)

        Dim tempfile As String
        Dim error_ As String
        Dim ex As String
        Dim pxpreg As String
        Dim line As String
        Dim dx As DateTime
        Dim sr As System.IO.StreamReader

        tempfile = TempFolder & Process.GetCurrentProcess.Id.ToString & ".tmp"
        pxpreg = RuntimeFolder & "\pxpreg.exe"
        File.Create(tempfile).Close()
        tempfile = GetShortPathname(tempfile)
        pxpreg = GetShortPathname(pxpreg)

        ' possible error messages:
        ' "update error: this key has already been used, use the trimmed key to refresh an expired program, or reboot your computer"
        ' "update error: your computer's date or time is not set properly - ..."

        ak1 = System.Text.RegularExpressions.Regex.Replace(ak1 & "", "[&|<>^""%\x00-\x1F]", "")
        ak2 = System.Text.RegularExpressions.Regex.Replace(ak2 & "", "[&|<>^""%\x00-\x1F]", "")
        ' Both keys have had cmd metacharacters (& | < > ^ " %) and control characters stripped,
        ' and appending "" turns Nothing into "", so each key stays one quoted argument. ak1 goes
        ' with the -i -n options and ak2 alone; output is discarded.
        Shell(ComSpec & " /c " & pxpreg & " -i -n Cirrus -k " & _
                  QUOTE & ak1 & QUOTE & " >NUL", AppWinStyle.Hide, True)
        Shell(ComSpec & " /c " & pxpreg & " -k " & _
                  QUOTE & ak2 & QUOTE & " >NUL", AppWinStyle.Hide, True)
        ' As in GetActivationKeysX, RunProgram's expiry check deletes the process-ID temp file
        ' first, so the existence test below shows whether cpaa.pv wrote its report.
        RunProgram("cpaa.pv", {tempfile, "ids"}, True)

        If Not File.Exists(tempfile) Then
            MsgBox(GetMsg("License", "msgBadActivation"), _
                    MsgBoxStyle.Exclamation, ErrorTitle)
        Else
            error_ = ""
            ex = ""
            With My.Computer.FileSystem
                sr = .OpenTextFileReader(tempfile, System.Text.Encoding.ASCII)
                line = ""
                Do While True
                    line = sr.ReadLine
                    If line Is Nothing Then
                        Exit Do
                    End If
                    If InStr(LCase(line), "error:") > 0 Then
                        error_ = Trim(Mid(line, InStr(line, ":") + 1))
                    End If
                    If InStr(LCase(line), "exp:") > 0 Then
                        ex = Trim(Mid(line, InStr(line, ":") + 1))
                    End If
                    If InStr(LCase(line), "ssn:") > 0 Then
                        CurrentSSN = Trim(Mid(line, InStr(line, ":") + 1))
                    End If
                Loop
                sr.Close()
                Kill(tempfile)
            End With
            If error_ > "" Then
                MsgBox(error_, MsgBoxStyle.Exclamation, ErrorTitle)
            End If
            ' The expiry text is read as yyyymmdd: characters 1 to 4 are the year, 5 and 6 the
            ' month, and 7 and 8 the day, converted to numbers for the Date constructor. The
            ' string comparison with "2000" skips empty text. An error message and an expiry
            ' message can both appear.
            If ex > "2000" Then
                dx = New Date(Mid(ex, 1, 4), Mid(ex, 5, 2), Mid(ex, 7, 2))
                MsgBox(Replace(GetMsg("License", "msgExpires"), _
                    "@1", FormatDateTime(dx.ToShortDateString(), DateFormat.GeneralDate)), _
                    MsgBoxStyle.Information, MessageTitle)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the one-line license file as four space-separated fields: install day, activation
    ''' day, serial and standard key. Empty inputs become "na", and the activation day defaults to
    ''' today's DateToJul, so ReadLicFile always sees four fields; the values therefore must not
    ''' contain spaces. The install day is kept from the existing file, so only the first write sets
    ''' it: writes with day numbers N and then M leave "N M ...".
    ''' </summary>
    Public Sub WriteLicFile(ByVal sn As String, ByVal jul As String, ByVal stdkey As String)

        Dim lic As String
        Dim liccontent As String
        Dim installed As String
        Dim activated As String
        Dim currentsn As String
        Dim currentstd As String

        lic = HomeFolder & "\cp10s.lic"

        If jul = "" Then
            jul = DateToJul(Now).ToString()
        End If
        If sn = "" Then
            sn = "na"
        End If
        If stdkey = "" Then
            stdkey = "na"
        End If

        installed = ""
        activated = ""
        currentsn = ""
        currentstd = ""
        ReadLicFile(installed, activated, currentsn, currentstd)
        If installed = "" Then
            installed = jul
        End If

        ' first time we create the license file, install date = activation date

        liccontent = installed & " " & jul & " " & sn & " " & stdkey
        File.WriteAllText(lic, liccontent)
    End Sub

    ''' <summary>
    ''' Reads the first line of the license file and returns its four fields, mapping "na" to "".
    ''' All four are "" when the file is missing, cannot be read, or has fewer than four fields;
    ''' read exceptions are swallowed.
    ''' </summary>
    Public Sub ReadLicFile(ByRef installed As String, ByRef activated As String, ByRef sn As String, ByRef stdkey As String)

        Dim lic As String
        Dim liccontent As String = ""
        Dim licvalues() As String = {}

        lic = HomeFolder & "\cp10s.lic"
        installed = ""
        activated = ""
        sn = ""
        stdkey = ""

        Try
            If File.Exists(lic) Then
                liccontent = File.ReadAllLines(lic)(0)
                licvalues = Split(liccontent, " ")
            End If
        Catch ex As Exception
        End Try

        If licvalues.Length > 3 Then
            installed = licvalues(0)
            activated = licvalues(1)
            sn = licvalues(2)
            stdkey = licvalues(3)
        End If

        If installed = "na" Then installed = ""
        If activated = "na" Then activated = ""
        If sn = "na" Then sn = ""
        If stdkey = "na" Then stdkey = ""

    End Sub

    ''' <summary>
    ''' Counts only cp10srun processes whose executable path starts with HomeFolder, ignoring case.
    ''' Reading MainModule can throw for processes the caller may not inspect, such as those in
    ''' other sessions or with higher privilege; those are skipped and not counted.
    ''' </summary>
    Public Function IsServerRunning() As Boolean

        Dim p As Process
        Dim result As Boolean = False

        ' only do it if it is running from this installation (or moved to a new location on windows)
        For Each p In Process.GetProcessesByName("cp10srun")
            Try
                If p.MainModule.FileName.ToLower.StartsWith(HomeFolder.ToLower) Then
                    result = True
                    Exit For
                End If
            Catch ex As Exception
            End Try
        Next
        Return result

    End Function

    ''' <summary>
    ''' With a registered service, runs "net start" and waits. Otherwise it launches cplist.pv
    ''' through RunProgram without waiting, which also applies the expiry check.
    ''' </summary>
    Public Sub StartServer()

        If IsService() Then
            Shell(ComSpec & " /c net start """ & SERVICENAME & """", AppWinStyle.Hide, True)
        Else
            RunProgram("cplist.pv", {})
        End If

    End Sub

    ''' <summary>
    ''' For a service, runs "net stop" with the given or default name. Otherwise it drops cp10s.die
    ''' in HomeFolder, waits two seconds, then kills every process named cp10srun, without the
    ''' folder check IsServerRunning uses. Kill failures are ignored.
    ''' </summary>
    Public Sub StopServer(Optional ByVal name As String = "")
        Dim p() As Process
        Dim i As Integer

        If name = "" Then name = SERVICENAME

        If IsService(name) Then
            Shell(ComSpec & " /c net stop """ & name & """", AppWinStyle.Hide, True)
        Else
            ' stop a console-mode program by dropping the die file, and if it fails to shut down
            ' after a couple of seconds, then kill it
            Try
                File.Create(HomeFolder & "\cp10s.die").Close()
            Catch ex As Exception
            End Try
            Threading.Thread.Sleep(2000)
            p = Process.GetProcessesByName("cp10srun")
            If p.Length > 0 Then
                For i = 0 To p.Length - 1
                    Try
                        p(i).Kill()
                    Catch ex As Exception
                    End Try
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stops the server if this installation's server is running, then runs the runtime executable
    ''' with "-u" and the service name, and waits for it.
    ''' </summary>
    Public Sub UninstallService(Optional ByVal name As String = "")

        Dim program As String

        ' kill running (service or program) if any
        If name = "" Then name = SERVICENAME
        If IsServerRunning() Then StopServer(name)

        program = """" & HomeFolder & "\rt\cp10srun.exe"""
        program = program & " -u "
        program = program & " """ & name & """"
        Shell(program, AppWinStyle.Hide, True)
    End Sub

    ''' <summary>
    ''' Builds the runtime executable's "-i" command: runtime ini, service name, description, the
    ''' literal 1, home folder and the background program. Optional credentials follow; the command
    ''' is run, and then the server is started. Any service registered under the name without
    ''' SERVICENAME's "_Server" suffix is removed first, and a running server is stopped.
    ''' </summary>
    Public Sub InstallService(ByVal user As String, ByVal password As String)

        Dim program As String

        If IsService("CirrusPrint_1.0") Then
            UninstallService("CirrusPrint_1.0")
        End If

        If IsServerRunning() Then StopServer()

        program = """" & HomeFolder & "\rt\cp10srun.exe"""
        program = program & " -i "
        program = program & """" & HomeFolder & "\rt\runtime.ini" & """"
        program = program & " """ & SERVICENAME & """"
        program = program & " """ & SERVICEDESC & """"
        program = program & " 1 "
        program = program & " """ & HomeFolder & """"
        ' important: need double quotes inside single quotes to provide value with intact quotes to service.
        program = program & " '-bkg """ & HomeFolder & "\prog\cplist.pv""'"
        ' Credentials are appended only when both are non-empty, after an empty "" argument;
        ' otherwise the command ends with the background program.
        If user > "" And password > "" Then
            program = program & " """""
            program = program & " """ & user & """"
            program = program & " """ & password & """"
        End If
        Shell(program, AppWinStyle.Hide, True)

        ' IsService now finds the new service key, so StartServer uses net start.
        StartServer()

    End Sub

    ''' <summary>
    ''' Returns True when the service's key exists under HKLM. Only existence is checked, not
    ''' whether the service is running.
    ''' </summary>
    Public Function IsService(Optional ByVal name As String = "") As Boolean
        Dim r As Microsoft.Win32.RegistryKey
        Dim key As Microsoft.Win32.RegistryKey
        Dim result As Boolean = False

        If name = "" Then name = SERVICENAME
        r = Microsoft.Win32.Registry.LocalMachine
        key = r.OpenSubKey("SYSTEM\CurrentControlSet\Services\" & name)
        If Not key Is Nothing Then
            result = True
        End If
        If Not key Is Nothing Then key.Close()
        r.Close()
        Return result

        ' See http://technet.microsoft.com/en-us/library/cc959604.aspx for registry key info

    End Function

    ''' <summary>
    ''' ToFileTime counts 100-nanosecond ticks in UTC. Dividing by 1000*10000*60*60*24 =
    ''' 864,000,000,000 ticks per day gives days, and CInt rounds to the nearest whole day, so the
    ''' result advances at noon UTC. The fixed 2305813 is added to that count, and each later day
    ''' adds 1.
    ''' </summary>
    Public Function DateToJul(ByVal dt As DateTime) As Long
        Return 2305813 + CInt(dt.ToFileTime() / (1000.0 * 10000 * 60 * 60 * 24))
    End Function


    ''' <summary>
    ''' Returns HomeFolder when the service is not registered, so a caller comparing the result with
    ''' HomeFolder sees no conflict. Otherwise it takes the service's ImagePath, drops its first
    ''' character (the opening quote InstallService writes) and cuts at the first "\rt":
    ''' """C:\App\rt\cp10srun.exe"" ..." gives "C:\App". The ImagePath must contain "\rt", since
    ''' IndexOf's -1 is rejected by Substring.
    ''' </summary>
    Public Function GetServicePath() As String
        Dim r As Microsoft.Win32.RegistryKey
        Dim key As Microsoft.Win32.RegistryKey
        Dim result As String

        r = Microsoft.Win32.Registry.LocalMachine
        key = r.OpenSubKey("SYSTEM\CurrentControlSet\Services\" & SERVICENAME)
        result = HomeFolder
        If Not key Is Nothing Then
            result = key.GetValue("ImagePath")
            If result > "" Then
                result = result.Substring(1)
                result = result.Substring(0, result.IndexOf("\rt"))
            End If
        End If
        Return result

    End Function

End Module
