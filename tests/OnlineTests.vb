''' <summary>
''' Checks each online call against the test server, which answers every request with INVALIDTOKEN
''' and logs its path, Token header and form data. ServerReceived reads that log with 0 seconds
''' after synchronous calls, whose request is logged before the reply is sent, and with its default
''' wait after the Async ones. A refused deactivation keeps a stored value, a refused revocation
''' check deletes it, and an unreachable server leaves it in place.
''' </summary>
Public Class OnlineTests
  Inherits RegistryTest

  <Fact>
  Public Sub ActivateTrialReturnsTheRefusal()
    Dim chunk As TLLInitChunk = NewChunk()
    Assert.Equal("INVALIDTOKEN", New TLLInterface(chunk).ActivateTrial("trial@example.com"))
    Assert.True(ServerReceived("&ProductID=" & chunk.ProductID & "&Email=trial@example.com", 0))
  End Sub

  <Fact>
  Public Sub ActivateSerialReturnsTheRefusal()
    Dim serial As String = Guid.NewGuid().ToString("N")
    Assert.Equal("INVALIDTOKEN", New TLLInterface(NewChunk()).ActivateSerial(serial, "Ann", "Lee", "ann@example.com"))
    Assert.True(ServerReceived("&LicenseKey=" & serial & "&Name=Ann&Surname=Lee&Email=ann@example.com", 0))
  End Sub

  <Fact>
  Public Sub ReactivationReachesTheServerAndReturnsTheRefusal()
    Dim chunk As TLLInitChunk = NewChunk()
    Dim licensing As New TLLInterface(chunk)
    licensing.AsyncSilentReactivation()
    Assert.True(ServerReceived("&ProductID=" & chunk.ProductID))
    Assert.Equal("INVALIDTOKEN", licensing.ActivateHWID())
  End Sub

  <Fact>
  Public Sub RefusedDeactivationKeepsTheStoredLicense()
    Dim chunk As TLLInitChunk = NewChunk()
    Store(chunk, New Byte() {1, 2, 3})
    Assert.Equal("INVALIDTOKEN", New TLLInterface(chunk).DeactivateLicense())
    Assert.NotNull(StoredValue(chunk))
  End Sub

  <Fact>
  Public Sub RevocationCheckDeletesTheRefusedLicense()
    Dim chunk As TLLInitChunk = NewChunk()
    Store(chunk, New Byte() {1, 2, 3})
    Assert.False(New TLLInterface(chunk).OnlineRevocationCheck())
    Assert.Null(StoredValue(chunk))
  End Sub

  <Fact>
  Public Sub UsageInfoReachesTheServer()
    Dim chunk As TLLInitChunk = NewChunk()
    Dim status As String = Guid.NewGuid().ToString("N")
    Call New TLLInterface(chunk).AsyncSendUsageInfo(status)
    ' The stored nothing holds no valid license, so the usage data carries KeyType ERROR.
    Assert.True(ServerReceived("&ProductID=" & chunk.ProductID & "&KeyType=ERROR&Version="))
    Assert.True(ServerReceived("&Status=" & status))
  End Sub

  <Fact>
  Public Sub UnreachableServerGivesTheErrorAndKeepsTheLicense()
    ' FreePort releases its port again, so nothing listens there and WebClient's error message
    ' becomes the reply.
    Dim chunk As TLLInitChunk = NewChunk("http://127.0.0.1:" & FreePort() & "/")
    Dim licensing As New TLLInterface(chunk)
    Dim reply As String = licensing.ActivateTrial()
    Assert.NotEmpty(reply)
    Assert.NotEqual("INVALIDTOKEN", reply)
    Store(chunk, New Byte() {1, 2, 3})
    ' An unreachable server does not count as a refusal, so the check returns True and the value
    ' stays.
    Assert.True(licensing.OnlineRevocationCheck())
    Assert.NotNull(StoredValue(chunk))
  End Sub
End Class
