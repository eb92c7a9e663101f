''' <summary>
''' Turns JSON text, read as UTF-8, into a T with DataContractJsonSerializer; malformed JSON throws
''' from ReadObject.
''' </summary>
Friend NotInheritable Class JsonHelper
  Public Shared Function JsonDeserialize(Of T)(ByVal json As String) As T
    Dim serializer As New DataContractJsonSerializer(GetType(T))
    Using stream As New MemoryStream(Encoding.UTF8.GetBytes(json))
      Return CType(serializer.ReadObject(stream), T)
    End Using
  End Function
End Class
