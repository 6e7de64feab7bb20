<Collection("BrireLor")>
Public Class DictionaryTests

    <Fact>
    Public Sub AddsAndDeletesAUserWord()
        Using connect = Initialization.ConnectCyteNexDatabase(False)
            connect.Open()
            Assert.True(LaoDictionary.AddWordToUserList("ກາງຄືນ", connect, False))
            Assert.True(LaoDictionary.UserWord("ກາງຄືນ"))
            Assert.False(LaoDictionary.AddWordToUserList("ກາງຄືນ", connect, False))
            Assert.True(LaoDictionary.DeleteWordFromUserList("ກາງຄືນ", connect))
            Assert.False(LaoDictionary.UserWord("ກາງຄືນ"))
            ' A built-in word is not removed.
            Assert.False(LaoDictionary.DeleteWordFromUserList("ລາວ", connect))
            connect.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ConvertsThaiByWordListAndPatterns()
        ' A second key that the Thai comparer takes as รัก (it differs by a joiner) loses no later word.
        Setup.ThaiLaoSql("INSERT INTO tlWordList (Thai,Lao,dflt) VALUES (?,?,?)", "รัก" & ChrW(&H200C), "ຮັກ", True)
        Try
            ThaiDictionary.ReloadThaiLao()
        Finally
            Setup.ThaiLaoSql("DELETE FROM tlWordList WHERE Thai=?", "รัก" & ChrW(&H200C))
        End Try
        Assert.Equal("ສະບາຍດີ", ThaiStrings.ThaiToLao("สวัสดี"))
        ThaiDictionary.ReloadThaiLao()
        ' Not in the list: the syllable templates give ກິນ for กิน.
        Assert.Equal("ກິນ", ThaiStrings.ThaiToLao("กิน"))
        ' Two Lao choices: the default one comes first.
        Assert.Equal("ຮັກ", ThaiStrings.ThaiToLao("รัก"))
    End Sub

End Class
