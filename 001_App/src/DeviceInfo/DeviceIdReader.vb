' Reads the device identifier through the Windows CE KernelIoControl call and returns it as a
' Base64 string. GetDeviceId first calls with a 20-byte header whose leading field holds its own
' length. If the kernel reports an insufficient buffer, it reads the required size from that
' field, reallocates and calls again. It then takes the offset and length fields from the filled
' buffer, copies that slice out and encodes it, using the small wrappers below for byte
' conversion, copying and reading the last error.
Imports System.Text
Imports System.Runtime.InteropServices
Namespace DeviceInfo
Friend Class DeviceIdReader

#Region " Native functions "
   ''' <summary>
   ''' SetLastError must be set so that Marshal.GetLastWin32Error sees the code left by this call;
   ''' the kernel fills the managed byte array in place.
   ''' </summary>
   <DllImport("coredll.dll", EntryPoint:="KernelIoControl", SetLastError:=True)> _
   Private Shared Function KernelIoControl( _
      ByVal dwIoControlCode As Integer, _
      ByVal lpInBuf As IntPtr, _
      ByVal nInBufSize As Integer, _
      ByVal lpOutBuf As Byte(), _
      ByVal nOutBufSize As Integer, _
      ByRef lpBytesReturned As Integer) As Boolean
   End Function
#End Region

#Region " Constants "
   ''' <summary>
   ''' These are standard Win32 error codes: 50 means the request is unsupported, and 122 means the
   ''' output buffer was too small.
   ''' </summary>
   Private Const ERROR_NOT_SUPPORTED As Integer = 50
   Private Const ERROR_INSUFFICIENT_BUFFER As Integer = 122
   Private Const IOCTL_HAL_GET_DEVICEID As Integer = &H1010054
#End Region

   ''' <summary>
   ''' Each call goes to the kernel again, because nothing is cached; the method either returns the
   ''' encoded bytes or throws.
   ''' </summary>
   Friend Shared Function GetDeviceId() As String

      Dim header As Byte()
      Dim size, offset, reqsize, reset, dwError As Integer
      Dim data As Byte()

      '-----------------------------------------------------------------------------------------------------
      ' set header size
      '-----------------------------------------------------------------------------------------------------
      header = New Byte(19) {}

      '-----------------------------------------------------------------------------------------------------
      ' set total size of request being passed in KernelIoControl ( empty DeviceID yet )
      '-----------------------------------------------------------------------------------------------------
      CopyBytes(IntToBytes(header.Length), header, 0)

      '-----------------------------------------------------------------------------------------------------
      ' empty returned bytes counter
      '-----------------------------------------------------------------------------------------------------
      reset = 0

      '-----------------------------------------------------------------------------------------------------
      ' make request for status size
      '-----------------------------------------------------------------------------------------------------
      If ( _
         KernelIoControl( _
            IOCTL_HAL_GET_DEVICEID, _
            IntPtr.Zero, _
            0, _
            header, _
            header.Length, _
            reset _
         ) = False _
      ) Then

         ' The last error is read immediately, before any other native call can overwrite the
         ' thread's last error.
         dwError = LastWin32Error()

         Select Case dwError

            ' The kernel has written the full required size into the first four bytes of header.
            ' For example, a size of 48 yields a 49-byte buffer, because New Byte(size) sets the
            ' upper bound, not the length.
            Case ERROR_INSUFFICIENT_BUFFER

               '-----------------------------------------------------------------------------------------------
               ' get total size of returned status information
               '-----------------------------------------------------------------------------------------------
               size = ReadInt32(header, 0)

               '-----------------------------------------------------------------------------------------------
               ' the DeviceID buffer where KernelIoControl information will be stored
               '-----------------------------------------------------------------------------------------------
               header = New Byte(size) {}

               ' The first field again carries the size, so the kernel knows how much room the
               ' retry has.
               CopyBytes(IntToBytes(size), header, 0)

               '-----------------------------------------------------------------------------------------------
               ' reconfirm KernelIoControl status information ( DeviceID fill )
               '-----------------------------------------------------------------------------------------------
               If ( _
                  KernelIoControl( _
                     IOCTL_HAL_GET_DEVICEID, _
                     IntPtr.Zero, _
                     0, _
                     header, _
                     size, _
                     reset _
                  ) = False _
               ) Then

                  Throw New Exception( _
                     TextHelpers.DecodeBase64Unicode("TgBvACAASQBEACAAYQB2AGEAaQBsAGEAYgBsAGUA") _
                  )
               End If

            Case ERROR_NOT_SUPPORTED

               ' Callers can tell this case apart from every other failure, which throws a plain
               ' Exception.
               Throw New NotSupportedException( _
                  TextHelpers.DecodeBase64Unicode("SQBPAEMAVABMAF8ASABBAEwAXwBHAEUAVABfAEQARQBWAEkAQwBFAEkARAAgAGkAcwAgAG4AbwB0ACAAcwB1AHAAcABvAHIAdABlAGQAIABvAG4AIAB0AGgAaQBzACAAZABlAHYAaQBjAGUA") _
               )

            Case Else

               Throw New Exception( _
                  TextHelpers.DecodeBase64Unicode("TgBvACAASQBEACAAYQB2AGEAaQBsAGEAYgBsAGUA") _
               )
         End Select
      End If

      '-----------------------------------------------------------------------------------------------------
      ' preset offset to read informations
      '-----------------------------------------------------------------------------------------------------
      offset = ReadInt32(header, 4)

      '-----------------------------------------------------------------------------------------------------
      ' set the desired size of returning info
      '-----------------------------------------------------------------------------------------------------
      reqsize = ReadInt32(header, 8)

      ' Both a successful first call and a successful retry arrive here. The array holds reqsize +
      ' 1 bytes; for example, a reqsize of 16 gives 17 elements.
      data = New Byte(reqsize) {}

      ' Only reqsize bytes are copied, so the last element stays zero. Array.Copy throws if offset
      ' plus reqsize runs past the end of header.
      CopyBlock(header, offset, data, 0, reqsize)

      ' All data.Length bytes are encoded, including that final element. CStr is needed because
      ' ToBase64 returns Object.
      Return CStr(ToBase64(data, 0, data.Length))

   End Function

#Region " Wrappers "
   ''' <summary>
   ''' BitConverter writes in the machine's byte order, the same order ReadInt32 reads back, so
   ''' sizes written into header round-trip unchanged.
   ''' </summary>
   Friend Shared Function IntToBytes( _
   ByVal [integer] As Integer _
) As Byte()
      Return ( _
         System.BitConverter.GetBytes( _
            [integer] _
         ) _
      )
   End Function

   ''' <summary>
   ''' DirectCast throws if either argument is not an array, and CopyTo throws if the source does
   ''' not fit from offset onward.
   ''' </summary>
   Friend Shared Sub CopyBytes( _
      ByVal [source] As Object, _
      ByVal destination As Object, _
      ByVal offset As Integer _
   )
      DirectCast(source, Array).CopyTo( _
         DirectCast(destination, Array), _
         offset _
      )
   End Sub

   Friend Shared Function LastWin32Error() As Integer
      Return ( _
            Marshal.GetLastWin32Error() _
      )
   End Function

   ''' <summary>
   ''' Four bytes are needed from offset; the offsets 0, 4 and 8 used above all lie inside even the
   ''' 20-byte header.
   ''' </summary>
   Friend Shared Function ReadInt32( _
      ByVal buffer As Byte(), _
      ByVal offset As Integer _
   ) As Integer
      Return ( _
         System.BitConverter.ToInt32( _
            buffer, _
            offset _
         ) _
      )
   End Function

   Friend Shared Sub CopyBlock( _
      ByVal [source] As Object, _
      ByVal sourceIndex As Integer, _
      ByVal destination As Object, _
      ByVal destinationIndex As Integer, _
      ByVal [length] As Integer _
   )
      Array.Copy( _
         DirectCast([source], Array), _
         sourceIndex, _
         DirectCast(destination, Array), _
         destinationIndex, _
         [length] _
      )
   End Sub

   Friend Shared Function ToBase64( _
      ByVal buffer As Byte(), _
      ByVal offset As Integer, _
      ByVal [length] As Integer _
   ) As Object
      Return ( _
         Convert.ToBase64String( _
            buffer, _
            offset, _
            [length] _
         ) _
      )
   End Function

   Friend Shared Function ReturnTrue() As Boolean
      Return ( _
         True _
      )
   End Function

   Friend Shared Function ReturnFalse() As Boolean
      Return ( _
         False _
      )
   End Function


#End Region

End Class
End Namespace
