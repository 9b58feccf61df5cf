' Stand-in for Windows service control ("net start NAME", "net stop NAME"), found by the command
' interpreter stand-in beside it. Start runs the service's ImagePath from the registry in the
' background; stop ends that process. An unknown service is an error, as with net.
Module ServiceControl

    Function Run(ByVal args() As String) As Integer
        If args.Length < 2 OrElse (LCase(args(0)) <> "start" And LCase(args(0)) <> "stop") Then
            Console.Error.WriteLine("usage: net start|stop NAME")
            Return 1
        End If
        Dim image As String = Nothing
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(ServerRuntime.SERVICES & args(1))
            If key IsNot Nothing Then image = key.GetValue("ImagePath")
        End Using
        If image Is Nothing Then
            Console.Error.WriteLine("The service name is invalid.")
            Return 2
        End If
        Dim parts As List(Of String) = SplitCommandLine(image)
        Dim exe As String = LocalPath(parts(0))
        Dim running As List(Of Process) = Processes(exe)

        If LCase(args(0)) = "start" Then
            If running.Count > 0 Then
                Console.Error.WriteLine("The requested service has already been started.")
                Return 2
            End If
            Dim psi As New ProcessStartInfo(exe, String.Join(" ", parts.Skip(1).Select(AddressOf QuoteArg)))
            psi.UseShellExecute = False
            ' the service keeps none of this console's handles
            psi.RedirectStandardInput = True
            psi.RedirectStandardOutput = True
            psi.RedirectStandardError = True
            Process.Start(psi)
            Console.WriteLine("The " & args(1) & " service was started successfully.")
        Else
            If running.Count = 0 Then
                Console.Error.WriteLine("The " & args(1) & " service is not started.")
                Return 2
            End If
            For Each p As Process In running
                p.Kill()
                p.WaitForExit()
            Next
            Console.WriteLine("The " & args(1) & " service was stopped successfully.")
        End If
        Return 0
    End Function

    Private Function Processes(ByVal exe As String) As List(Of Process)
        Dim result As New List(Of Process)
        For Each p As Process In Process.GetProcessesByName(Path.GetFileNameWithoutExtension(exe))
            Try
                If p.MainModule.FileName = exe Then result.Add(p)
            Catch ex As Exception
            End Try
        Next
        Return result
    End Function

End Module
