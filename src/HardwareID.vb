' Derives a per-machine identifier by concatenating WMI-reported baseboard, BIOS and processor
' properties, hashing them with a salt, and mapping each hash byte to an uppercase letter or a
' digit. The result is cached in a field and recomputed only when it is empty, when the caller
' forces it, or after the salt or the distinct-mode flag has changed. Each basic WMI getter
' catches its own exceptions, so a missing property only shortens the hashed input. Enabling the
' distinct mode appends data derived from the raw SMBIOS tables.
Option Explicit On

Imports System.Management

''' <summary>
''' Class with functions to get the Hardware ID for the computer
''' </summary>
''' <remarks></remarks>
Public Class HardwareID
  Private _hwid As String = String.Empty
  Private Shared _defaulthwidsalt As String = StringDecoder.Decode(-724942080)
  Private _hwidsalt As String = _defaulthwidsalt
  ''' <summary>
  ''' Set by both setters so that the next read of ActualHardwareID recomputes instead of returning
  ''' the stale cached value.
  ''' </summary>
  Private _hwidrecalc As Boolean = False
  Private _enablemoredistinctmode As Boolean = False

  Public Shared ReadOnly Property DefaultHardwareIDSalt
    Get
      Return _defaulthwidsalt
    End Get
  End Property
  ''' <summary>
  ''' If enabled, more disk information will be used in calculations
  ''' requires admin privilages
  ''' DEFAULT: FALSE
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property EnableMoreDistinctMode As Boolean
    Get
      Return _enablemoredistinctmode
    End Get
    Set(ByVal value As Boolean)
      Me._enablemoredistinctmode = value
      _hwidrecalc = True
    End Set
  End Property
  ''' <summary>
  ''' Get or set the hardware id salt which is used to compute a hardware id
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property HardwareIDSalt() As String
    Get
      Return _hwidsalt
    End Get
    Set(ByVal value As String)
      _hwidsalt = value
      _hwidrecalc = True
    End Set
  End Property
  ''' <summary>
  ''' Get the hardware id's for this computer based on the chip's
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ActualHardwareID(Optional ByVal ForceRecalculate As Boolean = False) As String
    Get
      ' Recomputes when nothing is cached yet, when the caller asks for it, or when a setter has
      ' marked the cache stale, then clears the stale flag.
      If Me._hwid = String.Empty Or ForceRecalculate Or Me._hwidrecalc Then
        Me._hwid = Me.GetActualHardwareID(Me.HardwareIDSalt)
        Me._hwidrecalc = False
      End If
      Return Me._hwid
    End Get
  End Property

  ''' <summary>
  ''' Computes with the given salt on every call, neither reading nor updating the cached value.
  ''' </summary>
  Public Function GetActualHardwareID(ByVal hwidsalt As String) As String
    Return Me.ComputeActualHWID(hwidsalt)
  End Function

  Private Function ComputeActualHWID(ByVal hwidsalt As String) As String
    HardwareIdPreparer.EasyCheck()
    ' The order and the set of sources decide the hash input, so changing either changes the ID
    ' produced for every machine.
    Dim info As String = Me.GetMotherboardProduct & _
            Me.GetMotherBoardSerialNumber & _
            Me.GetBIOSSerialNumber & _
            Me.GetCPUInfoSerialNumber & _
            Me.GetCPUInfoProcessorID & _
            Me.GetCPUInfoName
    If Me.EnableMoreDistinctMode Then
      info &= Me.GetUniquePCInfo
    End If
    ' Produces the hash bytes from the combined hardware text and the salt; the ID has one
    ' character per byte returned.
    Dim hwidbytes() As Byte = Hashes.StringHashBytes("1WhS11iiT3leaUhHQ082EXotZ7NlLz4ColPuoiURj04=", info, hwidsalt)
    Dim numbers As New List(Of Integer)
    Dim number As Integer
    ' Reduces each byte (0..255) into 0..34: values above 34 are taken mod 35, so 35 becomes 0,
    ' 200 becomes 25, and 34 stays 34.
    For i As Integer = 0 To hwidbytes.Length - 1
      number = hwidbytes(i)
      If number > 34 Then
        'if number greater than 34 mod it with 35
        number = number Mod 35
      End If
      numbers.Add(number)
    Next
    Dim id As String = String.Empty
    For i As Integer = 0 To numbers.Count - 1
      Dim value As Integer = numbers(i)
      ' Maps 0..25 to 'A'..'Z' by adding 65 and maps 26..34 to the digits 0..8; for example, 25
      ' gives "Z" and 30 gives "4", so the digit 9 never appears.
      If value > 25 Then
        id &= CStr(value - 26)
      Else
        id &= System.Convert.ToChar(value + 65)
      End If
    Next
    Return id
  End Function

  ''' <summary>
  ''' Concatenates the property from every returned board; on any exception it returns whatever had
  ''' been collected so far, possibly an empty string.
  ''' </summary>
  Private Function GetMotherboardProduct() As String
    Dim results As String = String.Empty
    Try
      Dim moSearcher As New ManagementObjectSearcher(StringDecoder.Decode(-724941964), "SELECT * FROM Win32_BaseBoard")
      For Each moIterator As ManagementObject In moSearcher.Get
        results &= moIterator("QGJKQFM8KUJ1bFw/UkhJ").ToString
      Next
    Catch ex As Exception
    End Try
    Return results
  End Function

  Private Function GetMotherBoardSerialNumber() As String
    Dim results As String = String.Empty
    Try
      Dim moSearcher As New ManagementObjectSearcher(StringDecoder.Decode(-724941964), "SELECT * FROM Win32_BaseBoard")
      For Each moIterator As ManagementObject In moSearcher.Get
        results &= moIterator("Z2ZYbGNSZEBpb1QkTEdC").ToString
      Next
    Catch ex As Exception
    End Try
    Return results
  End Function

  Private Function GetBIOSSerialNumber() As String
    Dim results As String = String.Empty
    Try
      Dim moSearcher As New ManagementObjectSearcher(StringDecoder.Decode(-724941964), "SELECT * FROM Win32_BIOS")
      For Each moIterator As ManagementObject In moSearcher.Get
        results &= moIterator("Z2ZYbGNSZEBpb1QkTEdC").ToString
      Next
    Catch ex As Exception
    End Try
    Return results
  End Function

  Private Function GetCPUInfoSerialNumber() As String
    Dim results As String = String.Empty
    Try
      Dim moSearcher As New ManagementObjectSearcher(StringDecoder.Decode(-724941964), "SELECT * FROM Win32_Processor")
      For Each moIterator As ManagementObject In moSearcher.Get
        results &= moIterator("Z2ZYbGNSZEBpb1QkTEdC").ToString
      Next
    Catch ex As Exception
    End Try
    Return results
  End Function

  Private Function GetCPUInfoProcessorID() As String
    Dim results As String = String.Empty
    Try
      Dim moSearcher As New ManagementObjectSearcher(StringDecoder.Decode(-724941964), "SELECT * FROM Win32_Processor")
      For Each moIterator As ManagementObject In moSearcher.Get
        results &= moIterator("ProcessorID").ToString
      Next
    Catch ex As Exception
    End Try
    Return results
  End Function

  Private Function GetCPUInfoName() As String
    Dim results As String = String.Empty
    Try
      Dim moSearcher As New ManagementObjectSearcher(StringDecoder.Decode(-724941964), "SELECT * FROM Win32_Processor")
      For Each moIterator As ManagementObject In moSearcher.Get
        results &= moIterator("SXhRZVpOdFNPSSZvalhO" + "Rl9C").ToString
      Next
    Catch ex As Exception
    End Try
    Return results
  End Function

  Private Function GetUniquePCInfo() As String
    ' Unlike the other getters, this one has no exception handling, so a failed query or parse
    ' propagates out of ComputeActualHWID.
    Dim query As New ManagementObjectSearcher("SELECT * FROM MSSmBios_RawSMBiosTables")
    Dim data As String = String.Empty
    Dim model As String = String.Empty
    For Each wmi_mem As ManagementObject In query.Get
      ' Only the last returned row survives the loop.
      data = wmi_mem("SMData").ToString
    Next
    ' If the marker text is absent, IndexOf gives -1, so the character at index 7 is read instead.
    Dim modelindex As Integer = data.IndexOf("System Information") + 8
    ' Converting the single character throws unless it is a digit.
    Dim intmodel As Integer = Convert.ToInt16(data.Substring(modelindex, 1))
    query = New ManagementObjectSearcher("Select Product From Win32_BaseBoard Where Model = " & CStr(intmodel))
    ' Returns the ProcessorID of the last processor related to a matching board, or an empty
    ' string when nothing matches.
    For Each proc As ManagementObject In query.Get()
      For Each related As ManagementObject In proc.GetRelated("Win32_Processor")
        model = related("ProcessorID").ToString
      Next
    Next
    Return model
  End Function

End Class
