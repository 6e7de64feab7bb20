''' <summary>
''' Requests as a client sends them to BrireLor's pipe server (WaitForRequest).
''' </summary>
<Collection("BrireLor")>
Public Class PipeTests

    Private Const ZWSP As Char = ChrW(&H200B)
    Private Const SHY As Char = ChrW(&HAD)

    <Fact>
    Public Sub BreakChecksAndWraps()
        ' Option bits 5-6 give the break mode, the low 5 bits the font code.
        Assert.Equal("ໂຮງ" & ZWSP & "ຮຽນ" & ZWSP & "ລາວ", Setup.Pipe("B"c, 0, "ໂຮງຮຽນລາວ"))
        Assert.Equal("ກາງ" & ZWSP & "ຄືນ", Setup.Pipe("B"c, 32, "ກາງຄືນ"))
        Assert.Equal(FontFunctions.ToOldCode("ລາວ" & ZWSP & "ດີ", 1), Setup.Pipe("B"c, 1, FontFunctions.ToOldCode("ລາວດີ", 1)))
        ' Check marks a listed word by its split, unlisted text with two marks.
        Assert.Equal("ສະ" & ZWSP & "ບາຍ" & ZWSP & "ດີ", Setup.Pipe("C"c, 0, "ສະບາຍດີ"))
        ' Each word after a double mark is broken, also when an earlier one starts it.
        Assert.Equal("ກາ " & ZWSP & "ກາງ" & ZWSP & "ຄືນ", LaoStrings.InsertAllBreaks(ZWSP & ZWSP & "ກາ " & ZWSP & ZWSP & "ກາງຄືນ"))
    End Sub

    <Fact>
    Public Sub JoinKeepsSoftHyphensOnlyForLao2000()
        Dim old2 As String = FontFunctions.ToOldCode("ລາວ", 2)
        Assert.Equal(old2 & old2, Setup.Pipe("J"c, 2, old2 & SHY & ChrW(&H2013) & old2))
        Dim old3 As String = FontFunctions.ToOldCode("ລາວ", 3)
        Assert.Equal(old3 & SHY & old3, Setup.Pipe("J"c, 3, old3 & SHY & ChrW(&H2013) & old3))
        ' Code 1 joins at hyphens.
        Dim old1 As String = FontFunctions.ToOldCode("ລາວ", 1)
        Assert.Equal(old1 & old1, Setup.Pipe("J"c, 1, old1 & "-" & old1))
    End Sub

    <Fact>
    Public Sub OldCodeFollowsTheKeyboardState()
        Dim prior As Integer = Initialization.GetLaoKeyState()
        Try
            Initialization.SetLaoKeyState(128, 255)
            Assert.Equal(FontFunctions.ToOldCode("ລາວ", 3), Setup.Pipe("Z"c, 0, "ລາວ"))
            Initialization.SetLaoKeyState(32, 255)
            Assert.Equal(FontFunctions.ToOldCode("ລາວ", 2), Setup.Pipe("Z"c, 0, "ລາວ"))
            ' With wrap on, the text is broken first.
            Initialization.SetLaoKeyState(4, 255)
            Assert.Equal(FontFunctions.ToOldCode("ລາວ" & ZWSP & "ດີ", 1), Setup.Pipe("Z"c, 0, "ລາວດີ"))
        Finally
            Initialization.SetLaoKeyState(prior, 255)
        End Try
    End Sub

    <Fact>
    Public Sub KeyboardStateIsReadAndSet()
        Dim prior As Integer = Initialization.GetLaoKeyState()
        Try
            Initialization.SetLaoKeyState(14, 255)
            ' Option 1 sets the two low bits and answers the state before.
            Assert.Equal("14", Setup.Pipe("E"c, 1, "1"))
            Assert.Equal("13", Setup.Pipe("E"c, 0, ""))
        Finally
            Initialization.SetLaoKeyState(prior, 255)
        End Try
    End Sub

    <Fact>
    Public Sub SortRomanizeAndThai()
        Assert.Equal("x23.00.24.03.0.00", Setup.Pipe("S"c, 1, "ລາວ"))
        ' Other text sorts by its first character's code, "e" (101) after "a" (97).
        Assert.True(String.CompareOrdinal(Setup.Pipe("S"c, 1, "a"), Setup.Pipe("S"c, 1, "e")) < 0)
        Assert.Equal("sa baay dii laaw", Setup.Pipe("R"c, 0, "ສະບາຍດີລາວ"))
        Assert.Equal("ສະບາຍດີ" & ZWSP & "ປະເທດ", Setup.Pipe("L"c, 0, "สวัสดีประเทศ"))
        ' Interactively, the alternatives are offered with the Thai word.
        Dim saved As Integer = Initialization.Options.ThaiLaoSelection
        Try
            Initialization.Options.ThaiLaoSelection = 3
            Assert.Equal("{รัก,ຮັກ,ຣັກ}", Setup.Pipe("L"c, 1, "รัก"))
        Finally
            Initialization.Options.ThaiLaoSelection = saved
        End Try
    End Sub

    <Fact>
    Public Sub PathsVersionAndLicence()
        Assert.Equal(Initialization.CommonDataPath(), Setup.Pipe("D"c, 0, ""))
        ' The install step records BrireLor's folder; TCPLink finds the InDesign scripts there.
        Dim folder As String = Setup.Pipe("I"c, 0, "")
        Assert.True(IO.File.Exists(folder & "BrireLor.exe"), folder)
        Assert.Equal(folder, Global.TCPLink.InstallScript.BrireLorInstallPath())
        Assert.Equal("OK", Setup.Pipe("T"c, 0, "anything"))
        Assert.Equal("31", Setup.Pipe("A"c, 2, ""))
        Assert.Matches("^\d+\.\d+\.\d+\.\d+$", Setup.Pipe("A"c, 3, ""))
    End Sub

    <Fact>
    Public Sub OptionsAreReadAndSet()
        Assert.Equal("Undefined user setting", Setup.Pipe("X"c, 99, ""))
        Assert.Equal(19, Setup.Pipe("X"c, 0, "").Split(","c).Length)
        Dim before As String = Setup.Pipe("X"c, 7, "")
        Assert.Equal(before, Setup.Pipe("Y"c, 7, "2"))
        Assert.Equal("2", Setup.Pipe("X"c, 7, ""))
        ' Out of range, the save clamps it to 0.
        Setup.Pipe("Y"c, 7, "5")
        Assert.Equal("0", Setup.Pipe("X"c, 7, ""))
    End Sub

    <Fact>
    Public Sub ACollectionWhileTheServerWaitsRunsNoRequestAgain()
        ' Mono stops every thread with a signal at a collection; the waiting server must go on
        ' waiting, not re-run the set request with empty text.
        Dim before As String = Setup.Pipe("X"c, 11, "")
        Try
            Setup.Pipe("Y"c, 11, "Phetsarath OT")
            Threading.Thread.Sleep(300)
            GC.Collect()
            Threading.Thread.Sleep(300)
            Assert.Equal("Phetsarath OT", Setup.Pipe("X"c, 11, ""))
        Finally
            Setup.Pipe("Y"c, 11, before)
        End Try
    End Sub

    <Fact>
    Public Sub MeterRefusesWhenNotOpen()
        Assert.Equal("OK", Setup.Pipe("M"c, 0, "Converting"))
        Assert.Equal("Cancel", Setup.Pipe("M"c, 0, "50"))
    End Sub

    <Fact>
    Public Sub AddsAWordOnce()
        Try
            Assert.Equal("True", Setup.Pipe("W"c, 0, "ທາງ"))
            Assert.Equal("False", Setup.Pipe("W"c, 0, "ທາງ"))
        Finally
            Setup.Server.DeleteWord("ທາງ")
        End Try
    End Sub

    <Fact>
    Public Sub DropsTheTrailingNulAndReadsALongRequestWhole()
        Assert.Equal("laaw", Setup.Pipe("R"c, 0, "ລາວ" & ChrW(0)))
        ' Up to 60000 bytes are read, so 16000 characters (32002 bytes) come back whole.
        Assert.Equal(16000, Setup.Pipe("J"c, 0, New String("ກ"c, 16000)).Length)
    End Sub

    <Fact>
    Public Sub ConvertsAWordXmlFile()
        Dim file As String = IO.Path.GetTempFileName()
        Dim old As String = FontFunctions.ToOldCode("ສະບາຍດີ", 1)
        IO.File.WriteAllText(file, "<?xml version=""1.0""?><w:wordDocument xmlns:w=""http://schemas.microsoft.com/office/word/2003/wordml""><w:fonts><w:defaultFonts w:ascii=""Saysettha Lao"" w:h-ansi=""Saysettha Lao""/></w:fonts><w:body><w:p><w:r><w:rPr><w:rFonts w:ascii=""Saysettha Lao"" w:h-ansi=""Saysettha Lao""/></w:rPr><w:t>" & old & "</w:t></w:r><w:r><w:rPr><w:rFonts w:ascii=""Arial""/></w:rPr><w:t>plain</w:t></w:r></w:p></w:body></w:wordDocument>")
        Assert.Equal("OK", Setup.Pipe("V"c, 1, file))
        Dim xml As String = IO.File.ReadAllText(file)
        Assert.Contains("<w:t>ສະບາຍດີ</w:t>", xml)
        Assert.Contains("w:ascii=""Saysettha OT""", xml)
        Assert.Contains("<w:t>plain</w:t>", xml)
        ' The legacy default font is replaced by its Unicode font, not by the last run's font.
        Assert.Contains("<w:defaultFonts w:ascii=""Saysettha OT"" w:h-ansi=""Saysettha OT""", xml)
        IO.File.Delete(file)
    End Sub

End Class
