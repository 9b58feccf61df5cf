<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class IniTests

    ''' <summary>
    ''' Each call gets a fresh, uniquely named file in the temp folder; with Nothing the file is not
    ''' created, so the first WriteINI must create it.
    ''' </summary>
    Private Function TempIni(content As String) As String
        Dim f As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".ini")
        If content IsNot Nothing Then File.WriteAllText(f, content)
        Return f
    End Function

    <Fact>
    Public Sub ReadINI_FindsNamesInTheirSectionWithEscapesAndDefaults()
        ' Section and key names match regardless of case, and the value's "\\" and "\n" escapes
        ' come back as a backslash and a line feed; a missing key or section yields the given
        ' default, and an empty key returns the section's raw lines with escapes untouched.
        Dim f As String = TempIni("[a]" & vbCrLf & "Port=1" & vbCrLf & "[b]" & vbCrLf & "port=2" & vbCrLf & "path=c:\\x\ny" & vbCrLf)
        Assert.Equal("2", Module1.ReadINI(f, "b", "PORT"))
        Assert.Equal("1", Module1.ReadINI(f, "a", "port"))
        Assert.Equal("c:\x" & vbLf & "y", Module1.ReadINI(f, "b", "path"))
        Assert.Equal("d", Module1.ReadINI(f, "a", "path", "d"))
        Assert.Equal("d", Module1.ReadINI(f, "c", "port", "d"))
        Assert.Equal("port=2" & vbCrLf & "path=c:\\x\ny" & vbCrLf, Module1.ReadINI(f, "b", ""))
        ' a file changed since it was last read is read again
        Module1.WriteINI(f, "a", "port", "7")
        Assert.Equal("7", Module1.ReadINI(f, "a", "port"))
    End Sub

    <Fact>
    Public Sub ReadINI_ReadsTheTextItselfWhenNoSuchFileExists()
        ' A first argument that names no existing file is parsed as INI text itself, so a missing
        ' path reads as text with no sections and gives "".
        Assert.Equal("v", Module1.ReadINI("[s]" & vbCrLf & "n=v", "s", "n"))
        Assert.Equal("", Module1.ReadINI(Path.Combine(Path.GetTempPath(), "missing.ini"), "s", "n"))
    End Sub

    <Fact>
    Public Sub WriteINI_ReplacesAddsAndKeepsOtherSections()
        Dim f As String = TempIni(Nothing)
        Module1.WriteINI(f, "service", "port", "9100")
        Module1.WriteINI(f, "httpd", "port", "8284")
        ' Writing PORT after port replaces that line rather than adding a second one, which the
        ' count of "port=9" checks; in the file the backslash is doubled and CR LF is written as
        ' \r\n.
        Module1.WriteINI(f, "service", "PORT", "9200")
        Module1.WriteINI(f, "service", "path", "a\b" & vbCrLf & "c")
        Assert.Equal("9200", Module1.ReadINI(f, "service", "port"))
        Assert.Equal("a\b" & vbCrLf & "c", Module1.ReadINI(f, "service", "path"))
        Assert.Equal("8284", Module1.ReadINI(f, "httpd", "port"))
        Assert.Contains("path=a\\b\r\nc" & vbCrLf, File.ReadAllText(f))
        Assert.Equal(1, Split(File.ReadAllText(f).ToLower(), "port=9").Length - 1)
    End Sub

    <Fact>
    Public Sub GetMsgAndCaptions_FallBackToEnglishThenToTheDefault()
        ' GetMsg tries MsgsFile, then EngMsgsFile, then the default argument: "a" comes from the
        ' local file, "b" only from the English one.
        Module1.MsgsFile = TempIni("[m]" & vbCrLf & "a=local" & vbCrLf)
        Module1.EngMsgsFile = TempIni("[m]" & vbCrLf & "a=english" & vbCrLf & "b=english b" & vbCrLf)
        Assert.Equal("local", Module1.GetMsg("m", "a"))
        Assert.Equal("english b", Module1.GetMsg("m", "b"))
        Assert.Equal("default", Module1.GetMsg("m", "c", "default"))
        ' a grid column with no message keeps its designed header
        Dim grid As New DataGridView
        grid.Columns.Add("b", "B")
        grid.Columns.Add("c", "Designed")
        Module1.LoadCaptions(grid, "m")
        Assert.Equal("english b", grid.Columns("b").HeaderText)
        Assert.Equal("Designed", grid.Columns("c").HeaderText)
    End Sub

    <Fact>
    Public Sub NextElement_SplitsOnTheDelimiterOutsideQuotesAndBraces()
        ' The text is consumed from the front, so after three calls only "rest" remains; the
        ' doubled space is skipped, the quotes around "my file.txt" are dropped while the braces
        ' are kept, and passing True keeps the quotes.
        Dim text As String = "create  ""my file.txt"" {a b} rest"
        Dim item As String = ""
        Module1.NextElement(text, item, "")
        Assert.Equal("create", item)
        Module1.NextElement(text, item, " ")
        Assert.Equal("my file.txt", item)
        Module1.NextElement(text, item, " ")
        Assert.Equal("{a b}", item)
        Assert.Equal("rest", text)
        text = """a,b"",c"
        Module1.NextElement(text, item, ",", True)
        Assert.Equal("""a,b""", item)
        Assert.Equal("c", text)
    End Sub

    <Fact>
    Public Sub TrimCRLF_TrimsTheStartTheEndOrBoth()
        ' Mode 1 trims the start, 2 the end, 3 both and 0 nothing; a whole run of CR and LF
        ' characters goes, including the lone CR at the end.
        Dim s As String = vbCrLf & vbLf & "a" & vbCrLf & "b" & vbCrLf & vbCr
        Assert.Equal("a" & vbCrLf & "b" & vbCrLf & vbCr, Module1.TrimCRLF(s, 1))
        Assert.Equal(vbCrLf & vbLf & "a" & vbCrLf & "b", Module1.TrimCRLF(s, 2))
        Assert.Equal("a" & vbCrLf & "b", Module1.TrimCRLF(s, 3))
        Assert.Equal(vbCrLf, Module1.TrimCRLF(vbCrLf, 0))
    End Sub

End Class
