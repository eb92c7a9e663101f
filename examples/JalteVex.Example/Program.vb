''' <summary>
''' A host's part: set up the library from a chunk object, print the license check and the
''' hardware ID, and show the nag screen (Enter license opens the registration dialog). The
''' argument is the activation server's address.
''' </summary>
Module Program
  Sub Main(ByVal args As String())
    Dim publicKey As String
    Using key As New RSACryptoServiceProvider(2048)
      ' Only the public part is kept.
      publicKey = key.ToXmlString(False)
    End Using
    Dim chunk As New TLLInitChunk With {
      .PublicKey = publicKey,
      .ObfuscationPass = "example obfuscation pass",
      .RegistryKey = "\Software\JalteVexExample",
      .RegistryValueName = "License",
      .ProductID = "EXAMPLE",
      .APIURL = If(args.Length > 0, args(0), "http://127.0.0.1:8765/")}
    Dim licensing As New TLLInterface(chunk)
    Console.WriteLine("License valid: " & licensing.IsLicenseValid() & " (" & licensing.LastVerificationResult & ")")
    Console.WriteLine("Hardware ID: " & licensing.GetActualHardwareID())
    licensing.NagScreenConfig.CloseTimeout = 30
    Console.WriteLine("Nag screen: " & licensing.ShowNagScreen().ToString())
  End Sub
End Module
