''' <summary>
''' Checks each WFClass.Regedit transform on fixed inputs: digests against known values, and each
''' cipher, encoding or reordering against its inverse.
''' </summary>
Public Class RegeditTests
    ''' <summary>
    ''' xUnit makes a new instance of this class for each test, so no state carries between tests.
    ''' </summary>
    Private ReadOnly reg As New WFClass.Regedit()

    <Fact>
    Public Sub EncryptPasswordGivesUpperHexDigestForKnownFormatsOnly()
        ' The format name matches only in lower case, and unknown names such as sha256 give an
        ' empty string.
        Assert.Equal("A98DD75BD4EA27CA8DCDFD604F907E06161E6CFE", reg.EncryptPassword("abc", "sha1"))
        Assert.Equal("90DAD17FCFF9DC007EECF3757E79146E", reg.EncryptPassword("abc", "md5"))
        Assert.Equal("", reg.EncryptPassword("abc", "SHA1"))
        Assert.Equal("", reg.EncryptPassword("abc", "sha256"))
    End Sub

    <Fact>
    Public Sub TextNetRoundTripsAndRejectsNonBase64()
        Dim text As String = "硬件序列号 serial 12:AB"
        Dim cipher As String = reg.EncryptTextNet(text)
        Assert.NotEqual(text, cipher)
        Assert.Equal(text, reg.DecryptTextNet(cipher))
        ' Input that is not Base64 gives an empty string rather than an exception.
        Assert.Equal("", reg.DecryptTextNet("not base64!"))
    End Sub

    <Fact>
    Public Sub EncryptOfMacIsEighteenCharactersAndDeEncryptsBack()
        Dim mac As String = "00:1A:2B:3C:4D:5E"
        Dim encrypted As String = reg.Encrypt(mac)
        Assert.Equal(18, encrypted.Length)
        Assert.Equal(mac, reg.DeEncrypt(encrypted))
    End Sub

    <Fact>
    Public Sub EncipherGivesHexOfCyclicKeyXorAndDecipherReverses()
        ' Key bytes repeat: 61 xor 6B gives 0A, 62 xor 65 gives 07, 63 xor 79 gives 1A, and d
        ' reuses k to give 0F.
        Assert.Equal("0A071A0F", reg.Encipher("abcd", "key"))
        Assert.Equal("abcd", reg.Decipher("0A071A0F", "key"))
    End Sub

    <Fact>
    Public Sub ReverseEditDropsColonsAndReversesAndDeverseEditRestores()
        ' Colons go first, then the 12 characters reverse; DeverseEdit puts a colon back after
        ' every pair.
        Assert.Equal("E5D4C3B2A100", reg.reverseEdit("00:1A:2B:3C:4D:5E"))
        Assert.Equal("00:1A:2B:3C:4D:5E", reg.DeverseEdit("E5D4C3B2A100"))
    End Sub

    <Fact>
    Public Sub DecodeUndoesEncodeIncludingWrappedBytes()
        Dim key As String = FormTests.Key
        ' Twelve hex digits plus 16 tildes make 28 characters, so 58 digits is a 2-digit seed plus
        ' 2 per character.
        Dim text As String = "3E51C40B53A2~~~~~~~~~~~~~~~~"
        Dim encoded As String = reg.Encode(text, key)
        Assert.Matches("^[0-9A-F]{58}$", encoded)
        Assert.Equal(text, reg.Decode(encoded, key))
        ' Seed FF with "A": 65 + 255 wraps to 65, XOR "!" gives 60.
        Assert.Equal("A", reg.Decode("FF60", key))
    End Sub
End Class
