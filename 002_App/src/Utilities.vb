' Shared helpers: three native entry points bound by alias in coredll.dll, a per-character
' inversion, a Base64-to-UTF-16 text decoder, and small members that return constants.
Imports System
Imports System.Text

Friend Class Utilities
    Private Shared k As Boolean

    ''' <summary>
    ''' Each native call takes a string and an integer type. Auto lets the platform choose how the
    ''' string is marshalled.
    ''' </summary>
    Friend Declare Auto Function CheckEntry Lib "coredll.dll" Alias "WLmw" (ByVal s As String, ByVal iType As Integer) As Boolean
    Friend Declare Auto Function CheckAccess Lib "coredll.dll" Alias "DKmw" (ByVal s As String, ByVal iType As Integer) As Boolean
    Friend Declare Auto Sub ClearEntry Lib "coredll.dll" Alias "XGnw" (ByVal s As String)

    Private Shared bSRt As Boolean = False
    Private Shared LoCo As Boolean = False
    Private Shared LoSt As Boolean = False


    Friend Shared Sub SetFlag(ByVal value As Boolean)
    End Sub
    ''' <summary>
    ''' Each character keeps only its low byte, which is replaced by 255 minus that byte. For
    ''' example, 'A' (65) becomes 190. Applying the function twice restores text whose characters
    ''' are all below 256.
    ''' </summary>
    Friend Shared Function InvertChars(ByVal text As String) As String
        Dim AwS As String = ""
        Dim i As Integer
        For i = 0 To text.Length - 1
            AwS = AwS & ChrW(255 - (AscW(text(i)) And &HFF))
        Next
        Return AwS
    End Function
    Friend Shared Function DecodeBase64Text(ByVal s As String) As String
        ' FromBase64String throws on malformed input. The bytes are read as UTF-16, two bytes per
        ' character.
        Dim sb As Byte() = Convert.FromBase64String(s)
        Dim Clr As String = System.Text.Encoding.Unicode.GetString(sb, 0, sb.Length)
        Return Clr
    End Function
    Friend Shared Function GetZero() As Integer
        Return 0
    End Function
    Friend Shared Function GetNull() As Object
        Return Nothing
    End Function
    Friend Shared Sub Noop()
    End Sub
End Class
