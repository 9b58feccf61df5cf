' Stand-ins for the outside programs that the control panel calls (see README): one assembly that acts
' as the program whose name it is started under.
Module Program

    ' the folder and name that this stand-in was started as, e.g. <home>/rt and pxpreg
    Public ProgramFolder As String
    Public ProgramName As String

    Function Main(ByVal args() As String) As Integer
        Dim self As String = Environment.GetCommandLineArgs()(0)
        ' bundled into a native executable, the first argument is the assembly's name, not the file's
        If LCase(Path.GetFileNameWithoutExtension(self)) = "standins" Then self = Process.GetCurrentProcess().MainModule.FileName
        ProgramFolder = Path.GetDirectoryName(Path.GetFullPath(self))
        ProgramName = LCase(Path.GetFileNameWithoutExtension(self))
        Select Case ProgramName
            Case "cmd" : Return CommandInterpreter.Run(args)
            Case "net" : Return ServiceControl.Run(args)
            Case "pxpreg" : Return LicenceTool.Run(args)
            Case "cp10srun" : Return ServerRuntime.Run(args)
            Case "licserver" : Return LicenceServer.Run(args)
        End Select
        Console.Error.WriteLine("standins: no stand-in is named " & ProgramName)
        Return 1
    End Function

    ' a Windows path as this machine spells it
    Public Function LocalPath(ByVal winpath As String) As String
        Return Replace(winpath, "\", "/")
    End Function

    ' one argument quoted so that Mono's Process.Start hands it on unchanged
    Public Function QuoteArg(ByVal arg As String) As String
        Return """" & Replace(Replace(arg, "\", "\\"), """", "\""") & """"
    End Function

    ' a Windows command line split into its arguments; double quotes group and are dropped
    Public Function SplitCommandLine(ByVal line As String) As List(Of String)
        Dim result As New List(Of String)
        Dim current As String = Nothing
        Dim quoted As Boolean = False
        For Each ch As Char In line
            If ch = """"c Then
                quoted = Not quoted
                If current Is Nothing Then current = ""
            ElseIf ch = " "c And Not quoted Then
                If current IsNot Nothing Then result.Add(current)
                current = Nothing
            Else
                current &= ch
            End If
        Next
        If current IsNot Nothing Then result.Add(current)
        Return result
    End Function

End Module
