' Defines a mutable record of offset, length, position, flags, checksum, status and a ready flag,
' with every field readable and writable within the assembly.
Namespace State
Friend Class StateRecord

   Friend Offset As Integer
   Friend Length As Integer
   Friend Position As Integer
   Friend Flags As Integer
   Friend Checksum As Integer
   Friend IsReady As Boolean
   Friend Status As Integer

   '''=======================================================================
   ''' SUB NEW  [PUBLIC]
   '''=======================================================================
   Public Sub New()

      ' These assignments repeat the defaults a new instance already has: zero for each Integer
      ' and False for IsReady.
      Me.Offset = 0
      Me.Length = 0

      Me.Position = 0
      Me.Flags = 0

      Me.Checksum = 0

      Me.IsReady = False
      Me.Status = 0

   End Sub
End Class
End Namespace
