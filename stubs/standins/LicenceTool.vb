' Stand-in for the licence tool rt\pxpreg.exe. "-v" prints the System ID (worked out from this machine,
' the same on every run), the machine class (the processor count) and the licence state kept in
' pxpreg.lic beside it, or "No key information found". The demo set-up ("-n NAME -i -d") and every key
' ("-k KEY") change nothing: it accepts no key, ever. Only a test writes pxpreg.lic.
Module LicenceTool

    Function Run(ByVal args() As String) As Integer
        Dim lic As String = Path.Combine(ProgramFolder, "pxpreg.lic")
        Dim i As Integer = Array.IndexOf(args, "-k")

        If Array.IndexOf(args, "-v") >= 0 Then
            Console.WriteLine("System ID: " & SystemID())
            Console.WriteLine("Class: " & Environment.ProcessorCount)
            If File.Exists(lic) AndAlso File.ReadAllText(lic).Trim() > "" Then
                Console.Write(File.ReadAllText(lic))
            Else
                Console.WriteLine("No key information found")
            End If
            Return 0
        ElseIf i >= 0 And i + 1 < args.Length Then
            Console.WriteLine("key " & args(i + 1) & ": invalid key, not accepted")
            Return 1
        ElseIf Array.IndexOf(args, "-d") >= 0 Then
            Console.WriteLine("demo set-up: no demo key is available on this machine")
            Return 1
        End If
        Console.Error.WriteLine("pxpreg: unknown command")
        Return 2
    End Function

    Private Function SystemID() As String
        Dim source As String = Environment.MachineName
        If File.Exists("/etc/machine-id") Then source = File.ReadAllText("/etc/machine-id").Trim()
        Dim hash() As Byte = System.Security.Cryptography.SHA1.Create().ComputeHash(System.Text.Encoding.ASCII.GetBytes(source))
        Return String.Format("{0:X2}{1:X2}-{2:X2}{3:X2}-{4:X2}{5:X2}", hash(0), hash(1), hash(2), hash(3), hash(4), hash(5))
    End Function

End Module
