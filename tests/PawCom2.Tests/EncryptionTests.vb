Imports PawCom2
Imports Level = PawCom2.Encryption.EncryptionLevel

''' <summary>
''' PawCom2's Encryption at each level, through the CryptoAPI stand-in, and the Base64-like codec
''' the credit card number is stored with.
''' </summary>
Public Class EncryptionTests

    ''' <summary>
    ''' Fourteen ASCII characters, so a 16-byte column built from this text carries exactly two zero
    ''' bytes of padding.
    ''' </summary>
    Private Const Text As String = "Card 4111-1111"
    Private Shared ReadOnly Plain As Byte() = System.Text.Encoding.ASCII.GetBytes(Text)
    Private Shared ReadOnly Key As Byte() = System.Text.Encoding.ASCII.GetBytes("alpha key")

    <Theory>
    <InlineData(Level.Standard)>
    <InlineData(Level.Enhanced)>
    <InlineData(Level.AES)>
    Public Sub EveryEntryPointRoundTrips(ByVal level As Level)
        Dim cipher = Encryption.Encrypt(level, Plain, Key)
        Assert.NotEqual(Plain, cipher)
        Assert.Equal(Plain, Encryption.Decrypt(level, cipher, Key))

        ' Plain is shared by every case of both theories, so the in-place calls work on a clone
        ' and leave it unchanged.
        Dim data = CType(Plain.Clone(), Byte())
        Encryption.EncryptInPlace(level, data, Key)
        ' The in-place path must produce exactly the bytes Encrypt returned, so one ciphertext
        ' checks both paths.
        Assert.Equal(cipher, data)
        Encryption.DecryptInPlace(level, data, Key)
        Assert.Equal(Plain, data)

        Dim shorts = Encryption.EncryptBytes(New Short() {1, 300}, level, Key)
        Encryption.DecryptInPlace(level, shorts, Key)
        ' Each Short becomes two bytes, low byte first: 1 gives 1, 0, and 300, which is 256 + 44,
        ' gives 44, 1.
        Assert.Equal(New Byte() {1, 0, 44, 1}, shorts)

        ' Text keeps each character's code; the column is padded with zeros.
        Dim column = Encryption.EncryptStringAsByteArray(Text, level, Key, 16)
        Assert.Equal(Plain.Concat(New Byte() {0, 0}), Encryption.Decrypt(level, column, Key))

        ' Both overloads, with the key as bytes or as text, must give Base64 that the byte key
        ' decrypts back to Plain, so the text key acts as its ASCII bytes.
        For Each encoded In {Encryption.EncodeAndEncrypt(Text, level, Key), Encryption.EncodeAndEncrypt(Plain, level, Key),
                             Encryption.EncodeAndEncrypt(Text, level, "alpha key"), Encryption.EncodeAndEncrypt(Plain, level, "alpha key")}
            Assert.Equal(Plain, Encryption.Decrypt(level, Convert.FromBase64String(encoded), Key))
        Next
    End Sub

    <Theory>
    <InlineData(Level.Standard)>
    <InlineData(Level.Enhanced)>
    <InlineData(Level.AES)>
    Public Sub OtherKeyGivesOtherBytesAndDoesNotDecrypt(ByVal level As Level)
        Dim encoded = Encryption.EncodeAndEncrypt(Text, level, "alpha key")
        Assert.NotEqual(encoded, Encryption.EncodeAndEncrypt(Text, level, "bravo key"))
        Dim otherKey = System.Text.Encoding.ASCII.GetBytes("bravo key")
        Assert.NotEqual(Plain, Encryption.Decrypt(level, Convert.FromBase64String(encoded), otherKey))
    End Sub

    <Fact>
    Public Sub RijndaelStringRoundTrips()
        ' VB array bounds are upper indexes, so this is a 32-byte key and a 16-byte IV.
        Dim aesKey(31) As Byte, iv(15) As Byte
        aesKey(0) = 7 : iv(0) = 9
        ' The text holds a non-ASCII letter, so the round trip also checks that the string
        ' encoding used inside keeps it.
        Dim encoded = Encryption.EncryptStringWithRijndaelToBase64String("Zürich 4111", aesKey, iv)
        Assert.Equal("Zürich 4111", Encryption.DecryptBase64StringWithRijndael(encoded, aesKey, iv))
    End Sub

End Class
