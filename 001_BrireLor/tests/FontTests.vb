''' <summary>
''' Checks that each legacy code table carries the sample Lao text outside the Lao block and back
''' unchanged, and two pipe requests that use those tables.
''' </summary>
<Collection("BrireLor")>
Public Class FontTests

    Private Const Lao As String = "ສະບາຍດີ ໜັງສື ເມືອງຫຼວງ ໐໑໒ ໆຯ"

    <Fact>
    Public Sub LegacyCodesRoundTrip()
        For code As Integer = 1 To 3
            Dim old As String = FontFunctions.ToOldCode(Lao, code)
            Assert.DoesNotMatch("\p{IsLao}", old)
            Assert.Equal(Lao, FontFunctions.ToUnicode(old, code))
        Next
        ' Codes 1 and 2 differ because their offsets into LegacyCodes are 0 and 2.
        Assert.NotEqual(FontFunctions.ToOldCode(Lao, 1), FontFunctions.ToOldCode(Lao, 2))
        ' Code 0 has no table, so the text comes back as given.
        Assert.Equal(Lao, FontFunctions.ToOldCode(Lao, 0))
    End Sub

    <Fact>
    Public Sub CombinedGlyphExpandsThroughThePipe()
        ' U with font code 1: legacy text to Unicode, the combined glyph U+E006 replaced by its marks.
        Dim old As String = FontFunctions.ToOldCode("ກ" & ChrW(&HE006), 1)
        Assert.Equal("ກໍ່", Setup.Pipe("U"c, 1, old))
    End Sub

    <Fact>
    Public Sub FontQuery()
        Assert.Equal("3,Saysettha OT,1", Setup.Pipe("F"c, 0, "Saysettha 2000"))
        Assert.Equal("0", Setup.Pipe("F"c, 0, "Arial"))
    End Sub

End Class
