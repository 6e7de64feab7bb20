'---------------------------------------------------------------------------------------------------------
' A class to supply functions for processing strings containing Thai. The translations are held
' in a hard-coded table of Thai syllables and their Lao translations. The syllables are those which 
' can be written by a sequence of regular expression lines and which we have encountered in our Thai
' text files.
'
' We supply a single function to perform CyteNex for the string parameter and this calls either of these
' secondary functions
' ThaiLaoWord       Returns the Thai-Lao translation for syllables found in the dictionary
' 
' Supporting these functions we have a set of tests for character types, and patterns for Thai and Lao
' words that are defined in the RegEx sequence initialised with the Patterns array at run time.
' 
' An important part of getting a good translated result is to be able to segment the Thai text correctly
' into words.  
'---------------------------------------------------------------------------------------------------------
' VERSION HISTORY
' 8.23  Saving the first executable version
'       Add Patterns and use these to refine the action of IsThaiWord 
' 8.22    Add TThaiWord Collection of pairs of word/translation. 
'         Using this results in a migration to a much enhanced version of IsThaiWord
' 8.21    Use AscW in place of Asc so that characters are read by their Unicode values
'         This applies also to TestString in Options, GetLine in THaiLaoInput and GetInput in Translate
' 8.18b   Amend translation of syllables and CheckFinal as batch testing uncovered additional problems
' 8.18a   Amend Reordering to deal with pre-vowel compounding 
' 8.04    Further changes in the vowel tables to allow for vocalic final consonant sound 
' 8.03a   Reorganise the tables for vowel and consonant forms so that the first two tables hold the two
'         possible vowel forms and the third table can hold the options for vocalic final forms 
'         We need to use a discipline that this third table is either empty or has the same content as the
'         @Lao1 table. This needs to be cleaned.
' 8.01    This version of the class continues where version 6.01 left off. The earlier project CyteNex6
'         switches from supporting Microsoft Word documents to supporting ordinary text files. Further development
'         is mainly an ongoing refinement of the Thai-Lao translation algorithm.
' 8.01    Fix bug that allowed syllable final bad until then to be treated as pokmai if a good final followed 
'         and good initials can also be initials (in PatchKeepGoodPokmai)
'---------------------------------------------------------------------------------------------------------
Option Explicit On
Imports System.Text.RegularExpressions
Module ThaiStrings
    Public InteractiveTranslation As Boolean
    '-----------------------------------------------------------------------------------------------------
    ' Segment the Thai string s into two-element pairs. The first element is a word of Thai text, the
    ' second element is a number of spaces corresponding to the gap to the next Thai word. So we expect
    ' alternating elements of the returned array to be Thai or blank; the first and last elements will be
    ' blank.
    '-----------------------------------------------------------------------------------------------------
    Public Function ThaiSegments(ByVal s As String) As String()
        ' \p{Pd} keeps hyphen-like dashes inside a Thai run; a single trailing period is absorbed
        ' into the run.
        Const pat As String = "([\p{IsThai}\p{Pd}]+\.?)"    ' One or more Thai Characters followed by an optional period
        Dim rx, n, j, k As Integer
        Dim ThaiString As String()
        Dim reg As Regex = New Regex(pat)
        Dim matches As MatchCollection = reg.Matches(s)
        n = 2 * matches.Count
        ' Indices 0..2*Count: even entries are gaps, odd entries are Thai runs. With no match the
        ' array has one element holding the whole string, or "" when s is empty.
        ReDim ThaiString(0 To n)
        j = 0       ' points to latest word
        k = 1       ' points to next position for a word
        ' loop through pairs of Thai words and spaces
        For rx = 0 To matches.Count - 1
            ' First copy the following non-word string (if any) to the output array
            If matches(rx).Index + 1 > k Then
                ' Match.Index is 0-based while Mid$ and k are 1-based, hence the +1. Example: a
                ' run at Index 3 with k = 1 copies characters 1..3 as the gap.
                ThaiString(j) = Mid$(s, k, matches(rx).Index + 1 - k)
            Else
                ThaiString(j) = ""
            End If
            ' Now copy the following Thai Word
            ThaiString(j + 1) = matches(rx).Value
            j += 2
            ' k moves to the first 1-based position after this run.
            k = matches(rx).Index + matches(rx).Length + 1
        Next
        ' Now copy any remainder of the string following the last Thai
        If k <= s.Length Then
            ThaiString(j) = Mid$(s, k)
        Else
            ThaiString(j) = ""
        End If
        Return ThaiString
    End Function
    '-----------------------------------------------------------------------------------------------------
    Public Function ThaiToLao(ByVal s As String) As String
        '-------------------------------------------------------------------------------------------------
        ' Permit a call to this class at an early stage to initialise the tables if necessary using options
        '-------------------------------------------------------------------------------------------------
        If ThaiDictionary.Count = 0 Then ThaiDictionary.ReloadThaiLao(Nothing)
        '-------------------------------------------------------------------------------------------------
        ' Translate the Thai string s into Lao. This can be done even if s contains no Thai -- the final
        ' result is correct, with the exception that tildes will have been stripped from around any English 
        ' words it contains -- an argument in favour of identifying and removing English gobbets before
        ' calling ThaiToLao.
        '-------------------------------------------------------------------------------------------------
        Const MaxWordLen As Integer = 32            ' Assumed longest Thai word
        Dim Result, FirstSyllable As String
        Dim Sep As String = ChrW(&H200B)            ' zero-width space
        Dim n As Integer
        Dim lsb As Boolean
        Dim Candidates(MaxWordLen) As String
        Dim BadPattern(MaxWordLen) As Boolean
        Dim ls As String
        Dim ThaiSyllable As String
        Result = ""
        lsb = False
        Do While s.Length > 0
            ' Only the first 32 characters are tried as a first word on each pass.
            If s.Length < MaxWordLen Then
                n = s.Length
            Else
                n = MaxWordLen
            End If
            For j As Integer = 1 To MaxWordLen
                Candidates(j) = ""
            Next
            Dim s1 As Integer = 0
            Dim lsm As Integer = 0
            FirstSyllable = ""
            For i As Integer = 1 To n
                BadPattern(i) = False
                ' Possibly reduce word length because of disallowed break rule
                If ForbiddenBreak(s, i) Then Continue For
                ThaiSyllable = s.Substring(0, i)
                ' Dictionary has been set up in increasing length order.  Try the Dictionary first
                ls = ThaiLaoWord(ThaiSyllable)
                If ls.Length = 0 Then
                    ' Only if not found in dictionary: use ThaiLaoSyllable to translate syllable to Lao
                    ls = ThaiLaoSyllable(ThaiSyllable)
                End If
                If ls.Length > 0 Then
                    ' The syllable has a Lao equivalent, but is it part of a word?
                    ' LongestThaiWord finds the longest possible Thai word on the next part of s.
                    Dim nThai As Integer = i + LongestThaiWord(s.Substring(i))
                    ' Choose the prefix that covers the most text together with the longest word
                    ' after it. Example: if i = 2 gives 2 + 3 = 5 and i = 3 gives 3 + 1 = 4, the
                    ' 2-character prefix is kept. The full window (i = n) always replaces the
                    ' earlier choice when it translates.
                    If nThai > lsm Or i = n Then
                        s1 = i
                        lsm = nThai
                        FirstSyllable = ls
                        lsb = False
                    ElseIf nThai = lsm AndAlso i > 2 AndAlso BadPattern(i - 1) AndAlso InStr("กดบงนมวย", Right(ThaiSyllable, 1)) > 0 Then
                        ' Replacement pattern for this i value is no better than what we have already so say no more
                        s1 = i
                        ' Tie rule: with equal coverage, the longer prefix wins only if it ends in
                        ' one of these finals, i > 2, and length i - 1 was not a forbidden break.
                        lsm = nThai
                        FirstSyllable = ls
                        lsb = True
                    End If
                End If
                ' This ends True for every length not skipped by ForbiddenBreak, so BadPattern(i -
                ' 1) in the tie test below means the previous length was a permitted break.
                BadPattern(i) = True
            Next
            ' The fallback still takes one character, so every pass shortens s and the outer loop
            ' ends.
            If s1 = 0 Then
                ' This can happen only if the syllable is unknown and consists of a single Thai character
                ' The length of the word is already short and so the pattern check is skipped.
                s1 = 1
                FirstSyllable = ThaiLaoCharacter(s.Substring(0, 1))
            End If
            ' Units are joined by a zero-width space with none before the first, so the result can
            ' be split back into its parts.
            If Result.Length > 0 Then Result &= Sep
            Result &= FirstSyllable
            ' Now shift the slider and repeat the process
            s = s.Substring(s1)
        Loop
        Return Result
    End Function
    '-----------------------------------------------------------------------------------------------------
    ' Look for the longest Thai word at the leftmost position in the string
    '-----------------------------------------------------------------------------------------------------
    Private Function LongestThaiWord(ByVal s As String) As Integer
        Const MaxWordLen As Integer = 32            ' Assumed longest Thai word
        Dim n As Integer
        If s.Length < MaxWordLen Then
            n = s.Length
        Else
            n = MaxWordLen
        End If
        For i As Integer = n To 1 Step -1
            Dim ThaiSyllable, ls As String
            ' Possibly reduce word length because of disallowed break rule
            If ForbiddenBreak(s, i) Then Continue For
            ThaiSyllable = s.Substring(0, i)
            ' Dictionary has been set up in increasing length order.  Try the Dictionary first
            ls = ThaiLaoWord(ThaiSyllable)
            If ls.Length = 0 Then
                ' Only if not found in dictionary: use ThaiLaoSyllable to translate syllable to Lao
                ls = ThaiLaoSyllable(ThaiSyllable)
            End If
            ' Longest translatable prefix wins; 0 means none, including an empty s.
            If ls.Length > 0 Then Return i
        Next
        Return 0
    End Function
    '-----------------------------------------------------------------------------------------------------
    ' Convert the Thai word or gobbet of running text into Cytenex. The string is split into
    ' words by using a single space character that is invisible to the user and assumed not to clash
    ' with the display of any other symbol on the screen.  This way the result can be split into its
    ' component parts to perform positional adjustments with higher accuracy
    '-----------------------------------------------------------------------------------------------------
    Private Function LaoFromThai(ByVal s As String, ByRef FirstWordLength As Integer) As String
        FirstWordLength = 0
        If s.Length = 0 Then Return s
        Dim LaoSyllable As String
        Dim Sep As String = ChrW(&H200B)            ' zero-width space
        Const MaxWordLen As Integer = 32            ' Assumed longest Thai word
        Dim len1, l As Integer
        Dim Final As Boolean = False
        Dim n As Integer
        If s.Length < MaxWordLen Then
            n = s.Length
        Else
            n = MaxWordLen
        End If
        For i As Integer = n To 1 Step -1
            Dim ThaiSyllable, ls As String
            Dim b1 As Boolean = False
            ' Possibly reduce word length because of disallowed break rule
            If ForbiddenBreak(s, i) Then Continue For
            ThaiSyllable = s.Substring(0, i)
            ' Dictionary has been set up in increasing length order.  Try the Dictionary first
            ls = ThaiLaoWord(ThaiSyllable)
            If ls.Length > 0 Then
                b1 = CheckFinal(s, ThaiSyllable, ls)
                FirstWordLength = i
                ' A True from CheckFinal skips this length and tries a shorter one, so the last
                ' character can begin the next word.
                If Not b1 Then Return ls & Sep & LaoFromThai(s.Substring(i), len1)
            End If
        Next
        ' Syllable patterns are tried only after every dictionary length has failed or been
        ' rejected by CheckFinal.
        For i As Integer = n To 1 Step -1
            Dim ThaiSyllable, ls As String
            Dim b1 As Boolean = False
            ' Possibly reduce word length because of disallowed break rule
            If ForbiddenBreak(s, i) Then Continue For
            ThaiSyllable = s.Substring(0, i)
            ' Now try the syllable patterns
            ls = ThaiLaoSyllable(ThaiSyllable)
            If ls.Length > 0 Then
                b1 = CheckFinal(s, ThaiSyllable, ls)
                FirstWordLength = i
                If Not b1 Then Return ls & Sep & LaoFromThai(s.Substring(i), len1)
            End If
        Next
        If Final Then
            FirstWordLength = l
            Dim tbit = s.Substring(0, l)
            Dim rbit As String = ThaiLaoWord(tbit)
            Dim lbit = LaoFromThai(s.Substring(l), len1)
            Return rbit & Sep & lbit
        End If
        ' If neither of these was a word that is known to the database, but its first phoneme has a Lao
        ' equivalent, take that character as first character of the syllable and keep breaking.
        FirstWordLength = -1
        LaoSyllable = ThaiLaoCharacter(CStr(s.First))
        If s.Length > 1 Then
            ' No separator when a break after the first character is forbidden, so it stays joined
            ' to the text that follows.
            If Not ForbiddenBreak(s, 1) Then LaoSyllable &= Sep
            LaoSyllable &= LaoFromThai(s.Substring(1), len1)
        End If
        Return LaoSyllable
    End Function
    '-----------------------------------------------------------------------------------------------------
    ' Having translated a syllable of interest, we test a word made from the syllable and a second 
    ' syllable starting with the first consonant found in s just after the vowel part of the first syllable
    ' If this word translates into Lao and if we are interested in uniformity, then return True
    '-----------------------------------------------------------------------------------------------------
    Private Function CheckFinal(ByVal s As String, ByVal sThai As String, ByVal sLao As String) As Boolean
        ' Now if we have translated a syllable sLao from sThai, we are interested in whether the
        ' Lao translation of the vocalic tail of sThai is present in sLao
        Dim n As Integer = Len(sThai)
        ' At least three characters must follow sThai before the alternative split is considered.
        If s.Length > n + 2 Then
            Dim ls As String
            Dim ts As String
            ' Drop the last character of sThai and check whether what remains still translates;
            ' that character is then tried as the start of a dictionary word.
            ts = s.Substring(0, n - 1)
            ls = ThaiLaoWord(ts)
            If Len(ls) = 0 Then
                ls = ThaiLaoSyllable(ts)
            End If
            If Len(ls) > 0 Then
                ' jn runs so that n - 1 + jn reaches at most s.Length. Example: n = 3, s.Length =
                ' 7 tests s.Substring(2, 2) through s.Substring(2, 5).
                For jn As Integer = 2 To s.Length - n + 1
                    If ThaiLaoWord(s.Substring(n - 1, jn)).Length > 0 Then Return True
                Next
            End If
        End If
        Return False
    End Function
    '-----------------------------------------------------------------------------------------------------
    ' Taking the string expression s and a position in the string n. Decide whether that position satisfies
    ' a constraint in one of the three following cases. Consequently the syllable s cannot also include
    ' s(n-1) and must not be used as a syllable.
    ' 1.    s(n-1) is one of a particular set of vowel segments that mark the start of the next syllable
    ' 2.    s(n) is one of a set of tone endings signalling the end of the current syllable
    ' 3.    s(n) is one of a set of syllabic finals signalling the end of the current syllable
    '-----------------------------------------------------------------------------------------------------
    Private Function ForbiddenBreak(ByVal s As String, ByVal n As Integer) As Boolean
        Dim k As Integer
        ' n is a prefix length from 1 up; And evaluates both sides, so s(n - 1) is always read. A
        ' prefix ending in a leading vowel would split it from its consonant.
        If n > 0 And InStr("เแโใไ", CStr(s.ElementAt(n - 1))) Then Return True   ' These leading vowels are actually pre-consonant
        If n < s.Length Then
            k = AscW(s.ElementAt(n))
            ' Refuse the break when the next character is U+0E30..U+0E3A or U+0E47..U+0E4E; these
            ' attach to the preceding consonant and must stay in the same piece.
            If k >= 3632 And k <= 3642 Then Return True      ' tone ending or similar
            If k >= 3655 And k <= 3662 Then Return True      ' tone ending or similar
        End If
        Return False
    End Function
    '-----------------------------------------------------------------------------------------------------
    ' Translates the Thai word ts to a Lao equivalent. Returns null string if any syllable is not
    ' recognised.
    ' We use the Thai Dictionary.  If the option ThaiLaoSelection is set to "Cytenex" then
    ' the Thai entry will be of the form Thai*Lao and we expect to return just the Lao as the result
    ' string. As permitted by the third part of the option setting, curly brackets - if present in the 
    ' dictionary entry - will not be seen, so we return a conventional reading.
    '
    '10    If the Thai word is not in the list -- even with suffix stripped off, then return an empty string
    '      The presence of a '*' or '|*' character in the returned Lao translation indicates an initial
    '      iron consonant.  This (with PhDv §99) is to be written as a pokmai or 'inverted iron consonant'
    '      This aspect needs to be handled in BrireLor with a table of the initials of concern, so we
    '      remove the asterisk and set bDoInversion to True.
    '20    If no options are given for this word, then return the translation exactly as it appears in the
    '      dictionary.  There are no multiple translations, so the failure code 80 cannot occur.
    '30    If options are given for this word in the dictionary (all if these begin '{' and end with '}')
    '      then determine the user's choice and the default action:
    '40       Mode Iron* only    Return the unique reading found in the dictionary without any suffix
    '45       Mode Thai-Lao     The Thai-Lao tables have been initialised with the relevant ThaiLaoSelection value
    '50       Mode Thai-Lao/Sans As previous case, but if the number of options exceeds 4 then
    '          Keep N: Return reading found before any suffix is attached
    '          Discard				         Empty string, S30, S60.
    '          Re-thai            Original word in Thai, S75
    '70       Mode Interlinear   as for Mode Thai-Lao/Sans above
    '-----------------------------------------------------------------------------------------------------
    Public Function ThaiLaoWord(ByVal ts As String) As String
        ' Single characters are never looked up; ThaiLaoSyllable handles them.
        If ts.Length < 2 Then Return ""
        Dim s As String = ""
        If ThaiDictionary.Dict.TryGetValue(ts, s) Then
            ' The Thai Dictionary returns a String
            ' Step 40 The Cytenex only option simply returns the word unchanged if it exists at all
            If Initialization.Options.ThaiLaoSelection = ThaiLaoSelections.None Then Return ts
            ' An empty stored value falls through to "" and counts as not found.
            If s.Length > 0 Then
                Dim bAddStar As Boolean = False
                If s.Contains("*") Then
                    ' Step 10 Pick up the initial * symbol
                    bAddStar = True
                    ' Every "*" is removed, not just a leading one; bAddStar keeps the fact for
                    ' the Case 2 choice.
                    s = s.Replace("*", "")
                End If
                If s.Contains(",") Then
                    ' The translation contains alternatives separated by commas
                    Dim t, u As String
                    t = s.Split(","c)(0)
                    If InteractiveTranslation Then
                        ' Interactive output puts the Thai word ahead of the alternatives inside
                        ' the braces.
                        u = "{" & ts & "," & s & "}"
                    Else
                        u = "{" & s & "}"
                    End If
                    Select Case Initialization.Options.ThaiLaoSelection
                        Case 1
                            '50 Mode Thai-Lao/ N 
                            ' - take only the first option
                            Return t
                        Case 2
                            '50 Mode Thai-Lao/Discard
                            ' - take only the first option, but if there was an '*' return all the options
                            If bAddStar Then
                                Return u
                            Else
                                Return t
                            End If
                        Case 3
                            '50 Mode Thai-Lao/Re-Thai return all the options
                            Return u
                        Case Else
                            ' Any other setting takes the first option
                            Return t
                    End Select
                Else
                    ' Step 20
                    ' The translation contains no commas so there are no alternations.
                    Return s
                End If
            End If
        End If
        Return ""
    End Function
    '-----------------------------------------------------------------------------------------------------
    ' Applies the six translation patterns to the input syllable, given the replacements for the three
    ' phonemes. For ThaiLao selection equal to Lao only, we simply assume the script is already in Lao
    ' and return the parameter tThai unchanged.
    '-----------------------------------------------------------------------------------------------------
    Public Function ThaiLaoSyllable(ByVal tSyl As String) As String
        ' Strings over 9 characters are never treated as one syllable.
        If tSyl.Length > 9 Then Return ""
        If tSyl.Length = 1 Then
            ' Step 5:   Single Thai character marking the halting tone of a short atonic vowel form
            If Initialization.Options.ThaiLaoSelection = ThaiLaoSelections.None Then Return tSyl
            ' A lone ณ gets a fixed reading instead of its character mapping.
            If tSyl = "ณ" Then Return "ນະ"
            Return ThaiLaoCharacter(tSyl)
        End If
        Dim tInit, tFinal, tTone As String
        Dim m As Match
        Dim rx As Integer
        Dim lpat As ThaiLaoPattern
        ThaiLaoSyllable = ""
        lpat = Nothing  ' Keep compiler quiet
        ' Find the match pattern.  Note that if the following For loop fails to find a pattern match
        ' we are left with rx = PatternCount
        For rx = 0 To ThaiDictionary.PatternCount - 1
            lpat = ThaiDictionary.Patterns(rx)
            If lpat.rx.IsMatch(tSyl) Then Exit For
        Next rx
        If rx >= ThaiDictionary.PatternCount Then Return ""
        m = lpat.rx.Match(tSyl)
        tInit = m.Groups("initial").Value
        tTone = m.Groups("tone").Value
        tFinal = m.Groups("final").Value
        ' Rejects a tone sign together with a final ก, ด or บ in syllables over 3 characters.
        If tTone.Length > 0 And tFinal.Length > 0 And tSyl.Length > 3 And InStr("กดบ", tFinal) > 0 Then Return ""   'Thai error -- tone signs cannot follow these finals
        If Initialization.Options.ThaiLaoSelection = ThaiLaoSelections.None Then Return tSyl
        ' So now we have a match, we need to work on the Lao transcription
        tInit = ThaiLaoCharacter(tInit)
        tTone = ThaiLaoCharacter(tTone)
        tFinal = ThaiLaoCharacter(tFinal, True)
        ThaiLaoSyllable = lpat.Lao
        ' Order matters: template ບ is moved to "*" before the initial goes in, so a ບ inside
        ' tInit is never overwritten by the final. The final goes in after the initial, so a ກ
        ' inside tFinal is not taken for the initial slot.
        ThaiLaoSyllable = ThaiLaoSyllable.Replace("ບ", "*")    ' Handle cases where apparent 'bo baii' is really a high-tone ending
        ThaiLaoSyllable = ThaiLaoSyllable.Replace("ກ", tInit)
        ThaiLaoSyllable = ThaiLaoSyllable.Replace("*", tFinal)
        ' The tone placeholder is replaced last; when no tone sign was matched, tTone is empty and
        ' the placeholder is simply removed.
        ThaiLaoSyllable = ThaiLaoSyllable.Replace("່", tTone)
        Return ThaiLaoSyllable
    End Function
    '-----------------------------------------------------------------------------------------------------
    ' Input is a single Thai character. This is converted to CyteNex.  The flag Final helps to choose
    ' the correct character if two are available
    '-----------------------------------------------------------------------------------------------------
    Public Function ThaiLaoCharacter(ByVal t As String, Optional ByVal Final As Boolean = False) As String
        If t.Length = 0 Then Return t
        If Initialization.Options.ThaiLaoSelection = ThaiLaoSelections.None Then Return t
        ' For now convert each thai char to a Lao char if possible. Later we shall need to handle
        ' cases which are only uniquely determined in context by adjacent characters etc
        Dim i As Integer
        Dim ls As String = ""
        For i = 0 To t.Length - 1
            If IsThai(t.ElementAt(i)) Then
                Dim c As Integer = AscW(t.ElementAt(i))
                If Final Then
                    ' Table index is the code point minus U+0E01, so ก maps to entry 0. IsThai
                    ' accepts up to U+0E5B, so both tables need entries through index 90.
                    ls &= ThaiDictionary.Lao1(c - 3585)
                Else
                    ls &= ThaiDictionary.Lao0(c - 3585)
                End If
            Else
                ' Vietnamese vowels with accents and one acute ending, or other special Thai code not yet handled
                ls &= t.ElementAt(i)
            End If
        Next
        ' Finals and single characters skip the ຫ ligature step below.
        If Final Or ls.Length < 2 Then Return ls
        '---------------------------------------------------------------------------------------------------
        ' Replace cases where final ມ, ນ, or ລ follows ຫ by the combined form
        '---------------------------------------------------------------------------------------------------
        ls = ls.Replace("ຫມ", "ໝ")  ' Unstable.  Convert to standard initial
        ls = ls.Replace("ຫນ", "ໜ")  ' Unstable.  Convert to standard initial
        ls = ls.Replace("ຫລ", "ຫຼ")  ' Unstable.  Convert to standard initial
        Return ls
    End Function
    '-----------------------------------------------------------------------------------------------------
    ' StringServices Consonants -- Tests for a consonant.
    '   From TABLE 5 Thai Consonants
    '   Consonant Nos 15 and 16, although shown the same Thai script are actually  separate characters
    '   and actually classify differently though = mid-class consonant and = high-class consonant
    '   We call the version of the syllable with the mid class consonant the Final = @True Form. 
    '-----------------------------------------------------------------------------------------------------
    Private Function IsThaiConsonant(ByVal x) As Boolean
        ' A Char or String is tested by the code of its first character; any other value is
        ' compared as a number.
        If VarType(x) = vbChar Or VarType(x) = vbString Then Return IsThaiConsonant(AscW(x))
        Return (x >= 3585 And x <= 3630)
    End Function
    '-----------------------------------------------------------------------------------------------------
    ' StringServices .ThaiClusters  -- Tests for the presence of a consonant cluster at the beginning of
    '                                  the string cp.  
    '-----------------------------------------------------------------------------------------------------
    Private Function IsThaiCluster(ByVal cp As String) As Boolean
        If cp.Length < 2 Then Return False
        If cp.First = "ห" Then Return IsThaiSonorant(cp.ElementAt(1))
        ' Position in this list matters: only the first five (i < 6) may take ว or ล as a second
        ' consonant, while all may take ร.
        Dim i As Integer = InStr("กขคปผพถทษศซ", CStr(cp.First))
        If i > 0 Then
            If cp.ElementAt(1) = "ว" Or cp.ElementAt(1) = "ล" Then Return (i < 6)
            If cp.ElementAt(1) <> "ร" Then Return False
            If cp.Length < 3 Then Return True
            ' A second ร after the ร does not start a cluster.
            Return Not (cp.ElementAt(2) = "ร")
        End If
        Return False
    End Function
    '-----------------------------------------------------------------------------------------------------
    ' StringServices.ThaiFinals.  Vocalic Finals are those with lower-y shape to be found in segment 4 of
    ' the consonant table.  They return as mid-class consonants and so carry the final chinese pre-diacritic.
    ' The complex final symbol n. 31 ลัก์  does not appear in the sequence of characters in this range.
    '-----------------------------------------------------------------------------------------------------
    Private Function IsThaiFinal(ByVal x) As Boolean
        If VarType(x) = vbChar Or VarType(x) = vbString Then Return IsThaiFinal(AscW(x))
        If Not IsThaiConsonant(x) Then Return False
        Select Case x
            ' These are ก ง ด น บ ม ย ว, the same letters as the set tested in ThaiToLao.
            Case 3585, 3591, 3604, 3609, 3610, 3617, 3618, 3623
                Return True
            Case Else
                Return False
        End Select
    End Function
    '-----------------------------------------------------------------------------------------------------
    Private Function IsThaiSonorant(ByVal x) As Boolean
        If VarType(x) = vbChar Or VarType(x) = vbString Then Return InStr("งญนมยรลว", x) > 0
        ' Numeric codes are turned into a character and retested against the list.
        Return IsThaiSonorant(ChrW(x))
    End Function
    '-----------------------------------------------------------------------------------------------------
    Private Function IsThaiVPrefix(ByVal x) As Boolean  ' Identify vowel elements which precede consonants
        If VarType(x) = vbChar Or VarType(x) = vbString Then Return IsThaiVPrefix(AscW(x))
        Return (x >= 3648 And x <= 3652)
    End Function
    '-----------------------------------------------------------------------------------------------------
    Private Function IsThaiVSuffix(ByVal x) As Boolean
        If VarType(x) = vbChar Or VarType(x) = vbString Then Return IsThaiVSuffix(AscW(x))
        Return (x >= 3632 And x <= 3641)
    End Function
    '-----------------------------------------------------------------------------------------------------
    Private Function IsThaiTone(ByVal x) As Boolean
        If VarType(x) = vbChar Or VarType(x) = vbString Then Return IsThaiTone(AscW(x))
        Return (x >= 3656 And x <= 3660)
    End Function
    '-----------------------------------------------------------------------------------------------------
    ' StringServices.ThaiCharacter -- Test whether a given character is from the Thai Unicode block.
    '-----------------------------------------------------------------------------------------------------
    Private Function IsThai(ByVal x) As Boolean
        If VarType(x) = vbChar Or VarType(x) = vbString Then Return IsThai(AscW(x))
        ' U+0E01..U+0E5B; U+0E00 is excluded.
        Return (x > 3584 And x < 3676)
    End Function
    ' End of Module ThaiStrings
End Module
'------------------------------------------------------------------------------------------------------
'------------------------------------------------------------------------------------------------------
' A class to hold patterns for Thai-Lao translation
'------------------------------------------------------------------------------------------------------
Public Class ThaiLaoPattern
    Public Thai As String
    Public Lao As String
    Public rx As Regex
    Public Sub New(ByVal t As String, ByVal l As String)
        Thai = t
        Lao = l
        rx = New Regex(tvPattern(t))
    End Sub
    Private Function tvPattern(t As String) As String
        Dim c As Integer
        ' The pattern is anchored at both ends, so the whole syllable must match the template.
        tvPattern = "^"
        For i As Integer = 0 To t.Length - 1
            c = AscW(t.ElementAt(i))
            Select Case c
                Case 3585 ' Initial varies depending on tone, also permit single initials
                    ' ก in a template becomes the initial group: ห with a sonorant, a listed
                    ' consonant with ว, ล or ร, or any single consonant.
                    tvPattern &= "(?<initial>(ห[งญนมยรลว])|([กขคปผพถทษศซ][วลร])|([กขฃคฅฆงจฉชซฌญฎฏฐฑฒณดตถทธนบปผฝพฟภมยรฤลฦวศษสหฬอฮ]))"
                ' บ in a template becomes the final group that ThaiLaoSyllable reads by name.
                Case 3610 ' Note this must be a mid-mode consonant
                    tvPattern &= "(?<final>[กขฃคฅฆงจชฌญฎฏฐฑฒณดตถทธนบปพภมยรลวศษสฬ])"
                ' The first tone mark becomes an optional group, so a template with a tone slot
                ' also matches syllables without a tone sign.
                Case 3656   ' Form tone pattern with an optional tone character
                    tvPattern &= "(?<tone>[\u0E48\u0E49\u0E4A\u0E4B\u0E4C]?)"
                Case Else
                    tvPattern &= "\u" & c.ToString("X4")
            End Select
        Next
        Return tvPattern & "$"
    End Function
End Class
