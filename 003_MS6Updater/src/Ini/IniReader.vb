' Reads and writes one settings INI file through the ANSI Win32 private-profile functions,
' creating it with default sections if it is missing. The file path is resolved once, when the
' class's shared fields are initialized, from GlobalData.SHARED_APP_FOLDER, so the base-folder
' settings must be final before first use. Each typed read or write funnels into the string
' overloads, which call the native functions. Overloads without a section argument use the shared
' Section property, which callers must set beforehand. Deleting reuses the write functions with a
' null value.
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Ini
Friend Class IniReader
#Region "APIs"
    Private Declare Function GetPrivateProfileInt Lib "kernel32.dll" _
        Alias "GetPrivateProfileIntA" ( _
        ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal nDefault As Integer, _
        ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32.dll" _
        Alias "WritePrivateProfileStringA" ( _
        ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpString As String, _
        ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileString Lib "kernel32.dll" _
        Alias "GetPrivateProfileStringA" ( _
        ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByVal lpReturnedString As StringBuilder, _
        ByVal nSize As Integer, _
        ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileSectionNames Lib "kernel32" _
        Alias "GetPrivateProfileSectionNamesA" ( _
        ByVal lpszReturnBuffer As Byte(), _
        ByVal nSize As Integer, _
        ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileSection Lib "kernel32.dll" _
        Alias "WritePrivateProfileSectionA" ( _
        ByVal lpAppName As String, _
        ByVal lpString As String, _
        ByVal lpFileName As String) As Integer
#End Region

#Region "Member Variablen"
    ''' <summary>
    ''' Initialized together with the class, so the first use of any IniReader member creates the
    ''' settings file if missing. Later changes to GlobalData paths do not move it.
    ''' </summary>
    Private Shared m_Filename As String = GetSettingsPath()

    ''' <summary>
    ''' Shared across all callers. The key-only overloads read it, so it acts as a process-wide
    ''' current section.
    ''' </summary>
    Private Shared m_Section As String

    ''' <summary>
    ''' Caps string reads at this many characters and the section-name read at this many bytes, so
    ''' longer values are cut off.
    ''' </summary>
    Private Const MAX_ENTRY As Integer = 32768
#End Region

    Friend Shared Function GetSettingsPath() As String
        Dim settingsfile As String = GlobalData.SHARED_APP_FOLDER & "\MemoStep6.ini"

        ' An existing file is never overwritten; only a missing one gets the defaults.
        If Not System.IO.File.Exists(settingsfile) Then CreateSettingsFile(settingsfile)

        Return settingsfile
    End Function

    Private Shared Sub CreateSettingsFile(ByVal file As String)
        Dim IniContent As String = ""
        Dim writer As System.IO.StreamWriter = Nothing

        'Generell
        IniContent &= "[GENERAL]" & Environment.NewLine
        IniContent &= "ShowRecallWindow=True" & Environment.NewLine
        IniContent &= "ConnectionTimeoutDefault=100" & Environment.NewLine
        IniContent &= "MC-Modus=2" & Environment.NewLine
        IniContent &= "WebPictureSource=0" & Environment.NewLine
        IniContent &= Environment.NewLine
        IniContent &= Environment.NewLine

        'Backup
        IniContent &= "[BACKUP]" & Environment.NewLine
        IniContent &= "BackupPath=" & Environment.NewLine
        IniContent &= Environment.NewLine
        IniContent &= Environment.NewLine

        'Verbindung im Netzwerk
        IniContent &= "[NETWORK]" & Environment.NewLine
        IniContent &= "NetworkPath=" & Environment.NewLine
        IniContent &= "IsOnNetwork=False" & Environment.NewLine
        IniContent &= "ConnectionTimeout=200" & Environment.NewLine
        IniContent &= Environment.NewLine
        IniContent &= Environment.NewLine

        'Mobile
        IniContent &= "[MOBILE]" & Environment.NewLine
        IniContent &= "StorageCards=Speicherkarte, Storage Card, StorageCard, CF Card, cf card, Cf Card, storagecard, storage card, SD Card, sd card, SDCard, Interner Speicher, interner speicher, interner Speicher, SDMMC" & Environment.NewLine
        IniContent &= Environment.NewLine
        IniContent &= Environment.NewLine

        '.NET Updater 
        IniContent &= "[UPDATE]" & Environment.NewLine
        IniContent &= "AutoUpdate=False" & Environment.NewLine
        IniContent &= "LocalUpdate=False" & Environment.NewLine
        IniContent &= "UpdateDirectory=" & Environment.NewLine

        Try
            ' Append is False, so the file is created or truncated. The folder is not created
            ' here, so a missing SHARED_APP_FOLDER makes this throw into the logging branch.
            writer = New System.IO.StreamWriter(file, False)

            ' WriteLine adds one more line break after the last key.
            writer.WriteLine(IniContent)
        Catch ex As Exception
            ' The failure is only logged and not rethrown, so GetSettingsPath still returns the
            ' path and later reads fall back to their defaults.
            ErrorLogg.Logg(ex)
        Finally
            ' Runs in Finally so the file handle is released even when WriteLine fails.
            If writer IsNot Nothing Then
                writer.Close()
                writer.Dispose()
            End If
        End Try
    End Sub

#Region "Member Properties"
    Friend Shared Property Section() As String
        Get
            Return m_Section
        End Get
        Set(ByVal value As String)
            m_Section = value
        End Set
    End Property
#End Region

#Region "Lesen"
#Region "Integer"
    Friend Shared Function ReadInteger( _
        ByVal section As String, _
        ByVal key As String, _
        ByVal defVal As Integer) As Integer

        ' The native call returns defVal when the section or key is missing.
        Return GetPrivateProfileInt(section, key, defVal, m_Filename)
    End Function

    Friend Shared Function ReadInteger( _
        ByVal section As String, _
        ByVal key As String) As Integer

        Return ReadInteger(section, key, 0)
    End Function

    Friend Shared Function ReadInteger( _
        ByVal key As String, _
        ByVal defVal As Integer) As Integer

        Return ReadInteger(Section, key, defVal)
    End Function

    Friend Shared Function ReadInteger(ByVal key As String) As Integer
        Return ReadInteger(key, 0)
    End Function
#End Region

#Region "String"
    Friend Shared Function ReadString( _
        ByVal section As String, _
        ByVal key As String, _
        ByVal defVal As String) As String

        Dim buffer As New StringBuilder(MAX_ENTRY)

        ' Buffer capacity and nSize are the same constant. When the key is missing, the native
        ' call copies defVal into the buffer, so the default comes back unchanged.
        GetPrivateProfileString( _
            section, _
            key, _
            defVal, _
            buffer, _
            MAX_ENTRY, _
            m_Filename _
            )

        Return buffer.ToString()
    End Function

    Friend Shared Function ReadString( _
        ByVal section As String, _
        ByVal key As String) As String

        Return ReadString(section, key, "")
    End Function

    Friend Shared Function ReadString(ByVal key As String) As String
        Return ReadString(Section, key)
    End Function
#End Region

#Region "Long"
    Friend Shared Function ReadLong( _
        ByVal section As String, _
        ByVal key As String, _
        ByVal defVal As Long) As Long

        ' The default travels through the string read as text: with the key absent and defVal 5,
        ' ReadString returns "5" and Parse gives 5. A stored value that is not a whole number
        ' makes Long.Parse throw to the caller.
        Return Long.Parse(ReadString(section, key, defVal.ToString()))
    End Function

    Friend Shared Function ReadLong( _
        ByVal section As String, _
        ByVal key As String) As Long

        Return ReadLong(section, key, 0L)
    End Function

    Friend Shared Function ReadLong( _
        ByVal key As String, _
        ByVal defVal As Long) As Long

        Return ReadLong(Section, key, defVal)
    End Function

    Friend Shared Function ReadLong(ByVal key As String) As Long
        Return ReadLong(key, 0L)
    End Function
#End Region

#Region "ByteArray"
    Friend Shared Function ReadByteArray( _
        ByVal section As String, _
        ByVal key As String) As Byte()

        Try
            ' Values are stored as Base64 text by the byte-array Write. Text that is not valid
            ' Base64 is caught and reported as Nothing.
            Return Convert.FromBase64String( _
                ReadString(section, key))
        Catch
        End Try

        Return Nothing
    End Function

    Friend Shared Function ReadByteArray(ByVal key As String) As Byte()
        Return ReadByteArray(Section, key)
    End Function
#End Region

#Region "Boolean"
    Friend Shared Function ReadBoolean( _
        ByVal section As String, _
        ByVal key As String, _
        ByVal defVal As Boolean) As Boolean

        ' defVal.ToString() yields "True" or "False", which Boolean.Parse accepts, so the default
        ' round-trips. Any other stored text throws FormatException to the caller.
        Return Boolean.Parse(ReadString( _
            section, _
            key, _
            defVal.ToString()))
    End Function

    Friend Shared Function ReadBoolean( _
        ByVal section As String, _
        ByVal key As String) As Boolean

        Return ReadBoolean(section, key, False)
    End Function

    Friend Shared Function ReadBoolean( _
        ByVal key As String, _
        ByVal defVal As Boolean) As Boolean

        Return ReadBoolean(Section, key, defVal)
    End Function

    Friend Shared Function ReadBoolean(ByVal key As String) As Boolean
        ' Uses the shared Section with a default of False.
        Return ReadBoolean(Section, key)
    End Function
#End Region

#End Region

#Region "Schreiben"
#Region "Integer"
    Friend Shared Function Write( _
        ByVal section As String, _
        ByVal key As String, _
        ByVal value As Integer) As Boolean

        ' Integers are stored as their decimal text through the string overload.
        Return Write(section, key, value.ToString())
    End Function

    Friend Shared Function Write( _
        ByVal key As String, _
        ByVal value As Integer) As Boolean

        Return Write(Section, key, value)
    End Function
#End Region

#Region "String"
    Friend Shared Function Write( _
        ByVal section As String, _
        ByVal key As String, _
        ByVal value As String) As Boolean

        ' The Win32 call returns zero on failure, which becomes False.
        Return (WritePrivateProfileString( _
            section, _
            key, _
            value, _
            m_Filename) <> 0)
    End Function

    Friend Shared Function Write( _
        ByVal key As String, _
        ByVal value As String) As Boolean

        Return Write(Section, key, value)
    End Function
#End Region

#Region "Long"
    Friend Shared Function Write( _
        ByVal section As String, _
        ByVal key As String, _
        ByVal value As Long) As Boolean

        Return Write(section, key, value.ToString())
    End Function

    Friend Shared Function Write( _
        ByVal key As String, _
        ByVal value As Long) As Boolean

        Return Write(Section, key, value)
    End Function
#End Region

#Region "ByteArray"
    Friend Shared Function Write( _
        ByVal section As String, _
        ByVal key As String, _
        ByVal value As Byte()) As Boolean

        ' A null array is written as a null string, which makes the native call remove the key
        ' rather than store an empty value.
        If (value Is Nothing) Then
            Return Write(section, key, CStr(Nothing))
        End If

        Return Write(section, key, _
            value, 0, value.Length)
    End Function

    Friend Shared Function Write( _
        ByVal key As String, _
        ByVal value As Byte()) As Boolean

        Return Write(Section, key, value)
    End Function

    Friend Shared Function Write( _
        ByVal section As String, _
        ByVal key As String, _
        ByVal value As Byte(), _
        ByVal offset As Integer, _
        ByVal length As Integer) As Boolean

        If (value Is Nothing) Then
            Return Write(section, key, _
                CStr(Nothing))
        End If

        ' Only the bytes from offset through offset+length-1 are encoded, and ReadByteArray later
        ' returns exactly those bytes.
        Return Write(section, key, _
            Convert.ToBase64String( _
            value, offset, length))
    End Function
#End Region

#Region "Boolean"
    Friend Shared Function Write( _
        ByVal section As String, _
        ByVal key As String, _
        ByVal value As Boolean) As Boolean

        ' Stored as "True" or "False", the form ReadBoolean parses back.
        Return Write(section, key, value.ToString())
    End Function

    Friend Shared Function Write( _
        ByVal key As String, _
        ByVal value As Boolean) As Boolean

        Return Write(Section, key, value)
    End Function
#End Region

#End Region

#Region "Löschen"
    Friend Shared Function DeleteKey( _
        ByVal section As String, _
        ByVal key As String) As Boolean

        ' Passing Nothing as the value tells WritePrivateProfileString to delete the key.
        Return (WritePrivateProfileString( _
            section, _
            key, _
            Nothing, _
            m_Filename) <> 0)
    End Function

    Friend Shared Function DeleteKey(ByVal key As String) As Boolean
        ' Same deletion as the two-argument overload, but aimed at the shared Section.
        Dim result As Integer = WritePrivateProfileString( _
            Section, _
            key, _
            Nothing, _
            m_Filename)

        Return (result <> 0)
    End Function

    Friend Shared Function DeleteSection(ByVal section As String) As Boolean
        ' A null section body makes WritePrivateProfileSection remove the whole section, keys
        ' included.
        Return (WritePrivateProfileSection( _
            section, _
            Nothing, _
            m_Filename) <> 0)
    End Function
#End Region

    Friend Shared Function GetSectionNames() As System.Collections.ArrayList
        Try
            ' VB array bounds make this MAX_ENTRY+1 bytes while the API is told MAX_ENTRY, so the
            ' last byte always stays zero.
            Dim buffer As Byte() = New Byte(MAX_ENTRY) {}
            GetPrivateProfileSectionNames(buffer, MAX_ENTRY, m_Filename)

            ' The API writes names separated by zero bytes plus a closing extra zero. Trimming the
            ' zero padding and splitting on zero turns A\0B\0\0 into the names A and B. With no
            ' sections the trimmed text is empty, and the list holds one empty string. ASCII
            ' decoding turns bytes above 127 into question marks.
            Dim tmp As String() = Encoding.ASCII.GetString(buffer).Trim(New Char() {Chr(0)}).Split(New Char() {Chr(0)})

            Dim result As New System.Collections.ArrayList(tmp)

            Return result
        Catch Exc As Exception
            ' Any failure returns Nothing instead of a list, so callers must check for it.
            Return Nothing
        End Try
    End Function
End Class
End Namespace
