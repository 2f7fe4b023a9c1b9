' Plays sound files through the aygshell sound functions, with each playback on a thread-pool
' thread so the caller returns at once. PlayWithCallback stops any sound started with the async
' flag, then queues PlayProc with the path and an optional callback packed into an object array.
' PlayBytes writes raw bytes to a new file and sends that path down the same route.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Threading

Namespace Audio
Partial Public Class SoundPlayer
    Private Const SND_ASYNC As Integer = 1
    Private Shared randomGenerator As New Random
    ''' <summary>
    ''' Shared by every instance; PlayBytes uses it as the first part of each new file path.
    ''' </summary>
    Private Shared soundName As String

    Private Enum SoundFlags As Integer
        None = 0
        Bit1 = 1
        Bit2 = 2
        Bit4 = 4
        Bit8 = 8
        Bit16 = 16
        Bit8192 = 8192
        Bit65536 = 65536
        Bit1114112 = 1114112
        Bit131072 = 131072
        Bit262148 = 262148
    End Enum

    <DllImport("aygshell.dll", EntryPoint:="SndPlaySync", SetLastError:=True)> _
    Private Shared Function SndPlaySync(ByVal pszSound As String, ByVal fuSound As UInt32) As IntPtr
    End Function

    <DllImport("aygshell.dll", EntryPoint:="SndOpen")> _
    Private Shared Function SndOpen(ByVal pszSoundFile As String, ByRef hwave As IntPtr) As UInt32
    End Function

    <DllImport("aygshell.dll", EntryPoint:="SndPlayAsync")> _
    Private Shared Function SndPlayAsync(ByVal hWave As IntPtr, ByVal fuSound As UInt32) As UInt32
    End Function

    <DllImport("aygshell.dll", EntryPoint:="SndClose")> _
    Private Shared Function SndClose(ByVal hWave As IntPtr) As UInt32
    End Function

    <DllImport("aygshell.dll", EntryPoint:="SndStop")> _
    Private Shared Function SndStop(ByVal fuSound As Integer, ByVal hWave As IntPtr) As UInt32
    End Function

    Public Sub New()
        InitializeInstance(Me)
    End Sub

    Public Shared Function GetSoundName() As String
        Return soundName
    End Function

    Public Shared Sub SetSoundName(ByVal as1 As String)
        soundName = as1
    End Sub

    Public Sub Play(ByVal as1 As String)
        PlayWithCallback(as1, Nothing)
    End Sub

    Public Sub PlayWithCallback(ByVal as1 As String, ByVal by As WaitCallback)
        Try
            ' Errors from stopping are swallowed, so a failed stop still lets the new sound be
            ' queued.
            SndStop(SND_ASYNC, IntPtr.Zero)
        Catch ex As Exception

        End Try

        Try
            ' Index 0 holds the path and index 1 the callback; PlayProc reads them back by these
            ' same positions.
            Dim st(1) As Object
            st(0) = New Object
            st(0) = as1
            st(1) = New Object
            st(1) = by
            ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf PlayProc), st)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PlayProc(ByVal st As Object)
        Dim start() As Object = DirectCast(st, Object())
        Dim as1 As String = CStr(start(0))
        Dim by As WaitCallback = DirectCast(start(1), WaitCallback)

        Try
            ' Any exception here is ignored, and the callback in Finally still runs and receives
            ' the path as its state.
            SndPlaySync(as1, 0UI)
        Catch ex As Exception

        Finally
            If by IsNot Nothing Then
                by(as1)
            End If
        End Try
    End Sub

    Public Sub StopSound()

        Try
            SndStop(SND_ASYNC, IntPtr.Zero)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub PlayBytes(ByVal b As Byte(), ByVal by As WaitCallback)
        Dim tmpPath As String

        ' The current tick count and a random number make a name clash between calls unlikely.
        tmpPath = String.Format(TextHelpers.DecodeBase64Unicode("ewAwAH0AXAB7ADEAfQAtAHsAMgB9AC4AbQBwADMA"), GetSoundName(), DateTime.Now.Ticks, randomGenerator.Next())

        ' File.Create overwrites an existing file, and the Using block closes it before playback
        ' opens the path.
        Using fs As FileStream = File.Create(tmpPath)
            fs.Write(b, 0, b.Length)
        End Using

        PlayWithCallback(tmpPath, by)
    End Sub
End Class
End Namespace
