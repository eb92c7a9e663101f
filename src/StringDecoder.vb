''' <summary>
''' STAND-IN: the decoder of HardwareID's hidden strings is not part of this code, and none is
''' written. Decode decodes nothing: it hands back the number as text.
''' </summary>
Friend NotInheritable Class StringDecoder
  Public Shared Function Decode(ByVal value As Integer) As String
    Return value.ToString()
  End Function
End Class
