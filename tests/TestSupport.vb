<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: chunks of their own, the library's encrypted-text format, and the
''' activation server's stand-in on a free loopback port.
''' </summary>
Friend Module TestSupport
  Friend Const ObfuscationPass As String = "test obfuscation pass"
  Friend Const TestKey As String = "Software\JalteVexTests"

  Private ReadOnly serverLog As New IO.StringWriter
  Private ReadOnly server As New Lazy(Of String)(
    Function()
      Dim url As String = "http://127.0.0.1:" & FreePort() & "/"
      ActivationServer.ActivationServer.Start(url, serverLog)
      Return url
    End Function)

  ''' <summary>
  ''' A chunk for the stand-in, with a value of its own under the tests' key, whose public key's
  ''' private part is thrown away.
  ''' </summary>
  Friend Function NewChunk(Optional ByVal apiUrl As String = Nothing) As TLLInitChunk
    Using key As New RSACryptoServiceProvider(1024)
      Return New TLLInitChunk With {
        .PublicKey = key.ToXmlString(False),
        .ObfuscationPass = ObfuscationPass,
        .TLLLicense = "test",
        .RegistryKey = "\" & TestKey,
        .RegistryValueName = Guid.NewGuid().ToString("N"),
        .ProductID = Guid.NewGuid().ToString("N"),
        .APIURL = If(apiUrl, server.Value)}
    End Using
  End Function

  Friend Function FreePort() As Integer
    Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    probe.Start()
    Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
    probe.Stop()
    Return port
  End Function

  ''' <summary>
  ''' Whether a request line holding the text reaches the stand-in within the seconds given.
  ''' </summary>
  Friend Function ServerReceived(ByVal text As String, Optional ByVal seconds As Integer = 10) As Boolean
    Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
    Do
      SyncLock serverLog
        If serverLog.ToString().Contains(text) Then
          Return True
        End If
      End SyncLock
      Threading.Thread.Sleep(50)
    Loop While DateTime.Now < deadline
    Return False
  End Function

  ''' <summary>
  ''' Encrypted text as the library reads it: a 16-byte IV, then AES-CBC under the SHA-256 of the
  ''' password.
  ''' </summary>
  Friend Function Encrypt(ByVal plainText As String, ByVal password As String) As Byte()
    Using sha As SHA256 = SHA256.Create(), cipher As Aes = Aes.Create()
      cipher.Key = sha.ComputeHash(Encoding.UTF8.GetBytes(password))
      Dim data As Byte() = Encoding.UTF8.GetBytes(plainText)
      Using encryptor As ICryptoTransform = cipher.CreateEncryptor()
        Return cipher.IV.Concat(encryptor.TransformFinalBlock(data, 0, data.Length)).ToArray()
      End Using
    End Using
  End Function

  Friend Function ToJson(ByVal chunk As TLLInitChunk) As String
    Using stream As New IO.MemoryStream
      Call New DataContractJsonSerializer(GetType(TLLInitChunk)).WriteObject(stream, chunk)
      Return Encoding.UTF8.GetString(stream.ToArray())
    End Using
  End Function

  Friend Sub Store(ByVal chunk As TLLInitChunk, ByVal bytes As Byte())
    Registry.SetValue(chunk.LicenseRegistryFullPath, chunk.RegistryValueName, bytes, RegistryValueKind.Binary)
  End Sub

  Friend Function StoredValue(ByVal chunk As TLLInitChunk) As Object
    Return Registry.GetValue(chunk.LicenseRegistryFullPath, chunk.RegistryValueName, Nothing)
  End Function
End Module

''' <summary>
''' Removes the tests' registry key after each test.
''' </summary>
Public MustInherit Class RegistryTest
  Implements IDisposable

  Public Sub Dispose() Implements IDisposable.Dispose
    Registry.CurrentUser.DeleteSubKeyTree(TestKey, False)
  End Sub
End Class
