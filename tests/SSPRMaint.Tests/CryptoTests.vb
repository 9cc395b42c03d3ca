Imports System.Text
Imports SSPRMaint

Public Class CryptoTests

    ''' <summary>
    ''' Encodes the text as UTF-16 and returns the buffer that EncryptRecord fills through its last
    ''' argument.
    ''' </summary>
    Private Shared Function Encrypt(id As Integer, plain As String, k1 As Byte(), k2 As Byte()) As Byte()
        Dim enc As Byte() = Nothing
        Crypto.EncryptRecord(id, Encoding.Unicode.GetBytes(plain), k1, k2, enc)
        Return enc
    End Function

    <Fact>
    Public Sub RecordEncryptedWithTheMasterKeysDecryptsToTheSameValue()
        ' Loads the master keys into the shared Crypto.k1 and Crypto.k2 fields, which both tests
        ' then pass back in.
        Crypto.GetMasterKeys(Crypto.k1, Crypto.k2, Nothing)
        Dim enc As Byte() = Encrypt(94, "7257", Crypto.k1, Crypto.k2)
        Dim dec As Byte() = Nothing
        Crypto.DecryptRecord(94, enc, Crypto.k1, Crypto.k2, dec)
        Assert.Equal("7257", Encoding.Unicode.GetString(dec))
    End Sub

    <Fact>
    Public Sub RecordReadUnderAnotherIdOrAlteredIsRefused()
        Crypto.GetMasterKeys(Crypto.k1, Crypto.k2, "Second")
        Dim enc As Byte() = Encrypt(12, "alerts@example.org", Crypto.k1, Crypto.k2)
        Dim dec As Byte() = Nothing
        ' The record was encrypted under id 12, so reading it as 13 is refused.
        Assert.Throws(Of ApplicationException)(Sub() Crypto.DecryptRecord(13, enc, Crypto.k1, Crypto.k2, dec))
        ' Flips the lowest bit of the byte 20 from the end, so enc needs at least 20 bytes.
        ' Decrypting under the right id must still fail.
        enc(enc.Length - 20) = enc(enc.Length - 20) Xor CByte(1)
        Assert.Throws(Of ApplicationException)(Sub() Crypto.DecryptRecord(12, enc, Crypto.k1, Crypto.k2, dec))
    End Sub

End Class
