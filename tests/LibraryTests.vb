''' <summary>
''' Checks the library's offline paths: setting up from an encrypted chunk or a chunk object,
''' refusal of a second initialization, reporting and deleting registry bytes that are no license,
''' refusing text or files signed by a foreign key, the hardware ID's shape and its dependence on
''' the salt, and an RSA round trip. RegistryTest deletes the tests' key after each test, and each
''' chunk has a value name of its own, so stored values stay within one test.
''' </summary>
Public Class LibraryTests
  Inherits RegistryTest

  <Fact>
  Public Sub SetsUpFromAnEncryptedChunk()
    Dim chunk As TLLInitChunk = NewChunk()
    Dim bytes As Byte() = Encrypt(ToJson(chunk), "chunk key")
    ' The wrong password derives another AES key, so reading the chunk fails; any exception type
    ' is accepted.
    Assert.ThrowsAny(Of Exception)(Function() New TLLInterface(bytes, "wrong key"))

    Dim licensing As New TLLInterface(bytes, "chunk key")
    Assert.Contains(chunk.ProductID, ToJson(licensing.InitChunk))
    ' Comparing the JSON checks that every field came through, not only the product ID.
    Assert.Equal(ToJson(chunk), ToJson(licensing.InitChunk))
    Assert.Equal("No license found", licensing.LastVerificationResult)
    ' A constructed interface is already initialized, so initializing again is refused with this
    ' message.
    Dim twice As Exception = Assert.Throws(Of Exception)(Sub() licensing.ComInitializeBytes(bytes, "chunk key"))
    Assert.Equal("This library cannot be initialized twice", twice.Message)
  End Sub

  <Fact>
  Public Sub SetsUpFromAChunkObjectAndDpiAwareness()
    Dim chunk As TLLInitChunk = NewChunk()
    Dim licensing As New TLLInterface(chunk, MakeAppDPIAware:=True)
    Assert.Same(chunk, licensing.InitChunk)
    Assert.Equal("No license found", licensing.LastVerificationResult)
    Assert.Throws(Of Exception)(Sub() licensing.ComInitializeObj(chunk))
  End Sub

  <Fact>
  Public Sub StoredBytesThatAreNoLicenseAreReportedAndDeleted()
    Dim chunk As TLLInitChunk = NewChunk()
    Dim licensing As New TLLInterface(chunk)
    Store(chunk, New Byte() {1, 2, 3})
    Assert.False(licensing.IsLicenseValid())
    ' Three arbitrary bytes cannot be a license, so the result is an error other than the
    ' missing-license one.
    Assert.NotEqual("No license found", licensing.LastVerificationResult)
    Assert.NotEmpty(licensing.LastVerificationResult)
    Assert.Null(licensing.MyLicense)

    Assert.True(licensing.DeleteLicenseInRegistry())
    Assert.Null(StoredValue(chunk))
    ' The value is already gone, so the second delete reports False.
    Assert.False(licensing.DeleteLicenseInRegistry())
  End Sub

  <Fact>
  Public Sub RegisterRefusesWhatIsNoLicense()
    Dim chunk As TLLInitChunk = NewChunk()
    Dim licensing As New TLLInterface(chunk)
    Assert.NotEqual("SUCCESS", licensing.Register("not a license"))

    ' Encrypted right, but signed by a key other than the chunk's: as text, and as a file of
    ' text or of bytes.
    Using otherKey As New RSACryptoServiceProvider(1024)
      Dim text As String = "Name=Test" & vbLf & "KeyType=DEMO"
      ' Signed with SHA-256 and PKCS#1 padding by a fresh key, so decryption succeeds and only the
      ' signature check refuses it.
      Dim signature As Byte() = otherKey.SignData(Encoding.UTF8.GetBytes(text), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
      ' Joined with LF, so the verifier's split at the last line break yields the base64 signature
      ' as that line.
      Dim license As Byte() = Encrypt(text & vbLf & Convert.ToBase64String(signature), ObfuscationPass)
      Assert.Equal("The license signature does not match", licensing.Register(Convert.ToBase64String(license)))
      Dim file As String = IO.Path.GetTempFileName()
      IO.File.WriteAllText(file, Convert.ToBase64String(license))
      Assert.Equal("The license signature does not match", licensing.Register(file))
      IO.File.WriteAllBytes(file, license)
      Assert.Equal("The license signature does not match", licensing.Register(file))
      IO.File.Delete(file)
    End Using
    Assert.Null(StoredValue(chunk))
  End Sub

  <Fact>
  Public Sub HardwareIdHasALetterOrDigitPerHashByteAndFollowsTheSalt()
    Dim licensing As New TLLInterface(NewChunk())
    Dim id As String = licensing.GetActualHardwareID()
    Assert.Matches("^[A-Z0-8]{32}$", id)
    licensing.HWID.HardwareIDSalt = "another salt"
    Assert.NotEqual(id, licensing.GetActualHardwareID())
  End Sub

  <Fact>
  Public Sub GeneratedKeyPairEncryptsWithItsPublicKey()
    Dim pair As RsaKeyPair = RsaKeyPair.GenerateKeyPair(KeySize.Bits1024)
    Dim cipher As CipherResult = RsaCipher.EncryptText("abc", pair.PublicKeyXml)
    ' The decrypted bytes are read as UTF-16, which the assertion shows EncryptText uses for the
    ' text.
    Assert.Equal("abc", Encoding.Unicode.GetString(RsaCipher.DecryptBytes(cipher.Bytes, pair.PrivateKeyXml).Bytes))
  End Sub
End Class
