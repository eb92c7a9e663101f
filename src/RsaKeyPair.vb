Partial Friend NotInheritable Class RsaKeyPair

#Region "VARIABLES"
    Private _tag As String = String.Empty
    Private _publicKeyXml As String = String.Empty
    Private _privateKeyXml As String = String.Empty
#End Region

#Region "PROPERTIES"
    Public Property Tag() As String
        Get
            Return _tag
        End Get
        Set(ByVal newTag As String)
            _tag = newTag
        End Set
    End Property

    Public Property PublicKeyXml() As String
        Get
            Return _publicKeyXml
        End Get
        Set(ByVal newPublicKey As String)
            _publicKeyXml = newPublicKey
        End Set
    End Property

    Public Property PrivateKeyXml() As String
        Get
            Return _privateKeyXml
        End Get
        Set(ByVal newPrivateKey As String)
            _privateKeyXml = newPrivateKey
        End Set
    End Property

    ''' <summary>
    ''' Loads a provider from PrivateKeyXml, which must hold XML from ToXmlString(True). The empty
    ''' default holds no key. The caller owns the returned provider and should dispose it.
    ''' </summary>
    Public Function CreatePrivateProvider() As Security.Cryptography.RSACryptoServiceProvider
        Dim x As New Security.Cryptography.RSACryptoServiceProvider
        'REFER: http://www.obviex.com/samples/encryption.aspx#RSA_Explained

        Try
            x.FromXmlString(Me._privateKeyXml)
        Catch
            x.Dispose()
            Throw
        End Try

        Return x
    End Function

    ''' <summary>
    ''' The hash depends only on Tag, so two pairs with equal Tag give equal hashes. The algorithm
    ''' is chosen by name.
    ''' </summary>
    Public Function ComputeTagHash() As String
        '+++
        'return a security hash for the tag
        '---
        Return JalteVex.Hashes.StringHash("SHA256Managed", Me.Tag, String.Empty)
    End Function
#End Region

#Region "FUNCTIONS"
    ' Creates a new instance of the RSACryptoServiceProvider class and automatically
    ' creates a new public and private key pair.
    ' http://msdn.microsoft.com/en-us/library/system.security.cryptography.rsacryptoserviceprovider.aspx
    'http://www.codeproject.com/KB/aspnet/RSA_Tool.aspx
    'http://www.obviex.com/articles/CryptoLibrary.aspx
    'REFER: http://www.obviex.com/samples/encryption.aspx#RSA_Explained
    'REFER: http://msdn.microsoft.com/en-us/library/system.security.cryptography.rsacryptoserviceprovider(v=VS.80).aspx

    Public Shared Function GenerateKeyPair(ByVal size As KeySize) As RsaKeyPair
        '+++
        'create and return a new RsaKeyPair object
        '---
        Dim tempKP As RsaKeyPair
        Dim tempRSA As Security.Cryptography.RSACryptoServiceProvider

        Try
            ' CInt(size) passes the KeySize value as the modulus length in bits. Unsupported sizes
            ' fail here and are wrapped below.
            tempRSA = New Security.Cryptography.RSACryptoServiceProvider(CInt(size))

            ' The provider is disposed once the XML strings are copied out, so only the strings
            ' outlive this call.
            Using tempRSA
                tempKP = New RsaKeyPair

                'Set FALSE (default) to inhibit storing keys in a persistent CSP.
                tempRSA.PersistKeyInCsp = False

                'Export keys to strings.
                tempKP.PrivateKeyXml = tempRSA.ToXmlString(True)
                ' ToXmlString(False) holds only modulus and exponent, while ToXmlString(True) adds
                ' the private parameters.
                tempKP.PublicKeyXml = tempRSA.ToXmlString(False)

                Return tempKP
            End Using 'tempRSA

        Catch ex As Exception
            ' Any failure is rethrown with a prefix, keeping the cause as InnerException.
            Throw New Exception("Key generation error: " & ex.Message, ex)

        End Try

    End Function
#End Region

End Class
