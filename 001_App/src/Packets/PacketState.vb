' Groups a packet's buffer, name, length and position, all reset by the constructor.
Namespace Packets

    Friend Partial Class PacketState

        Friend Position As Integer
        Friend Length As Integer

        Friend Buffer() As Byte
        Friend Name As String

        Public Sub New()
            MyBase.New()

            Initialize(Me)

            ' -1 lies below any valid Buffer index.
            Position = -1
            Length = 0
            Buffer = Nothing
            Name = ""

        End Sub

    End Class

End Namespace
