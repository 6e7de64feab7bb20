''' <summary>
''' How listed words are broken at the end of a line (Settings.Hyphenation).
''' </summary>
Public Enum Hyphenation
    ''' <summary>
    ''' Numbering starts at zero so the Integer field Settings.Hyphenation, which Load and Save keep
    ''' within 0 to 2, lines up with these members.
    ''' </summary>
    NONE = 0
    HIDDEN = 1
    VISIBLE = 2
End Enum

''' <summary>
''' How a Thai word with several Lao equivalents is converted (Settings.ThaiLaoSelection).
''' </summary>
Public Module Lao_Activator
    ''' <summary>
    ''' Values run from 1 to 4, the same range Save enforces on ThaiLaoSelection before writing it.
    ''' </summary>
    Public Enum ThaiLaoSelections
        Best = 1
        Default_OK = 2
        InsertAll = 3
        None = 4
    End Enum
End Module

''' <summary>
''' Holds the user options as public fields. Load reads them and Save writes them through GetSetting
''' and SaveSetting, each keyed by a section and a name. State and Refresh pass the flags on to the
''' keyboard layer as a bit mask.
''' </summary>
Public Class Settings
    Public Unicode As Boolean = True
    Public Wrap As Boolean = True
    Public Constrain As Boolean = True
    Public Phonetic As Boolean = False
    Public Hotkey As UInteger = VK.PAUSE
    Public WordList As Integer = 3
    Public Hyphenation As Integer = 0
    Public SortMethod As Integer = 1
    Public Romanization As Integer = 0
    ''' <summary>
    ''' Always four entries, a count that Load's fill loop and the equality operator's indexing rely
    ''' on.
    ''' </summary>
    Public RomanFont() As String = Split("Tahoma,Tahoma,Doulos SIL,Tahoma", ",")
    Public UnicodeDefault As String = "Saysettha OT"
    Public OldCodeDefault As String = "Saysettha Lao"
    Public StartAuto As Boolean
    Public HideSplash As Boolean = False
    Public ThaiLaoSelection As Integer = 1
    Public Lao95 As Boolean = False
    Public UseZWSP As Boolean = False
    Public Lao2000 As Boolean = False
    ''' <summary>
    ''' Each option is read with its default as text and converted, and numeric ones are checked
    ''' against a range; a value outside the range falls back to the default, so a stored WordList
    ''' of 9 becomes 3.
    ''' </summary>
    Public Sub Load()
        ' With errors resumed, a value that fails to convert is skipped and the field keeps the
        ' value it had before Load; examples are "yes" for a Boolean, or "300" and "-1", which
        ' overflow Convert.ToByte.
        On Error Resume Next
        Unicode = Convert.ToBoolean(GetSetting("KeyboardOptions", "Unicode", "True", HKCU))
        Wrap = Convert.ToBoolean(GetSetting("KeyboardOptions", "Wrap", "True", HKCU))
        Constrain = Convert.ToBoolean(GetSetting("KeyboardOptions", "Constrain", "True", HKCU))
        Phonetic = Convert.ToBoolean(GetSetting("KeyboardOptions", "Phonetic", "False", HKCU))
        Hotkey = Convert.ToInt32(GetSetting("KeyboardOptions", "Hotkey", "19", HKCU))
        WordList = Convert.ToByte(GetSetting("SpellingCorrection", "WordLists", "3", HKCU))
        If WordList < 0 Or WordList > 7 Then WordList = 3
        Hyphenation = Convert.ToByte(GetSetting("SpellingCorrection", "Hyphenation", "0", HKCU))
        If Hyphenation < 0 Or Hyphenation > 2 Then Hyphenation = 0
        Romanization = Convert.ToByte(GetSetting("Romanization", "Convention", "0", HKCU))
        If Romanization < 0 Or Romanization > 3 Then Romanization = 0
        ' Missing trailing fonts are filled with Tahoma and extra ones are ignored, so a stored
        ' "Arial,Times" yields Arial, Times, Tahoma, Tahoma.
        Dim sFonts() As String = Split(CStr(GetSetting("Romanization", "Font", "Tahoma,Tahoma,Code2000,Tahoma", HKCU)), ",")
        For i As Integer = 0 To 3
            ' Elements are written in place, so RomanFont must already hold four slots; if it
            ' holds fewer, the resumed error skips that slot.
            If i < sFonts.Length Then RomanFont(i) = sFonts(i) Else RomanFont(i) = "Tahoma"
        Next i
        UnicodeDefault = CStr(GetSetting("Fonts", "UnicodeDefault", "Saysettha OT", HKCU))
        OldCodeDefault = CStr(GetSetting("Fonts", "OldCodeDefault", "Saysettha Lao", HKCU))
        SortMethod = Convert.ToByte(GetSetting("Sorting", "Method", "1", HKCU))
        If SortMethod < 1 Or SortMethod > 2 Then SortMethod = 1
        ThaiLaoSelection = Convert.ToByte(GetSetting("ThaiLao", "WordSelection", "1", HKCU))
        StartAuto = Convert.ToBoolean(GetSetting("Startup", "Auto", "True", HKCU))
        HideSplash = Convert.ToBoolean(GetSetting("Startup", "HideSplash", "False", HKCU))
        Lao95 = Convert.ToBoolean(GetSetting("KeyboardOptions", "Lao95", "False", HKCU))
        UseZWSP = Convert.ToBoolean(GetSetting("KeyboardOptions", "UseZWSP", "False", HKCU))
        Lao2000 = Convert.ToBoolean(GetSetting("KeyboardOptions", "Lao2000", "False", HKCU))
    End Sub
    Public Sub Save()
        ' Out-of-range numbers are reset first, so what is written passes Load's own range checks
        ' on the next read.
        If WordList < 0 OrElse WordList > 7 Then WordList = 6
        If Hyphenation < 0 OrElse Hyphenation > 2 Then Hyphenation = 0
        If SortMethod < 1 OrElse SortMethod > 2 Then SortMethod = 1
        If Romanization < 0 OrElse Romanization > 3 Then Romanization = 0
        If ThaiLaoSelection < 1 OrElse ThaiLaoSelection > 4 Then ThaiLaoSelection = 1
        SaveSetting("KeyboardOptions", "Unicode", Unicode.ToString, HKCU)
        SaveSetting("KeyboardOptions", "Wrap", Wrap.ToString, HKCU)
        SaveSetting("KeyboardOptions", "Constrain", Constrain.ToString, HKCU)
        SaveSetting("KeyboardOptions", "Phonetic", Phonetic.ToString, HKCU)
        SaveSetting("KeyboardOptions", "Hotkey", Hotkey.ToString, HKCU)
        SaveSetting("SpellingCorrection", "WordLists", WordList.ToString, HKCU)
        SaveSetting("SpellingCorrection", "Hyphenation", Hyphenation.ToString, HKCU)
        SaveSetting("Sorting", "Method", SortMethod.ToString, HKCU)
        SaveSetting("Romanization", "Convention", Romanization.ToString, HKCU)
        SaveSetting("Romanization", "Font", Join(RomanFont, ","), HKCU)
        SaveSetting("Fonts", "UnicodeDefault", UnicodeDefault, HKCU)
        SaveSetting("Fonts", "OldCodeDefault", OldCodeDefault, HKCU)
        SaveSetting("Startup", "Auto", StartAuto.ToString, HKCU)
        SaveSetting("Startup", "HideSplash", HideSplash.ToString, HKCU)
        SaveSetting("ThaiLao", "WordSelection", ThaiLaoSelection.ToString, HKCU)
        SaveSetting("KeyboardOptions", "Lao95", Lao95.ToString, HKCU)
        SaveSetting("KeyboardOptions", "UseZWSP", UseZWSP.ToString, HKCU)
        SaveSetting("KeyboardOptions", "Lao2000", Lao2000.ToString, HKCU)
    End Sub
    ''' <summary>
    ''' Compares field by field with the non-short-circuit And, so every comparison runs; both
    ''' operands must be non-null and hold at least four fonts.
    ''' </summary>
    Public Shared Operator =(ByVal s1 As Settings, ByVal s2 As Settings) As Boolean
        Return s1.Unicode = s2.Unicode And s1.Wrap = s2.Wrap And s1.Constrain = s2.Constrain _
          And s1.Phonetic = s2.Phonetic And s1.Hotkey = s2.Hotkey _
          And s1.WordList = s2.WordList And s1.Hyphenation = s2.Hyphenation _
          And s1.Romanization = s2.Romanization And s1.RomanFont(0) = s2.RomanFont(0) _
          And s1.RomanFont(1) = s2.RomanFont(1) And s1.RomanFont(2) = s2.RomanFont(2) _
          And s1.RomanFont(3) = s2.RomanFont(3) And s1.UnicodeDefault = s2.UnicodeDefault _
          And s1.OldCodeDefault = s2.OldCodeDefault And s1.SortMethod = s2.SortMethod _
          And s1.HideSplash = s2.HideSplash And s1.ThaiLaoSelection = s2.ThaiLaoSelection _
          And s1.Lao95 = s2.Lao95 And s1.UseZWSP = s2.UseZWSP And s1.Lao2000 = s2.Lao2000
    End Operator
    ''' <summary>
    ''' Defined as the negation of = because Visual Basic requires the two operators to be declared
    ''' together.
    ''' </summary>
    Public Shared Operator <>(ByVal s1 As Settings, ByVal s2 As Settings) As Boolean
        Return Not s1 = s2
    End Operator
    ''' <summary>
    ''' An nOpt of 0 returns all sixteen values joined with commas; 1 to 16 return the single value
    ''' at index nOpt - 1, so 1 gives Unicode and 16 gives Lao2000; anything else returns a message
    ''' text rather than throwing.
    ''' </summary>
    Public Function GetOption(ByVal nOpt As Opt) As String
        Dim sOpt(15) As String
        sOpt(0) = Unicode.ToString
        sOpt(1) = Wrap.ToString
        sOpt(2) = Constrain.ToString
        sOpt(3) = Phonetic.ToString
        sOpt(4) = Hotkey.ToString
        sOpt(5) = WordList.ToString
        sOpt(6) = Hyphenation.ToString
        sOpt(7) = SortMethod.ToString
        sOpt(8) = Romanization.ToString
        sOpt(9) = Join(RomanFont, ",")
        sOpt(10) = UnicodeDefault
        sOpt(11) = OldCodeDefault
        ' The Integer becomes text by implicit conversion, unlike the explicit ToString calls
        ' around it.
        sOpt(12) = ThaiLaoSelection
        sOpt(13) = Lao95.ToString
        sOpt(14) = UseZWSP.ToString
        sOpt(15) = Lao2000.ToString
        ' The reported old-code font name follows the active layout: with Lao95 set, "Saysettha
        ' Lao" is returned as "Saysettha 95". Lao95 wins if both flags are set, and the stored
        ' field itself is left unchanged.
        If Lao95 Then
            sOpt(11) = sOpt(11).Replace("Lao", "95")
        ElseIf Lao2000 Then
            sOpt(11) = sOpt(11).Replace("Lao", "2000")
        End If
        Select Case nOpt
            Case 0 : Return Join(sOpt, ",")
            Case 1 To 16 : Return sOpt(nOpt - 1)
            Case Else : Return "Undefined user setting"
        End Select
    End Function

    Public Function SetOption(ByVal s As String, ByVal nOpt As Opt) As String
        ' The value from before the change is captured here and returned on every path that
        ' reaches the end or the Catch, so a caller can restore it.
        Dim sHold As String = GetOption(nOpt)
                Dim s2 As New Settings()
        s2.Load()
        ' When the conversion fails, for example "abc" for a Boolean, the assignment does not
        ' happen and the old value is returned with nothing saved.
        Try
            Select Case nOpt
                Case Opt.Unicode : Unicode = Convert.ToBoolean(s)
                Case Opt.Wrap : Wrap = Convert.ToBoolean(s)
                Case Opt.Constrain : Constrain = Convert.ToBoolean(s)
                Case Opt.Phonetic : Phonetic = Convert.ToBoolean(s)
                Case Opt.HotKey : Hotkey = CLng(s)
                Case Opt.WordList : WordList = CInt(s) : LaoDictionary.Read()
                Case Opt.Hyphenation : Hyphenation = CInt(s)
                Case Opt.SortMethod : SortMethod = CInt(s) : LaoDictionary.Read()
                Case Opt.RomanMethod : Romanization = CInt(s)
                Case Opt.RomanFont : RomanFont = Split(s, ",")
                Case Opt.UnicodeDefault : UnicodeDefault = s
                Case Opt.OldCodeDefault : OldCodeDefault = s
                Case Opt.ThaiLaoSelect : ThaiLaoSelection = CInt(s)
                Case Opt.Lao95 : Lao95 = Convert.ToBoolean(s)
                Case Opt.UseZWSP : UseZWSP = Convert.ToBoolean(s)
                Case Opt.Lao2000 : Lao2000 = Convert.ToBoolean(s)
                ' Unknown options return the message text without changing or saving anything.
                Case Else : Return "Undefined user setting"
            End Select
        Catch
            Return sHold
        End Try
        ' Every successful change persists all options, not only the changed one.
        Save()
        Select Case nOpt
            Case Opt.WordList : LaoDictionary.Read()
        End Select
        Return sHold
    End Function
    ''' <summary>
    ''' Builds the bit mask handed to SetLaoKeyState: each enabled flag ORs in its MD_ bit, and the
    ''' mapped bit comes from MappingOn rather than from a field of this class.
    ''' </summary>
    Public Function State() As UInteger
        Dim nState As UInteger = 0
        If MappingOn Then nState = nState Or MD_MAPPED
        If Unicode Then nState = nState Or MD_UNICODE
        If Wrap Then nState = nState Or MD_WRAP
        If Constrain Then nState = nState Or MD_CONSTRAIN
        If Phonetic Then nState = nState Or MD_PHONETIC
        If Lao95 Then nState = nState Or MD_LAO95
        If UseZWSP Then nState = nState Or MD_USEZWSP
        If Lao2000 Then nState = nState Or MD_LAO2000
        Return nState
    End Function
    Public Sub Refresh(ByVal bSave As Boolean)
        ' Pushes the current flags to the keyboard state with MD_MASK, before optionally
        ' persisting them.
        SetLaoKeyState(State(), MD_MASK)
        If bSave Then Save()
    End Sub
    ''' <summary>
    ''' MemberwiseClone copies fields shallowly, so the clone shares the RomanFont array with the
    ''' original. SetOption replaces that array with a new one, but Load writes its elements in
    ''' place, which changes both.
    ''' </summary>
    Public Function Clone() As Settings
        Return DirectCast(MemberwiseClone(), Settings)
    End Function
End Class
