' Holds counters and a completion flag as Friend fields that other assembly code reads and writes
' directly.
Namespace Sequencing
Friend Class Sequencer

  Friend Phase As Integer
  Friend Index As Integer
  Friend Cursor As Integer
  Friend Offset As Integer
  Friend Total As Integer
  Friend IsDone As Boolean
  Friend Retries As Integer

  ''' <summary>
  ''' Every assignment equals the field's default value.
  ''' </summary>
  Public Sub New()
    Phase = 0
    Index = 0
    Cursor = 0
    Offset = 0
    Total = 0
    IsDone = False
    Retries = 0
  End Sub

End Class
End Namespace
