''' <summary>
''' One row of the Fonts table of the reference database.
''' </summary>
Public Class FontEntry
    Public FontName As String
    ''' <summary>
    ''' 0 for a Unicode font, 1 LSWin, 2 Lao95, 3 Lao2000 for the legacy Lao fonts.
    ''' </summary>
    Public CodeID As String
    Public Scale As Single
    Public Substitute As String
End Class

''' <summary>
''' Font lookups and the conversions between Unicode Lao and the legacy Lao font codes.
''' </summary>
Module FontFunctions

    Private FontCodes As New Dictionary(Of String, FontEntry)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Every Lao letter, vowel, tone mark, digit and sign, then the combined glyphs of the legacy
    ''' fonts (U+E001-U+E018). Each legacy code writes these characters, in this order, on the
    ''' code points of LegacyCodes starting at its own offset, so every code is a one-to-one map.
    ''' </summary>
    Private ReadOnly LaoCharacters As String = _
        "ກຂຄງຈຊຍດຕຖທນບປຜຝພຟມຢຣລວສຫອຮຯະັາຳິີຶືຸູົຼຽເແໂໃໄໆ່້໊໋໌ໍ໐໑໒໓໔໕໖໗໘໙ໜໝ" & _
        ChrW(&HE001) & ChrW(&HE002) & ChrW(&HE003) & ChrW(&HE004) & ChrW(&HE005) & ChrW(&HE006) & ChrW(&HE007) & ChrW(&HE008) & ChrW(&HE009) & ChrW(&HE00A) & ChrW(&HE00B) & ChrW(&HE00C) & ChrW(&HE00D) & ChrW(&HE00E) & ChrW(&HE00F) & ChrW(&HE010) & ChrW(&HE011) & ChrW(&HE012) & ChrW(&HE013) & ChrW(&HE014) & ChrW(&HE015) & ChrW(&HE016) & ChrW(&HE017) & ChrW(&HE018) & ""
    ''' <summary>
    ''' The code points the legacy fonts use: U+00A1 to U+00FF without the soft hyphen (U+00AD)
    ''' and the middle dot (U+00B7), which the pipe keeps as separators.
    ''' </summary>
    Private LegacyCodes As String = BuildLegacyCodes()
    Private ReadOnly CodeOffset() As Integer = {0, 0, 2, 4}
    Private ToLegacy(3) As Dictionary(Of Char, Char)
    Private FromLegacy(3) As Dictionary(Of Char, Char)

    Private Function BuildLegacyCodes() As String
        Dim s As String = ""
        For c As Integer = &HA1 To &HFF
            If c <> &HAD And c <> &HB7 Then s &= ChrW(c)
        Next
        Return s
    End Function

    ''' <summary>
    ''' Builds the font name lookup from AllFonts, as ReadFonts left it, and the code tables.
    ''' </summary>
    Public Sub LoadFontCodes()
        FontCodes.Clear()
        For Each F As FontEntry In AllFonts
            If F IsNot Nothing AndAlso Not FontCodes.ContainsKey(F.FontName) Then FontCodes.Add(F.FontName, F)
        Next
        For code As Integer = 1 To 3
            ToLegacy(code) = New Dictionary(Of Char, Char)
            FromLegacy(code) = New Dictionary(Of Char, Char)
            For i As Integer = 0 To LaoCharacters.Length - 1
                ToLegacy(code).Add(LaoCharacters(i), LegacyCodes((i + CodeOffset(code)) Mod LegacyCodes.Length))
                FromLegacy(code).Add(LegacyCodes((i + CodeOffset(code)) Mod LegacyCodes.Length), LaoCharacters(i))
            Next
        Next
    End Sub

    ''' <summary>
    ''' The legacy code of a listed Lao font (0 for a Unicode or unlisted font), with the Unicode
    ''' font that substitutes it and its scale.
    ''' </summary>
    Public Function LaoFontType(ByVal FontName As String, Optional ByRef Substitute As String = "", Optional ByRef Scale As Double = 1) As Integer
        Dim F As FontEntry = Nothing
        If FontName Is Nothing OrElse Not FontCodes.TryGetValue(FontName, F) Then Return 0
        Substitute = F.Substitute
        Scale = F.Scale
        Return CInt(Val(F.CodeID))
    End Function

    ''' <summary>
    ''' Pipe request F: "code,substitute,scale" for a listed font, "0" for any other.
    ''' </summary>
    Public Function FontQuery(ByVal FontName As String) As String
        Dim Substitute As String = ""
        Dim Scale As Double
        If Not FontCodes.ContainsKey(FontName) Then Return "0"
        Dim Code As Integer = LaoFontType(FontName, Substitute, Scale)
        Return Code & "," & Substitute & "," & Scale.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function ToUnicode(ByVal s As String, ByVal Code As Integer) As String
        Return Recode(s, Code, FromLegacy)
    End Function

    Public Function ToOldCode(ByVal s As String, ByVal Code As Integer) As String
        Return Recode(s, Code, ToLegacy)
    End Function

    ''' <summary>
    ''' Code 0, or a code with no table, leaves the text unchanged; characters outside the table
    ''' pass through.
    ''' </summary>
    Private Function Recode(ByVal s As String, ByVal Code As Integer, ByVal Tables() As Dictionary(Of Char, Char)) As String
        If Code < 1 Or Code > 3 OrElse Tables(Code) Is Nothing Then Return s
        Dim sb As New System.Text.StringBuilder(s.Length)
        Dim c2 As Char
        For Each c As Char In s
            If Tables(Code).TryGetValue(c, c2) Then sb.Append(c2) Else sb.Append(c)
        Next
        Return sb.ToString
    End Function

End Module
