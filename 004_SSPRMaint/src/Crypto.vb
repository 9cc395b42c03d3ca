Imports System
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.IO
Public Module Crypto
    Private Const SSPR_RSA_Token_Name As String = "CN=Jalremex-SSPR-Token"
    Const RSAKeyHdrLen As Integer = 9
    Const RSAKeyFtrLen As Integer = 5
    Friend Const expectedKeyLen As Integer = 32 ' 256 bits
    Friend Const expectedBlkSize As Integer = 16
    Friend Const expectedSessKeyLen As Integer = 64
    Friend Const expectedMac256KeyLen As Integer = 64
    Friend Const expectedMacLen As Integer = 32
    Friend Const maxDataBytes As Integer = 600
    Public k1(expectedKeyLen - 1) As Byte
    Public k2(expectedKeyLen - 1) As Byte
    Public ak1(expectedKeyLen - 1) As Byte
    Public ak2(expectedKeyLen - 1) As Byte
    Public Enum dlEnc
        LenID = 4
        LenMAC = expectedMacLen
        LenSalt = expectedBlkSize
        MAC = 0
        Salt1 = MAC + LenMAC
        Data = Salt1 + LenSalt
        LenExtra = expectedSessKeyLen
        ID = Salt1 - LenID
    End Enum

    Public Enum dlOut
        LenIV = expectedBlkSize
        LenSalt = expectedBlkSize
        LenSKey = expectedSessKeyLen
        IV = 0
        SKey = LenIV
        Data = SKey + LenSKey
    End Enum

    Public Sub GetWebsiteKey(ByRef k1 As Byte(), ByRef c1 As Byte(), _
                            ByVal c1off As Integer, ByVal c1len As Integer)
        Dim cert1 As Byte() = Nothing
        Dim salt As Byte()
        Dim combinedSalt(63) As Byte
        Dim crt As X509Certificate2
        salt = Nothing
        crt = Nothing

        Try
            Dim store As New X509Store(StoreName.My, StoreLocation.LocalMachine)
            store.Open(OpenFlags.ReadOnly)
            Try
                crt = store.Certificates.OfType(Of X509Certificate2)().Single(Function(crt1 As X509Certificate2) crt1.SubjectName.Name.Equals(SSPR_RSA_Token_Name, StringComparison.OrdinalIgnoreCase))
            Catch ex As Exception
                Throw New ApplicationException("Certificate Error1", ex)
            Finally
                store.Close()
            End Try
            If IsNothing(crt) Then
                Throw New ApplicationException("Certificate not found 1")
            End If

            Dim mpk1 As PublicKey = crt.PublicKey
            cert1 = mpk1.EncodedKeyValue.RawData
            Dim saltLen As Integer = 14

            ' Copy the salt used to generate the master 
            Array.Copy(cert1, RSAKeyHdrLen, combinedSalt, 0, saltLen)
            ' Copy the extra salt provided in c1
            Array.Copy(c1, c1off, combinedSalt, saltLen, c1len)

            'Get the length of the modulus in bytes
            Dim modLen As Integer = (cert1.Length - saltLen - RSAKeyHdrLen - RSAKeyFtrLen)
            ReDim salt(modLen - 1)

            ' Extract the modulus from the certificate
            Array.Copy(cert1, RSAKeyHdrLen + saltLen, salt, 0, modLen)

            Dim pkg As Rfc2898DeriveBytes = Nothing
            Try
                'Generate k1 BUS key
                pkg = New Rfc2898DeriveBytes(salt, combinedSalt, 1500)
                k1 = pkg.GetBytes(k1.Length)
            Catch ex As Exception
                Throw New ApplicationException("Crypto Error 1", ex)
            Finally
                If Not IsNothing(pkg) Then
                    pkg.Reset()
                    pkg.Dispose()
                    pkg = Nothing
                End If
            End Try
        Catch ex As Exception
            Throw New ApplicationException("Crypto Error 2", ex)
        Finally
            If Not IsNothing(salt) Then
                For i As Integer = 0 To salt.Length - 1
                    salt(i) = 0
                Next
            End If

            If Not IsNothing(combinedSalt) Then
                For i As Integer = 0 To combinedSalt.Length - 1
                    combinedSalt(i) = 0
                Next
            End If

            If Not IsNothing(cert1) Then
                For i As Integer = 0 To cert1.Length - 1
                    cert1(i) = 0
                Next
            End If
            If Not IsNothing(crt) Then
                crt.Reset()
                crt = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This function is independant of who is running it. It uses the same RSA key to generate the same K1 and K2 keys
    ''' for every user, machine, instance...
    ''' </summary>
    ''' <param name="k1">Byte array that will contain k1.Length bytes on return</param>
    ''' <param name="k2">Byte array that will contain k2.Length bytes on return</param>
    ''' <remarks>The result is based on the RSA key of the certificate so can't easily be reverse engineered</remarks>
    Public Sub GetMasterKeys(ByRef k1 As Byte(), ByRef k2 As Byte(), ByVal inam As String)
        Dim cert1 As Byte() = Nothing
        Dim pk(63) As Byte
        Dim salt As Byte()
        Dim crt As X509Certificate2
        salt = Nothing
        crt = Nothing

        Try
            Dim store As New X509Store(StoreName.My, StoreLocation.LocalMachine)
            store.Open(OpenFlags.ReadOnly)
            Try
                crt = store.Certificates.OfType(Of X509Certificate2)().Single(Function(crt1 As X509Certificate2) crt1.SubjectName.Name.Equals(SSPR_RSA_Token_Name, StringComparison.OrdinalIgnoreCase))
            Catch ex As Exception
                Throw New ApplicationException("Certificate Error2", ex)
            Finally
                store.Close()
            End Try
            If IsNothing(crt) Then
                Throw New ApplicationException("Certificate not found 2")
            End If

            Dim mpk1 As PublicKey = crt.PublicKey
            cert1 = mpk1.EncodedKeyValue.RawData

            ' Copy the salt used to generate the master 
            Array.Copy(cert1, RSAKeyHdrLen, pk, 0, pk.Length)

            'Get the length of the modulus in bytes
            Dim modLen As Integer = (cert1.Length - pk.Length - RSAKeyHdrLen - RSAKeyFtrLen)
            Dim namedatabytes As Byte() = Nothing
            Dim namedatalen As Integer = 0
            If Not String.IsNullOrWhiteSpace(inam) Then
                namedatabytes = Encoding.Unicode.GetBytes(inam)
                namedatalen = namedatabytes.Length
            End If
            ReDim salt(modLen + namedatalen - 1)
            If Not IsNothing(namedatabytes) Then
                Array.Copy(namedatabytes, salt, namedatalen)
            End If
            Array.Copy(cert1, RSAKeyHdrLen + pk.Length, salt, namedatalen, modLen)

            Dim pkg As Rfc2898DeriveBytes = Nothing
            Try
                'Generate k1 BUS key
                pkg = New Rfc2898DeriveBytes(salt, pk, 1500)
                k1 = pkg.GetBytes(k1.Length)
                k2 = pkg.GetBytes(k2.Length)
            Catch ex As Exception
                Throw New ApplicationException("Crypto Error 3", ex)
            Finally
                If Not IsNothing(pkg) Then
                    pkg.Reset()
                    pkg.Dispose()
                    pkg = Nothing
                End If
            End Try
        Catch ex As Exception
            Throw New ApplicationException("Crypto Error 4", ex)
        Finally
            If Not IsNothing(salt) Then
                For i As Integer = 0 To salt.Length - 1
                    salt(i) = 0
                Next
            End If

            If Not IsNothing(pk) Then
                For i As Integer = 0 To pk.Length - 1
                    pk(i) = 0
                Next
            End If

            If Not IsNothing(cert1) Then
                For i As Integer = 0 To cert1.Length - 1
                    cert1(i) = 0
                Next
            End If
            If Not IsNothing(crt) Then
                crt.Reset()
                crt = Nothing
            End If
        End Try
    End Sub
    Public Sub GetAppKeys(ByRef k1 As Byte(), ByRef k2 As Byte(), ByVal inam As String)
        Dim dat(63) As Byte
        Dim salt As Byte() = Nothing
        Dim namedatabytes As Byte() = Nothing
        Try
            Dim saltlen As Integer
            Dim namedatalen As Integer = 0
            If Not String.IsNullOrWhiteSpace(inam) Then
                namedatabytes = Encoding.Unicode.GetBytes(inam)
                namedatalen = namedatabytes.Length
            End If
            Array.Copy(namedatabytes, 0, dat, 0, dat.Length)
            saltlen = namedatabytes.Length - dat.Length
            ReDim salt(saltlen - 1)
            Dim pkg As Rfc2898DeriveBytes = Nothing
            Try
                'Generate k1 BUS key
                pkg = New Rfc2898DeriveBytes(salt, dat, 1500)
                k1 = pkg.GetBytes(k1.Length)
                k2 = pkg.GetBytes(k2.Length)
            Catch ex As Exception
                Throw New ApplicationException("Crypto Error 12", ex)
            Finally
                If Not IsNothing(pkg) Then
                    pkg.Reset()
                    pkg.Dispose()
                    pkg = Nothing
                End If
            End Try
        Catch ex As Exception
            Throw New ApplicationException("Crypto Error 13", ex)
        Finally
            If Not IsNothing(salt) Then
                For i As Integer = 0 To salt.Length - 1
                    salt(i) = 0
                Next
            End If
            If Not IsNothing(dat) Then
                For i As Integer = 0 To dat.Length - 1
                    dat(i) = 0
                Next
            End If
            If Not IsNothing(namedatabytes) Then
                For i As Integer = 0 To namedatabytes.Length - 1
                    namedatabytes(i) = 0
                Next
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Encrypt a block with hmac etc. to make it impossible to determine the key used or any other parameters...
    ''' Only the IV is in plaintext, the session key and the data (with its hmac and salts) are encrypted
    ''' </summary>
    ''' <param name="id">The 32 bit incremental identifier used to validate the records as belonging together :- (order id) one for example</param>
    ''' <param name="idata">The data to be encrypted (may be string, xml, binary - anything)</param>
    ''' <param name="key1">The master key used to encrypt the random session key</param>
    ''' <param name="key2">The second master key used to provide the HMAC protection - this should be unique to
    ''' each application.</param>
    ''' <param name="odata">The output data with the IV, the encrypted session key and the ciphertext combined</param>
    ''' <remarks><para>
    ''' Data construction
    ''' Populate the area of data to be hmac'ed as follows 0-31 for hmac (28-31 hold the id while hashing), 32-47 for salt,
    ''' 48-47+datalen for data, last 16 bytes for a second salt</para>
    ''' <para>Populate the salts etc. with cryptographically strong random byte values using the .Net RNGCryptoServiceProvider class</para>
    ''' Calculate the HMAC over the id, salts and data using key2
    ''' Copy the hmac to the head of the data
    ''' Encrypt the data with a random AES session key and a random IV
    ''' Encrypt the session key (padded with random bytes) with key1 and the reversed IV
    ''' Data is output as follows:- reversed IV(16) ^ encrypted session key(64) ^ encrypted data
    ''' </remarks>
    Public Sub EncryptRecord(ByVal id As Int32, ByRef idata As Byte(), ByRef key1 As Byte(), ByRef key2 As Byte(), ByRef odata As Byte())
        Dim alg As AesCryptoServiceProvider
        Dim tmp(idata.Length + dlEnc.LenExtra - 1) As Byte
        Dim iv(dlOut.LenIV - 1) As Byte
        Dim tmp2(expectedBlkSize - 1) As Byte
        Dim idby As Byte()
        Dim hmac As Byte() = Nothing
        Dim sessionKeySalt As Byte() = Nothing
        Dim tmp3 As Byte() = Nothing
        Dim tmp4 As Byte() = Nothing
        Dim final1 As Byte() = Nothing

        idby = BitConverter.GetBytes(id)
        alg = Aes.Create

        Try
            Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider
                Using hmacsha256 As New System.Security.Cryptography.HMACSHA256(key2)
                    ' Fill in the salts
                    rng.GetNonZeroBytes(tmp2)
                    Array.Copy(tmp2, 0, tmp, dlEnc.Salt1, expectedBlkSize)
                    rng.GetNonZeroBytes(tmp2)
                    Array.Copy(tmp2, 0, tmp, tmp.Length - expectedBlkSize, expectedBlkSize)

                    'Fill in the data
                    Array.Copy(idata, 0, tmp, dlEnc.Data, idata.Length)
                    'Fill in the id
                    Array.Copy(idby, 0, tmp, dlEnc.ID, 4)
                    'Calculate and fill in the hmac
                    hmac = hmacsha256.ComputeHash(tmp, dlEnc.ID, tmp.Length - dlEnc.ID)
                    Array.Copy(hmac, 0, tmp, 0, expectedMacLen)

                    Dim bsbits As Integer
                    bsbits = alg.LegalKeySizes(0).MaxSize
                    alg.KeySize = bsbits
                    bsbits = bsbits \ 8
                    sessionKeySalt = (Array.CreateInstance(GetType(Byte), bsbits))
                    tmp3 = (Array.CreateInstance(GetType(Byte), bsbits + expectedBlkSize))

                    Try
                        ' Fill in and encrypt the data first
                        rng.GetNonZeroBytes(sessionKeySalt)

                        alg.Key = sessionKeySalt
                        rng.GetNonZeroBytes(iv)
                        alg.IV = iv
                        doencryption(alg, False, tmp, 0, tmp.Length, tmp4)
                        ReDim odata(tmp4.Length + dlOut.Data - 1)
                        If odata.Length > maxDataBytes Then
                            Throw New ApplicationException("Data too long")
                        End If
                        Array.Copy(tmp4, 0, odata, dlOut.Data, tmp4.Length)

                    Catch ex As Exception
                        Throw New ApplicationException("Crypto Error 5", ex)
                    End Try

                    Try
                        ' Next encrypt the session key padded with 8 random bytes on each side
                        alg.Key = key1
                        ' IV has to be reversed and used for the session key
                        Array.Reverse(iv)
                        alg.IV = iv
                        Array.Copy(iv, 0, odata, dlOut.IV, dlOut.LenIV)

                        rng.GetNonZeroBytes(tmp2)
                        Array.Copy(tmp2, 0, tmp3, 0, 8)
                        Array.Copy(sessionKeySalt, 0, tmp3, 8, bsbits)
                        Array.Copy(tmp2, 8, tmp3, tmp3.Length - 8, 8)

                        doencryption(alg, False, tmp3, 0, tmp3.Length, final1)
                        Array.Copy(final1, 0, odata, dlOut.SKey, dlOut.LenSKey)
                    Catch ex As Exception
                        Throw New ApplicationException("Crypto Error 6", ex)
                    End Try
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("Crypto Error 7", ex)
        Finally
            alg.Clear()
            If Not IsNothing(tmp) Then
                For i As Integer = 0 To tmp.Length - 1
                    tmp(i) = 0
                Next
            End If
            If Not IsNothing(iv) Then
                For i As Integer = 0 To iv.Length - 1
                    iv(i) = 0
                Next
            End If
            If Not IsNothing(tmp2) Then
                For i As Integer = 0 To tmp2.Length - 1
                    tmp2(i) = 0
                Next
            End If
            If Not IsNothing(hmac) Then
                For i As Integer = 0 To hmac.Length - 1
                    hmac(i) = 0
                Next
            End If
            If Not IsNothing(sessionKeySalt) Then
                For i As Integer = 0 To sessionKeySalt.Length - 1
                    sessionKeySalt(i) = 0
                Next
            End If
            If Not IsNothing(tmp3) Then
                For i As Integer = 0 To tmp3.Length - 1
                    tmp3(i) = 0
                Next
            End If
            If Not IsNothing(final1) Then
                For i As Integer = 0 To final1.Length - 1
                    final1(i) = 0
                Next
            End If
            If Not IsNothing(tmp4) Then
                For i As Integer = 0 To tmp4.Length - 1
                    tmp4(i) = 0
                Next
            End If
        End Try
    End Sub

    Friend Sub doencryption(ByVal alg As SymmetricAlgorithm, ByVal decrypt As Boolean, ByRef ibytes As Byte(), ByVal ioffset As Integer, ByVal ilength As Integer, ByRef obytes As Byte())
        Using ms As New MemoryStream()
            Dim cryptor As ICryptoTransform = Nothing
            If decrypt Then
                cryptor = alg.CreateDecryptor()
            Else
                cryptor = alg.CreateEncryptor()
            End If
            Try
                Using cs As New CryptoStream(ms, cryptor, CryptoStreamMode.Write)
                    cs.Write(ibytes, ioffset, ilength)
                    cs.FlushFinalBlock()
                End Using
                obytes = ms.ToArray()
            Catch ex As Exception
                Throw New ApplicationException("Doencryption error", ex)
            Finally
                If Not IsNothing(cryptor) Then
                    cryptor.Dispose()
                    cryptor = Nothing
                End If
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Decrypt the data encrypted with the Encrypt function above
    ''' </summary>
    ''' <param name="id">The 4 byte idempotent identifier</param>
    ''' <param name="idata">Encrypted data</param>
    ''' <param name="key1">Master key 1</param>
    ''' <param name="key2">Master key 2</param>
    ''' <param name="odata">Decrypted data</param>
    Public Sub DecryptRecord(ByVal id As Int32, ByRef idata As Byte(), ByRef key1 As Byte(), ByRef key2 As Byte(), ByRef odata As Byte())
        Dim alg As AesCryptoServiceProvider
        Dim tmp2(31) As Byte
        Dim iv(expectedBlkSize - 1) As Byte
        Dim hmac(31) As Byte
        Dim newhmac(31) As Byte
        Dim idby As Byte()
        Dim tmp As Byte()
        Dim final As Byte()

        tmp = Nothing
        final = Nothing

        idby = BitConverter.GetBytes(id)
        alg = Aes.Create

        Try
            ' Get the IV
            Array.Copy(idata, 0, iv, 0, expectedBlkSize)

            Dim bsbits As Integer
            bsbits = alg.LegalKeySizes(0).MaxSize
            alg.KeySize = bsbits
            bsbits = bsbits \ 8

            ' Decrypt the session key
            Try
                alg.Key = key1
                alg.IV = iv
                doencryption(alg, True, idata, dlOut.SKey, dlOut.LenSKey, final)
                Array.Copy(final, 8, tmp2, 0, bsbits)
            Catch ex As Exception
                Throw New ApplicationException("Crypto Error 8", ex)
            End Try
            ' Decrypt the ciphertext 
            Try

                ' Reverse the IV back for the data
                Array.Reverse(iv)
                alg.IV = iv

                ' Use the session key (used for encrypting the data )
                alg.Key = tmp2
                doencryption(alg, True, idata, dlOut.Data, idata.Length - dlOut.Data, tmp)
                Array.Copy(tmp, 0, hmac, 0, 32)
                Array.Copy(idby, 0, tmp, 28, 4)

                ' Check the HMAC
                Using hmacsha256 As New System.Security.Cryptography.HMACSHA256(key2)
                    newhmac = hmacsha256.ComputeHash(tmp, 28, tmp.Length - 28)
                End Using

                Dim res As Boolean = True
                For i As Integer = 0 To newhmac.Length - 1
                    If Not newhmac(i) = hmac(i) Then
                        res = False
                        Exit For
                    End If
                Next

                If Not res Then
                    Throw New ApplicationException("Crypto Error 9")
                End If

                ReDim odata(tmp.Length - 64 - 1)
                Array.Copy(tmp, dlEnc.Data, odata, 0, odata.Length)


            Catch ex As Exception

                Throw New ApplicationException("Crypto Error 10", ex)
            End Try

        Catch ex As Exception

            Throw New ApplicationException("Crypto Error 11", ex)

        Finally
            alg.Clear()
            If Not IsNothing(tmp2) Then
                For i As Integer = 0 To tmp2.Length - 1
                    tmp2(i) = 0
                Next
            End If
            If Not IsNothing(iv) Then
                For i As Integer = 0 To iv.Length - 1
                    iv(i) = 0
                Next
            End If
            If Not IsNothing(hmac) Then
                For i As Integer = 0 To hmac.Length - 1
                    hmac(i) = 0
                Next
            End If
            If Not IsNothing(newhmac) Then
                For i As Integer = 0 To newhmac.Length - 1
                    newhmac(i) = 0
                Next
            End If
            If Not IsNothing(tmp) Then
                For i As Integer = 0 To tmp.Length - 1
                    tmp(i) = 0
                Next
            End If
            If Not IsNothing(final) Then
                For i As Integer = 0 To final.Length - 1
                    final(i) = 0
                Next
            End If
        End Try
    End Sub

    Public Function CalculateMd5FromString(ByVal input As String) As Byte()
        'Create a new instance of the MD5 object.
        Dim md5Hasher As System.Security.Cryptography.HashAlgorithm = New MD5CryptoServiceProvider()

        ' Convert the input string to a byte array and compute the hash.
        Dim utf As New System.Text.UTF8Encoding(False, True)
        Dim bytes As Byte() = utf.GetBytes(input)
        Dim data As Byte() = md5Hasher.ComputeHash(bytes)

        ' Return the hash bytes.
        Return data

    End Function
    Public Class Md5FileResult
        Public Md5Str As String
        Public L4Msg As String
        Public ex As Exception
    End Class

    Public Function Md5File(ByVal fp As String) As Md5FileResult
        Dim res As New Md5FileResult
        Try
            Dim data As Byte()
            Dim r = New StreamReader(fp)
            data = CalculateMd5FromString(r.ReadToEnd())
            r.Close()
            res.Md5Str = Convert.ToBase64String(data)
        Catch ex As Exception
            res.L4Msg = "Error getting MD5 for file " & fp
            res.ex = ex
        End Try
        Return res
    End Function
    Public Function HexToBytes(ByVal s As String) As Byte()
        Dim result As Byte()
        Dim length As Integer = s.Length
        If length Mod 2 <> 0 Then
            Throw New ArgumentException("Hex string must have an even length")
        End If

        ReDim result(length \ 2 - 1)
        For i As Integer = 0 To result.Length() - 1
            Dim msn As Integer = Byte.Parse(s(i * 2), System.Globalization.NumberStyles.AllowHexSpecifier)
            Dim lsn As Integer = Byte.Parse(s(i * 2 + 1), System.Globalization.NumberStyles.AllowHexSpecifier)
            result(i) = CByte(lsn Or (msn << 4))
        Next
        Return result
    End Function
    Friend Function ComputeJalremexMD5(ByVal strText As String) As String

        ' Shared salt for all users
        Dim tbytes As New List(Of Byte)()

        tbytes.AddRange(Encoding.ASCII.GetBytes(AppConfig.LicMPMD5b))
        tbytes.AddRange(Encoding.ASCII.GetBytes(AppConfig.LicMPMD5a))
        tbytes.AddRange(Encoding.Unicode.GetBytes(strText))


        ' Compute the JalremexMD5 hash
        Dim hash As Byte()

        Dim md5 As Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
        hash = md5.ComputeHash(tbytes.ToArray())

        Dim sb As New System.Text.StringBuilder()
        For i As Integer = 0 To hash.Length - 1
            If i <> 0 AndAlso i Mod 2 = 0 Then
                sb.Append("-")
            End If
            sb.AppendFormat(hash(i Xor 1).ToString("X2"))
        Next

        Return (sb.ToString())
    End Function

End Module
