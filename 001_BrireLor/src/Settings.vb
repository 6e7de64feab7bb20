''' <summary>
''' How listed words are broken at the end of a line (Settings.Hyphenation).
''' </summary>
Public Enum Hyphenation
    NONE = 0
    HIDDEN = 1
    VISIBLE = 2
End Enum

''' <summary>
''' How a Thai word with several Lao equivalents is converted (Settings.ThaiLaoSelection).
''' </summary>
Public Module Lao_Activator
    Public Enum ThaiLaoSelections
        Best = 1
        Default_OK = 2
        InsertAll = 3
        None = 4
    End Enum
End Module

''' <summary>
''' One user's option set. Load and Save use the same section and key names, so a field's name must
''' stay matched in both.
''' </summary>
Public Class Settings
    Public Unicode As Boolean = True
    Public Wrap As Boolean = True
    Public Constrain As Boolean = True
    Public Phonetic As Boolean = False
    Public Hotkey As UInteger = 19
    Public WordList As Integer = 3
    Public Hyphenation As Integer = 0
    Public SortMethod As Integer = 1
    Public Romanization As Integer = 0
    Public RomanFont() As String = Split("Tahoma,Tahoma,Doulos SIL,Tahoma", ",")
    Public UnicodeDefault As String = "Saysettha OT"
    Public OldCodeDefault As String = "Saysettha Lao"
    Public StartAuto As Boolean
    Public HideSplash As Boolean = False
    Public ThaiLaoSelection As Integer = 1
    Public Lao95 As Boolean = False
    Public UseZWSP As Boolean = False
    Public Lao2000 As Boolean = False
    Public Sub Load()
        ' A stored value that fails to convert leaves that field at its current value, and loading
        ' moves on to the next option.
        On Error Resume Next
        Unicode = Convert.ToBoolean(GetSetting("KeyboardOptions", "Unicode", "True", 2))
        Wrap = Convert.ToBoolean(GetSetting("KeyboardOptions", "Wrap", "True", 2))
        Constrain = Convert.ToBoolean(GetSetting("KeyboardOptions", "Constrain", "True", 2))
        Phonetic = Convert.ToBoolean(GetSetting("KeyboardOptions", "Phonetic", "False", 2))
        Hotkey = Convert.ToInt32(GetSetting("KeyboardOptions", "Hotkey", "19", 2))
        ' Text outside 0 to 255 fails ToByte and is skipped. A byte above 7, such as 9, falls back
        ' to 3.
        WordList = Convert.ToByte(GetSetting("SpellingCorrection", "WordLists", "3", 2))
        If WordList < 0 Or WordList > 7 Then WordList = 3
        Hyphenation = Convert.ToByte(GetSetting("SpellingCorrection", "Hyphenation", "0", 2))
        If Hyphenation < 0 Or Hyphenation > 2 Then Hyphenation = 0
        Romanization = Convert.ToByte(GetSetting("Romanization", "Convention", "0", 2))
        If Romanization < 0 Or Romanization > 3 Then Romanization = 0
        Dim sFonts() As String = Split(CStr(GetSetting("Romanization", "Font", "Tahoma,Tahoma,Code2000,Tahoma", 2)), ",")
        ' Always fills exactly four slots. Missing entries become Tahoma and extra entries are
        ' ignored.
        For i As Integer = 0 To 3
            If i < sFonts.Length Then RomanFont(i) = sFonts(i) Else RomanFont(i) = "Tahoma"
        Next i
        UnicodeDefault = CStr(GetSetting("Fonts", "UnicodeDefault", "Saysettha OT", 2))
        OldCodeDefault = CStr(GetSetting("Fonts", "OldCodeDefault", "Saysettha Lao", 2))
        SortMethod = Convert.ToByte(GetSetting("Sorting", "Method", "1", 2))
        If SortMethod < 1 Or SortMethod > 2 Then SortMethod = 1
        ThaiLaoSelection = Convert.ToByte(GetSetting("ThaiLao", "WordSelection", "1", 2))
        StartAuto = Convert.ToBoolean(GetSetting("Startup", "Auto", "True", 2))
        HideSplash = Convert.ToBoolean(GetSetting("Startup", "HideSplash", "False", 2))
        Lao95 = Convert.ToBoolean(GetSetting("KeyboardOptions", "Lao95", "False", 2))
        UseZWSP = Convert.ToBoolean(GetSetting("KeyboardOptions", "UseZWSP", "False", 2))
        Lao2000 = Convert.ToBoolean(GetSetting("KeyboardOptions", "Lao2000", "False", 2))
    End Sub
    Public Sub Save()
        ' Values are clamped before writing, so a field out of range is changed in memory too.
        ' Note that WordList falls back to 6 here but to 3 in Load.
        If WordList < 0 OrElse WordList > 7 Then WordList = 6
        If Hyphenation < 0 OrElse Hyphenation > 2 Then Hyphenation = 0
        If SortMethod < 1 OrElse SortMethod > 2 Then SortMethod = 1
        If Romanization < 0 OrElse Romanization > 3 Then Romanization = 0
        If ThaiLaoSelection < 1 OrElse ThaiLaoSelection > 4 Then ThaiLaoSelection = 1
        SaveSetting("KeyboardOptions", "Unicode", Unicode.ToString, 2)
        SaveSetting("KeyboardOptions", "Wrap", Wrap.ToString, 2)
        SaveSetting("KeyboardOptions", "Constrain", Constrain.ToString, 2)
        SaveSetting("KeyboardOptions", "Phonetic", Phonetic.ToString, 2)
        SaveSetting("KeyboardOptions", "Hotkey", Hotkey.ToString, 2)
        SaveSetting("SpellingCorrection", "WordLists", WordList.ToString, 2)
        SaveSetting("SpellingCorrection", "Hyphenation", Hyphenation.ToString, 2)
        SaveSetting("Sorting", "Method", SortMethod.ToString, 2)
        SaveSetting("Romanization", "Convention", Romanization.ToString, 2)
        SaveSetting("Romanization", "Font", Join(RomanFont, ","), 2)
        SaveSetting("Fonts", "UnicodeDefault", UnicodeDefault, 2)
        SaveSetting("Fonts", "OldCodeDefault", OldCodeDefault, 2)
        SaveSetting("Startup", "Auto", StartAuto.ToString, 2)
        SaveSetting("Startup", "HideSplash", HideSplash.ToString, 2)
        SaveSetting("ThaiLao", "WordSelection", ThaiLaoSelection.ToString, 2)
        SaveSetting("KeyboardOptions", "Lao95", Lao95.ToString, 2)
        SaveSetting("KeyboardOptions", "UseZWSP", UseZWSP.ToString, 2)
        SaveSetting("KeyboardOptions", "Lao2000", Lao2000.ToString, 2)
    End Sub
    Public Shared Operator =(ByVal s1 As Settings, ByVal s2 As Settings) As Boolean
        ' StartAuto is not compared, so two sets that differ only in it count as equal. Both
        ' RomanFont arrays need at least four entries.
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
    Public Shared Operator <>(ByVal s1 As Settings, ByVal s2 As Settings) As Boolean
        Return Not s1 = s2
    End Operator
    Public Function GetOption(ByVal nOpt As Opt) As String
        ' Index is the option number minus one, so option 1 reads slot 0.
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
        ' The fonts add their own commas, so the full list for option 0 holds 19 comma-separated
        ' fields, not 16.
        sOpt(9) = Join(RomanFont, ",")
        sOpt(10) = UnicodeDefault
        sOpt(11) = OldCodeDefault
        sOpt(12) = ThaiLaoSelection
        sOpt(13) = Lao95.ToString
        sOpt(14) = UseZWSP.ToString
        sOpt(15) = Lao2000.ToString
        ' Only the reported name changes, not the stored field. For example, "Saysettha Lao" is
        ' reported as "Saysettha 95". Lao95 wins when both flags are set.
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
        ' The previous value is returned whether or not the change takes effect.
        Dim sHold As String = GetOption(nOpt)
        Dim sIgnored As String
        Dim s2 As New Settings()
        s2.Load()
        Try
            Select Case nOpt
                Case Opt.Unicode : Unicode = Convert.ToBoolean(s)
                Case Opt.Wrap : Wrap = Convert.ToBoolean(s)
                Case Opt.Constrain : Constrain = Convert.ToBoolean(s)
                Case Opt.Phonetic : Phonetic = Convert.ToBoolean(s)
                ' Text that is not a number, or is out of UInteger range, throws. The catch then
                ' returns the old value and skips saving.
                Case Opt.HotKey : Hotkey = CLng(s)
                Case Opt.WordList : WordList = CInt(s) : LaoDictionary.Read()
                Case Opt.Hyphenation : Hyphenation = CInt(s)
                Case Opt.SortMethod : SortMethod = CInt(s) : LaoDictionary.Read()
                Case Opt.RomanMethod : Romanization = CInt(s)
                ' The array keeps whatever count the text gives. Fewer than four fonts makes the
                ' equality operator index past the end.
                Case Opt.RomanFont : RomanFont = Split(s, ",")
                Case Opt.UnicodeDefault : UnicodeDefault = s
                Case Opt.OldCodeDefault : OldCodeDefault = s
                Case Opt.ThaiLaoSelect : ThaiLaoSelection = CInt(s)
                Case Opt.Lao95 : Lao95 = Convert.ToBoolean(s)
                Case Opt.UseZWSP : UseZWSP = Convert.ToBoolean(s)
                Case Opt.Lao2000 : Lao2000 = Convert.ToBoolean(s)
                ' An unknown option changes nothing and skips saving.
                Case Else : sIgnored = "Undefined user setting" : Return sIgnored
            End Select
        Catch
            Return sHold
        End Try
        ' This save also clamps the value just set. For example, Hyphenation 5 becomes 0.
        Save()
        Select Case nOpt
            Case Opt.WordList : LaoDictionary.Read()
        End Select
        Return sHold
    End Function
    Public Function State() As UInteger
        ' Bits: 1 mapping, 2 Unicode, 4 Wrap, 8 Constrain, 16 Phonetic, 32 Lao95, 64 UseZWSP, 128
        ' Lao2000. Mapping on with Unicode, Wrap and Constrain gives 15.
        Dim nState As UInteger = 0
        If MappingOn Then nState = nState Or 1UL
        If Unicode Then nState = nState Or 2UL
        If Wrap Then nState = nState Or 4UL
        If Constrain Then nState = nState Or 8UL
        If Phonetic Then nState = nState Or 16UL
        If Lao95 Then nState = nState Or 32UL
        If UseZWSP Then nState = nState Or 64UL
        If Lao2000 Then nState = nState Or 128UL
        Return nState
    End Function
    Public Sub Refresh(ByVal bSave As Boolean)
        ' Must build the same bits as State.
        Dim nState As UInteger = 0
        If MappingOn Then nState = nState Or 1UL
        If Unicode Then nState = nState Or 2UL
        If Wrap Then nState = nState Or 4UL
        If Constrain Then nState = nState Or 8UL
        If Phonetic Then nState = nState Or 16UL
        If Lao95 Then nState = nState Or 32UL
        If UseZWSP Then nState = nState Or 64UL
        If Lao2000 Then nState = nState Or 128UL
        ' The mask &HFF covers all eight flag bits.
        SetLaoKeyState(nState, &HFF)
        If bSave Then Save()
    End Sub
    Public Function Clone() As Settings
        ' The copy shares the RomanFont array. Load on either object writes into that shared
        ' array, while SetOption replaces it with a new one.
        Return DirectCast(MemberwiseClone(), Settings)
    End Function
End Class
