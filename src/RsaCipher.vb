Imports System.Security.Cryptography
Imports System.Text

Partial Friend NotInheritable Class RsaCipher
    'IMPLEMENTATION OF RSA PKE USING:C#Code for public key encryption and decryption algorithm
    'http://www.codeproject.com/KB/string/Cryptography.aspx
    'http://www.codeproject.com/kb/cpp/RSAClass.aspx
    'http://www.codeproject.com/KB/string/RSASample.aspx

#Region "FUNCTIONS"

    Public Shared Function EncryptText(ByVal plaintext As String, ByVal publicKey As String) As CipherResult

        Try
            ' UnicodeEncoding is UTF-16 little-endian, two bytes per character, so "abc" becomes 6
            ' bytes. The decrypting side must decode the same way.
            Return RsaCipher.EncryptBytes(New UnicodeEncoding().GetBytes(plaintext), publicKey)

        Catch ex As Exception
            Throw New Exception("Encryption error: " & ex.Message, ex)

        End Try

    End Function

    Public Shared Function EncryptBytes(ByVal binary As Byte(), ByVal publicKey As String) As CipherResult

        Try
            Using o As New RSACryptoServiceProvider

                ' The XML may hold only the public part, and ExportParameters(False) takes just that.
                o.FromXmlString(publicKey)

                ' False selects PKCS#1 v1.5 padding, which limits input to the modulus bytes minus 11.
                ' For example, a 1024-bit key takes at most 117 bytes, about 58 UTF-16 characters. The
                ' output is always modulus-sized.
                Return New CipherResult(RSAEncrypt(binary, o.ExportParameters(False), False))
            End Using

        Catch ex As Exception
            Throw New Exception("Public key encryption error: " & ex.Message, ex)

        End Try

    End Function

    Public Shared Function DecryptBytes(ByVal binary As Byte(), ByVal privateKey As String) As CipherResult

        Try
            Using o As New RSACryptoServiceProvider

                o.FromXmlString(privateKey)

                ' ExportParameters(True) needs the private parameters, so a public-only key fails
                ' here. The padding must match the False used for encryption.
                Return New CipherResult(RSADecrypt(binary, o.ExportParameters(True), False))
            End Using

        Catch ex As Exception
            Throw New Exception("Private key decryption error: " & ex.Message, ex)

        End Try

    End Function

    Public Shared Function EncryptTextViaHost(ByVal plaintext As String, ByVal publicKey As String) As Byte()

        ' This path uses UTF-8, unlike EncryptText's UTF-16, so the same text gives different
        ' bytes.
        Return RsaCipher.EncryptViaHost(System.Text.Encoding.UTF8.GetBytes(plaintext), publicKey)

    End Function

    Public Shared Function VerifyText(ByVal plaintext As String, ByVal publicKey As String, ByVal partnerCheckSumDigest As Byte()) As Boolean
        'NOTE:  This is a string overload

        ' The key string is passed on as its UTF-8 bytes and is not parsed here.
        Return VerifyViaHost(plaintext, System.Text.Encoding.UTF8.GetBytes(publicKey), partnerCheckSumDigest)

    End Function

    Public Shared Function VerifyBase64Text(ByVal plaintext As String, ByVal publicKey As String, ByVal partnerCheckSumDigestBase64 As String) As Boolean
        'NOTE:  This is a string overload

        Dim publicKeyBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(publicKey)

        ' Invalid Base64 throws FormatException, which is not caught here.
        Dim partnerCheckSumDigest As Byte() = System.Convert.FromBase64String(partnerCheckSumDigestBase64.Replace(" "c, "+"c))
        'Line above restores plus signs that URL decoding turned into spaces

        Return VerifyViaHost(plaintext, publicKeyBytes, partnerCheckSumDigest)

    End Function

    ''' <summary>
    ''' PKCS#1 v1.5 encryption with the public key given as XML, through EncryptBytes.
    ''' </summary>
    Public Shared Function EncryptViaHost(ByVal binary As Byte(), ByVal publicKey As String) As Byte()

        Return RsaCipher.EncryptBytes(binary, publicKey).Bytes

    End Function

    ''' <summary>
    ''' Checks a PKCS#1 v1.5 signature over the SHA-256 of the text's UTF-8 bytes. The key is the
    ''' UTF-8 bytes of its XML.
    ''' </summary>
    Public Shared Function VerifyViaHost(ByVal plaintext As String, ByVal publicKey As Byte(), ByVal signature As Byte()) As Boolean

        Using o As New RSACryptoServiceProvider
            o.FromXmlString(System.Text.Encoding.UTF8.GetString(publicKey))
            Return o.VerifyData(System.Text.Encoding.UTF8.GetBytes(plaintext), signature, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
        End Using

    End Function

    ''' <summary>
    ''' Only CryptographicException is wrapped, and other exceptions propagate unchanged.
    ''' </summary>
    Private Shared Function RSAEncrypt(ByVal DataToEncrypt As Byte(), ByVal RSAKeyInfo As RSAParameters, ByVal DoOAEPPadding As Boolean) As Byte()
        Try
            Dim encryptedData() As Byte

            'Create a new instance of RSACryptoServiceProvider.
            Using RSA As New RSACryptoServiceProvider()
                'Import the RSA Keyinformation. This only needs
                'toinclude the public key information.
                RSA.ImportParameters(RSAKeyInfo)

                'Encrypt the passed byte array and specify OAEP padding.  
                'OAEP padding is only available on Microsoft Windows XP or
                'later.  
                encryptedData = RSA.Encrypt(DataToEncrypt, DoOAEPPadding)
            End Using
            Return encryptedData

        Catch ex As System.Security.Cryptography.CryptographicException
            Throw New Exception("RSA encryption error: " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Only CryptographicException is wrapped, and other exceptions propagate unchanged.
    ''' </summary>
    Private Shared Function RSADecrypt(ByVal DataToDecrypt As Byte(), ByVal RSAKeyInfo As RSAParameters, ByVal DoOAEPPadding As Boolean) As Byte()
        'REFER:  http://www.codeproject.com/KB/string/Cryptography.aspx

        Try
            Dim decryptedData() As Byte

            'Create a new instance of RSACryptoServiceProvider.
            Using RSA As New RSACryptoServiceProvider()
                'Import the RSA Keyinformation. This needs
                'to include the private key information.
                RSA.ImportParameters(RSAKeyInfo)

                'Decrypt the passed byte array and specify OAEP padding.  
                'OAEP padding is only available on Microsoft Windows XP or
                'later.  
                decryptedData = RSA.Decrypt(DataToDecrypt, DoOAEPPadding)
            End Using
            Return decryptedData

        Catch ex As System.Security.Cryptography.CryptographicException
            Throw New Exception("RSA decryption error: " & ex.Message, ex)

        End Try

    End Function
#End Region

End Class
