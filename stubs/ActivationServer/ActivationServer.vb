''' <summary>
''' STAND-IN for the activation server, which cannot be had here. It is a licence server stand-in,
''' so it refuses every request: each one is answered with INVALIDTOKEN. It prints one line per
''' request: the path, the Token header (the library's third argument) and the form data.
''' Start: mono ActivationServer.exe http://127.0.0.1:8765/
''' </summary>
Public Module ActivationServer

  Sub Main(ByVal args As String())
    Start(If(args.Length > 0, args(0), "http://127.0.0.1:8765/"), Console.Out)
    Threading.Thread.Sleep(Threading.Timeout.Infinite)
  End Sub

  ''' <summary>
  ''' Listens on the prefix and answers on a background thread, writing each request's line to log
  ''' under a lock on log.
  ''' </summary>
  Public Function Start(ByVal prefix As String, ByVal log As IO.TextWriter) As Net.HttpListener
    Dim listener As New Net.HttpListener
    listener.Prefixes.Add(prefix)
    listener.Start()
    Dim serving As New Threading.Thread(Sub() Serve(listener, log)) With {.IsBackground = True}
    serving.Start()
    Return listener
  End Function

  Private Sub Serve(ByVal listener As Net.HttpListener, ByVal log As IO.TextWriter)
    Dim reply As Byte() = Text.Encoding.UTF8.GetBytes("INVALIDTOKEN")
    Do
      Dim context As Net.HttpListenerContext
      Try
        context = listener.GetContext()
      Catch ex As Exception
        ' The listener was stopped.
        Return
      End Try
      Using reader As New IO.StreamReader(context.Request.InputStream)
        SyncLock log
          log.WriteLine(context.Request.Url.AbsolutePath & " " & context.Request.Headers("Token") & " " & reader.ReadToEnd())
        End SyncLock
      End Using
      context.Response.OutputStream.Write(reply, 0, reply.Length)
      context.Response.Close()
    Loop
  End Sub

End Module
