' Holds twenty Int32 counters, two flags and a label as Friend fields that code in the same
' assembly reads and writes directly.
Namespace Scanning
Friend Class ScanState

  ''' <summary>
  ''' Starts every counter at zero, both flags as False and Label as an empty string rather than
  ''' Nothing.
  ''' </summary>
  Public Sub New()
    Counter01 = 0
    Counter02 = 0
    Counter03 = 0
    Counter04 = 0
    Counter05 = 0
    Counter06 = 0
    Counter07 = 0
    Counter08 = 0
    Counter09 = 0
    Counter10 = 0
    Counter11 = 0
    Counter12 = 0
    Counter13 = 0
    Counter14 = 0
    Counter15 = 0
    Counter16 = 0
    Counter17 = 0
    Counter18 = 0
    Counter19 = 0
    IsReady = False
    IsClosed = False
    Label = ""
    Counter20 = 0
  End Sub

  Friend Counter01 As Int32
  Friend Counter02 As Int32
  Friend Counter03 As Int32
  Friend Counter04 As Int32
  Friend Counter05 As Int32
  Friend Counter06 As Int32
  Friend Counter07 As Int32
  Friend Counter08 As Int32
  Friend Counter09 As Int32
  Friend Counter10 As Int32
  Friend Counter11 As Int32
  Friend Counter12 As Int32
  Friend Counter13 As Int32
  Friend Counter14 As Int32
  Friend Counter15 As Int32
  Friend Counter16 As Int32
  Friend Counter17 As Int32
  Friend Counter18 As Int32
  Friend Counter19 As Int32
  Friend IsReady As Boolean
  Friend IsClosed As Boolean
  Friend Label As String
  Friend Counter20 As Int32
End Class
End Namespace
