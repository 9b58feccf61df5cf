' Stand-in for the server runtime rt\cp10srun.exe, bundled into a native executable so that the process
' list shows cp10srun at that path.
'   cp10srun <runtime.ini> [-bkg] <home>\prog\cplist.pv   runs the server until <home>\cp10s.die appears
'   cp10srun <runtime.ini> <home>\prog\cpaa.pv -arg FILE ids | FILE SN PIN temp|perm
'       writes the activation report to FILE from the licence state (rt\pxpreg.lic, which holds no key
'       unless a test wrote it); a serial and PIN are always refused
'   cp10srun -i <runtime.ini> NAME DESC 1 <home> '-bkg "<home>\prog\cplist.pv"' ["" USER PASSWORD]
'   cp10srun -u NAME                                    register and remove the service
Module ServerRuntime

    Public Const SERVICES As String = "SYSTEM\CurrentControlSet\Services\"

    Function Run(ByVal args() As String) As Integer
        If args.Length > 0 AndAlso args(0) = "-i" Then Return Register(args)
        If args.Length > 1 AndAlso args(0) = "-u" Then
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(SERVICES & args(1), False)
            Console.WriteLine("service " & args(1) & " removed")
            Return 0
        End If
        Dim prog As String = Array.Find(args, Function(a) LCase(a).EndsWith(".pv"))
        If prog Is Nothing Then
            Console.Error.WriteLine("cp10srun: no program given")
            Return 1
        End If
        prog = LocalPath(prog)
        Dim home As String = Path.GetDirectoryName(Path.GetDirectoryName(prog))
        Select Case LCase(Path.GetFileName(prog))
            Case "cplist.pv"
                Return Serve(home)
            Case "cpaa.pv"
                Dim i As Integer = Array.IndexOf(args, "-arg")
                If i < 0 Or i + 1 >= args.Length Then Return 1
                File.WriteAllLines(LocalPath(args(i + 1)), ActivationReport(home, args.Skip(i + 2).ToArray()))
                Return 0
        End Select
        Console.Error.WriteLine("cp10srun: no such program " & prog)
        Return 1
    End Function

    Private Function Serve(ByVal home As String) As Integer
        Dim die As String = Path.Combine(home, "cp10s.die")
        If File.Exists(die) Then File.Delete(die)
        Do Until File.Exists(die)
            Threading.Thread.Sleep(200)
        Loop
        File.Delete(die)
        Return 0
    End Function

    Private Function ActivationReport(ByVal home As String, ByVal args() As String) As List(Of String)
        Dim report As New List(Of String)
        Dim lic As String = Path.Combine(home, "rt", "pxpreg.lic")
        If args.Length <> 1 OrElse args(0) <> "ids" Then
            report.Add("error: serial number and PIN not accepted: no activation is possible here")
            Return report
        End If
        Dim exp As String = ""
        Dim ssn As String = ""
        If File.Exists(lic) Then
            For Each line As String In File.ReadAllLines(lic)
                Dim n As Integer = InStr(line, "Exp: ")
                If n > 0 Then exp = Replace(Mid(line, n + 5, 10), "-", "")
                n = InStr(LCase(line), " serial ")
                If n > 0 Then ssn = "CP" & Format(Val(Mid(line, n + 8)), "0000000")
            Next
        End If
        If ssn = "" Then report.Add("error: no valid license key is installed")
        If exp > "" Then report.Add("exp: " & exp)
        If ssn > "" Then report.Add("ssn: " & ssn)
        Return report
    End Function

    Private Function Register(ByVal args() As String) As Integer
        If args.Length < 7 Then
            Console.Error.WriteLine("cp10srun: -i needs runtime.ini, name, description, type, home and arguments")
            Return 1
        End If
        Dim ini As String = args(1)
        Dim home As String = args(5)
        ' the single-quoted service arguments reach here split at their spaces
        Dim image As String = """" & home & "\rt\cp10srun.exe"" """ & ini & """"
        Dim i As Integer = 6
        Do
            Dim part As String = args(i).Trim("'"c)
            image &= " " & If(part.StartsWith("-"), part, """" & part & """")
            i += 1
        Loop Until args(i - 1).EndsWith("'") Or Not args(6).StartsWith("'") Or i >= args.Length
        Dim user As String = If(i + 1 < args.Length, args(i + 1), "")
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(SERVICES & args(2))
            key.SetValue("ImagePath", image)
            key.SetValue("DisplayName", args(3))
            key.SetValue("Description", args(3))
            key.SetValue("ObjectName", If(user > "", user, "LocalSystem"))
        End Using
        Console.WriteLine("service " & args(2) & " installed")
        Return 0
    End Function

End Module
