' Reads a hardware identifier from the device kernel and returns it as Base64 text. ReadDeviceId
' calls KernelIoControl into a byte buffer whose first four bytes carry the buffer's size, grows
' the buffer once if the kernel asks for more room, then uses the offset and length stored in the
' result to cut out the identifier bytes. The small Friend Shared helpers wrap BitConverter, array
' copying, Marshal.GetLastWin32Error and Convert.ToBase64String so that ReadDeviceId only chains
' them.
Imports System.Runtime.InteropServices

Namespace App.Device
    Friend Class DeviceIdReader

        Private Const ErrorNotSupported As Int32 = 50
        Private Const ErrorInsufficientBuffer As Int32 = 122
        Private Const IoctlHalGetDeviceId As Int32 = 16842836

        ''' <summary>
        ''' SetLastError makes the runtime keep the native error code so that GetLastError can read
        ''' it right after a failed call.
        ''' </summary>
        <DllImport("coredll.dll", EntryPoint:="KernelIoControl", SetLastError:=True)> _
        Private Shared Function KernelIoControl(ByVal ioControlCode As Int32, ByVal inBuffer As IntPtr, ByVal inBufferSize As Int32, ByVal outBuffer As Byte(), ByVal outBufferSize As Int32, ByRef bytesReturned As Int32) As Boolean
        End Function

        Friend Shared Function ReadDeviceId() As String
            Dim outBuffer As Byte()
            Dim idOffset As Int32
            Dim idSize As Int32
            Dim idBytes As Byte()
            Dim bytesReturned As Int32
            Dim bufferSize As Int32
            Dim lastError As Int32
            Dim errorCode As Int32

            ' The first attempt uses a 20-byte buffer, indexes 0 to 19, so that the header fields
            ' at offsets 0, 4 and 8 all fit.
            outBuffer = New Byte(19) {}
            ' The buffer's own length is written into its first four bytes before the call, so the
            ' kernel receives 20 at offset 0.
            CopyArray(IntToBytes(outBuffer.Length), outBuffer, 0)
            bytesReturned = 0
            If Not KernelIoControl(IoctlHalGetDeviceId, IntPtr.Zero, 0, outBuffer, outBuffer.Length, bytesReturned) Then
                lastError = GetLastError()
                errorCode = lastError
                If errorCode = ErrorInsufficientBuffer Then
                    ' After an insufficient-buffer failure, the size the kernel needs is read from
                    ' offset 0 of the same buffer.
                    bufferSize = ReadInt32At(outBuffer, 0)
                    ' Byte(bufferSize) has bufferSize + 1 elements, so a reported size of 40 gives
                    ' 41 bytes, while the retry passes 40 as the length.
                    outBuffer = New Byte(bufferSize) {}
                    CopyArray(IntToBytes(bufferSize), outBuffer, 0)
                    If Not KernelIoControl(IoctlHalGetDeviceId, IntPtr.Zero, 0, outBuffer, bufferSize, bytesReturned) Then
                        Throw New Exception(Utilities.DecodeBase64Text(""))
                    End If
                ElseIf errorCode = ErrorNotSupported Then
                    Throw New NotSupportedException(Utilities.DecodeBase64Text("SQBPAEMAVABMAF8ASABBAEwAXwBHAEUAVABfAEQARQBWAEkAQwBFAEkARAAgAGkAcwAgAG4AbwB0ACAAcwB1AHAAcABvAHIAdABlAGQAIABvAG4AIAB0AGgAaQBzACAAZABlAHYAaQBjAGUA"))
                Else
                    Throw New Exception(Utilities.DecodeBase64Text(""))
                End If
            End If

            ' A successful result stores the identifier's start offset at byte 4 and its byte
            ' count at byte 8.
            idOffset = ReadInt32At(outBuffer, 4)
            idSize = ReadInt32At(outBuffer, 8)
            ' Byte(idSize) holds idSize + 1 bytes; with a size of 16, bytes 0 to 15 are copied and
            ' the 17th stays zero and is still encoded, giving 24 Base64 characters.
            idBytes = New Byte(idSize) {}
            CopyBytes(outBuffer, idOffset, idBytes, 0, idSize)
            Return CStr(ToBase64String(idBytes, 0, idBytes.Length))
        End Function

        Friend Shared Function IntToBytes(ByVal value As Int32) As Byte()
            Return BitConverter.GetBytes(value)
        End Function

        Friend Shared Sub CopyArray(ByVal source As Object, ByVal target As Object, ByVal index As Int32)
            DirectCast(source, Array).CopyTo(DirectCast(target, Array), index)
        End Sub

        Friend Shared Function GetLastError() As Int32
            Return Marshal.GetLastWin32Error()
        End Function

        Friend Shared Function ReadInt32At(ByVal buffer As Byte(), ByVal offset As Int32) As Int32
            Return BitConverter.ToInt32(buffer, offset)
        End Function

        Friend Shared Sub CopyBytes(ByVal source As Object, ByVal sourceIndex As Int32, ByVal target As Object, ByVal targetIndex As Int32, ByVal length As Int32)
            Array.Copy(DirectCast(source, Array), sourceIndex, DirectCast(target, Array), targetIndex, length)
        End Sub

        Friend Shared Function ToBase64String(ByVal buffer As Byte(), ByVal offset As Int32, ByVal length As Int32) As Object
            Return Convert.ToBase64String(buffer, offset, length)
        End Function
    End Class
End Namespace
