''' <summary>
''' A verified license: its Name=Value lines
''' </summary>
Public Class License
  Private ReadOnly entries As New Dictionary(Of String, String)

  Friend Sub New(ByVal text As String)
    For Each line As String In text.Split({ControlChars.CrLf, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
      Dim separator As Integer = line.IndexOf("="c)
      If separator > 0 Then
        Me.entries(line.Substring(0, separator)) = line.Substring(separator + 1)
      End If
    Next
  End Sub

  ''' <summary>
  ''' The value of the named entry, or an empty string where the license has none
  ''' </summary>
  Public Function GetEntry(ByVal name As String) As String
    Dim value As String = String.Empty
    If Me.entries.TryGetValue(name, value) Then
      Return value
    End If
    Return String.Empty
  End Function

  Public ReadOnly Property IsDemo As Boolean
    Get
      Return Me.GetEntry("KeyType") = "DEMO"
    End Get
  End Property
End Class
