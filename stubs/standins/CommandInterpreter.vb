' Stand-in for the command interpreter that ComSpec names: "/c" and a command line. It runs the program
' named first with its arguments (a bare name is looked for beside this program, then on the PATH);
' "<NUL" gives it empty input, ">NUL" discards its output, "> file" and ">file" write the output to that
' file. It exits with the program's exit code.
Module CommandInterpreter

    Function Run(ByVal args() As String) As Integer
        Dim prog As String = Nothing
        Dim progArgs As New List(Of String)
        Dim input As String = Nothing
        Dim output As String = Nothing
        Dim i As Integer = 0

        If args.Length = 0 OrElse LCase(args(0)) <> "/c" Then
            Console.Error.WriteLine("cmd: only /c is supported")
            Return 1
        End If
        i = 1
        While i < args.Length
            Dim t As String = args(i)
            If t.StartsWith("<") Or t.StartsWith(">") Then
                Dim target As String = t.Substring(1)
                If target = "" And i + 1 < args.Length Then
                    i += 1
                    target = args(i)
                End If
                If t.StartsWith("<") Then input = target Else output = target
            ElseIf prog Is Nothing Then
                prog = t
            Else
                progArgs.Add(t)
            End If
            i += 1
        End While
        If prog Is Nothing Then Return 0

        prog = LocalPath(prog)
        If Not prog.Contains("/") Then
            For Each candidate As String In {prog & ".exe", prog}
                If File.Exists(Path.Combine(ProgramFolder, candidate)) Then
                    prog = Path.Combine(ProgramFolder, candidate)
                    Exit For
                End If
            Next
        End If

        Dim psi As New ProcessStartInfo(prog, String.Join(" ", progArgs.ConvertAll(AddressOf QuoteArg)))
        psi.UseShellExecute = False
        psi.RedirectStandardInput = (input IsNot Nothing)
        psi.RedirectStandardOutput = (output IsNot Nothing)
        Dim p As Process
        Try
            p = Process.Start(psi)
        Catch ex As Exception
            Console.Error.WriteLine("'" & prog & "' is not recognized as a program: " & ex.Message)
            Return 9009
        End Try
        If input IsNot Nothing Then
            If UCase(input) <> "NUL" Then p.StandardInput.Write(File.ReadAllText(LocalPath(input)))
            p.StandardInput.Close()
        End If
        If output IsNot Nothing Then
            Dim text As String = p.StandardOutput.ReadToEnd()
            If UCase(output) <> "NUL" Then File.WriteAllText(LocalPath(output), text)
        End If
        p.WaitForExit()
        Return p.ExitCode
    End Function

End Module
