' Keeps a per-device license: a 25-character serial and a 15-character key stored as one prefixed,
' '#'-separated line in a file, plus a separate file holding a device code derived from the device
' ID. IsLicenseValid loads that line through LoadRecord. It then requires the serial to pass the
' block-checksum test of IsSerialValid and the key to equal the value MatchesKey derives from the
' serial plus the code from BuildSerialCode. TryActivate runs only MatchesKey before writing the
' line with WriteRecordFile. All hashing goes through ComputeShortHash (MD5 encoded as Base64).
' Results are kept in statusValue, and many small Shared helpers wrap framework calls and forward
' to instance methods via DirectCast.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace Licensing2
Partial Friend NotInheritable Class LicenseStore

#Region "Properties"

    ''' <summary>
    ''' Returns the value set in the constructor (30); no other code in this class assigns
    ''' timeoutValue.
    ''' </summary>
    Public Function GetTimeout() As Integer
        Return timeoutValue
    End Function

    Friend Function GetStatus() As LicenseStatus
        Return statusValue
    End Function

    ''' <summary>
    ''' Written after every check in IsLicenseValid and TryActivate, through the SetStatusOn and
    ''' SetStatusFrom wrappers.
    ''' </summary>
    Friend Sub SetStatus(ByVal value As LicenseStatus)
        statusValue = value
    End Sub

#End Region

#Region "Aufzählungen/Strukturen"

    ' ************************************************************************************************
    ' Beschreibung     Lizenzstatus
    ' ************************************************************************************************
    Friend Enum LicenseStatus As Integer
        ''' <summary>
        ''' Zero is also the default value of an unassigned field of this type.
        ''' </summary>
        Unknown = 0
        Trial = 1
        Licensed = 2
    End Enum

    ' ************************************************************************************************
    ' Beschreibung     Struktur der Lizenzdatei
    ' ************************************************************************************************
    Friend Structure LicenseRecord
        ''' <summary>
        ''' Of these fields only Name and Key are written to and read from the license file: Name
        ''' carries the 25-character serial and Key the 15-character key. The remaining fields are
        ''' set only by FillRecord.
        ''' </summary>
        Public Tier As Integer
        Public Enabled As Integer
        Public [Type] As Integer
        Public Offset As Integer
        Public Platform As String
        Public Serial As Long
        Public Build As Integer
        Public Token As String
        Public Notes As String
        Public Issued As Date
        Public Edition As String
        Public Stamp As String
        Public Owner As String
        Public Name As String
        Public Key As String
    End Structure

#End Region

#Region "Deklarationen"

    ''' <summary>
    ''' Starts as Trial in the constructor and is replaced after each validation or activation
    ''' attempt.
    ''' </summary>
    Private statusValue As LicenseStatus
    Private timeoutValue As Integer

    Private bufferBytes As Byte()

    Private keyBytes As Byte()
    Private ivBytes As Byte()
    ''' <summary>
    ''' Number of leading hash characters kept in MatchesKey; must stay at most 24, the length of a
    ''' Base64-encoded MD5 digest, or Substring throws.
    ''' </summary>
    Private hashLength As Integer
    Private keyLength As Integer

    ''' <summary>
    ''' Cap for ParseDigitSum: multiplication stops once the running value reaches it, which keeps
    ''' the value well inside the Long range.
    ''' </summary>
    Private maxValue As Long

    Private factors() As Integer

    ''' <summary>
    ''' IsSerialValid only accepts a serial when this holds exactly 10 characters, i.e. the five
    ''' two-digit hex block checksums in order.
    ''' </summary>
    Private expectedChecksum As String

    Public Sub New()
        ' Runs before any of the assignments below, so it sees every field at its default value.
        qyf(Me)
        statusValue = LicenseStatus.Trial
        timeoutValue = 30
        ' VB array bounds are upper indices, so these arrays hold 8, 24 and 8 bytes, and factors
        ' below holds 5 integers.
        bufferBytes = New Byte(7) {}
        keyBytes = New Byte(23) {}
        ivBytes = New Byte(7) {}
        hashLength = 15
        keyLength = 15
        maxValue = 99999999999999
        factors = New Integer(4) {}
        ' Decoded once here and later compared binary, i.e. case-sensitively, in IsSerialValid.
        expectedChecksum = TextHelpers.DecodeBase64Unicode("NQBEADUAMQAyADUAMQAzADMARQA=")
        factors(0) = 93
        factors(1) = 81
        factors(2) = 37
        factors(3) = 19
        factors(4) = 62
    End Sub

#End Region

#Region "Entschlüsselung"

    ' ************************************************************************************************
    ' Beschreibung     Prüft die gespeicherten Lizenzdaten und setzt den Status
    ' Rückgabewert     True/False
    ' ************************************************************************************************
    Friend Function IsLicenseValid() As Boolean

        Dim result As Boolean = False

        Dim record As LicenseRecord

        ' LoadRecord returns False for a missing, empty or malformed file and then leaves Name and
        ' Key empty, so the checks below are skipped.
        If LoadRecordFrom(Me, record) Then

            Dim name As String = record.Name
            Dim key As String = record.Key

            ' VB's Or evaluates both comparisons; an empty serial or an empty key fails the check
            ' before any hashing is done.
            If Not (CompareStrings(name, "", False) = 0 Or CompareStrings(key, "", False) = 0) Then
                ' And does not short-circuit, so MatchesKey runs even when the serial fails its
                ' checksum test; both tests must pass.
                If CheckSerial(Me, name) And MatchesKeyOn(Me, name, key) Then
                    result = True
                End If
            End If
        End If

        ' A passing check stores Unknown and a failing one Trial; TryActivate applies the same
        ' mapping.
        If result Then
            SetStatusOn(Me, LicenseStatus.Unknown)
        Else
            SetStatusOn(Me, LicenseStatus.Trial)
        End If

        Return result
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Legt die Datei an, falls sie noch nicht gültig vorhanden ist
    ' Rückgabewert     True/False
    ' ************************************************************************************************
    Friend Function TryCreateStore() As Boolean
        ' An existing file whose first line starts with the prefix literal is left untouched, and
        ' the method reports False.
        If (StoreFileIsValidOn(Me)) Then
            Return False
        End If

        ' The Boolean from WriteStoreFile is not passed on, so True here means a write was
        ' attempted, not that it succeeded.
        WriteStoreFileOn(Me)
        Return True
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Aktiviert die Lizenz mit Seriennummer und Schlüssel
    ' Rückgabewert     True/False
    ' ************************************************************************************************
    Friend Function TryActivate(ByVal name As String, ByVal key As String) As Boolean

        'RÜCKGABEWERT
        Dim result As Boolean

        Dim record As LicenseRecord

        result = False

        ' Only the key derivation is checked here; the serial checksum test of IsSerialValid is
        ' applied only later, in IsLicenseValid.
        If MatchesKeyFor(Me, name, key) Then
            FillRecordOn(Me, record)
            record.Name = name
            record.Key = key
            ' Overwrite is True, so an existing license file is deleted first; WriteRecordFile
            ' returns its Boolean boxed as Object, hence ToBool.
            result = ToBool(WriteRecordFile(record, True))
        End If

        If result Then
            SetStatusFrom(Me, LicenseStatus.Unknown)
        Else
            SetStatusFrom(Me, LicenseStatus.Trial)
        End If

        Return result
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Vergleicht den Schlüssel mit dem Hash aus Seriennummer und Gerätecode
    ' Rückgabewert     True/False
    ' ************************************************************************************************
    Private Function MatchesKey(ByVal name As String, ByVal key As String) As Boolean
        Dim result As Boolean = False

        ' A 25-character serial and a 15-character key are the only accepted shapes, and they are
        ' checked before any hashing.
        If Not (GetLength(name) = 25 And GetLength(key) = 15) Then
            Return False
        End If

        ' Removes every occurrence (start 1, count -1) of the same encoded literal that
        ' BuildSerialCode puts between its groups, leaving only hash characters. An empty device
        ' code means the serial is hashed on its own.
        Dim serialCode As String = CStr(ReplaceText(BuildSerialCodeOf(Me), TextHelpers.DecodeBase64Unicode("LQA="), "", 1, -1, CompareMethod.Binary))

        ' Hash of serial plus device code, lower-cased and cut to the first hashLength characters,
        ' e.g. 15 of the 24 Base64 characters.
        Dim chars As Char() = ToCharArrayOf(SubstringOf(ToLowerText(ComputeShortHashOf(Me, ConcatStrings(name, serialCode))), 0, hashLength))

        ' Folds those characters into one number; see ParseDigitSum for how digits and other
        ' characters contribute.
        Dim digitSum As Long = ParseDigitSumOf(Me, chars)

        ' The number's decimal text is hashed again, and the lower-cased first keyLength
        ' characters must equal key. The comparison does not ignore case, so a key containing
        ' upper-case letters never matches.
        If CompareOrdinalText(SubstringOf(ToLowerText(ComputeShortHashOf(Me, digitSum.ToString())), 0, keyLength), key, False) = 0 Then
            result = True
        End If

        Return result
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Liest die gespeicherten Lizenzdaten
    ' Rückgabewert     Seriennummer, Schlüssel über Parameter
    ' ************************************************************************************************
    Friend Function ReadLicenseData(ByRef key As String) As String

        Dim record As LicenseRecord

        ' The Boolean result is ignored; on failure LoadRecord has already set both fields to
        ' empty strings, so the caller gets two empty values.
        LoadRecordInto(Me, record)

        key = record.Key

        Return record.Name
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Bildet den Gerätecode aus der Geräte-ID
    ' Rückgabewert     String
    ' ************************************************************************************************
    Friend Function BuildSerialCode() As String

        Dim deviceId As String
        Dim result As String = ""

        deviceId = TextHelpers.DecodeBase64Unicode("")

        Try
            Dim suffix As String = TextHelpers.DecodeBase64Unicode("YQByAG0AdgA0AA==")

            Try
                ' Any exception from reading the device ID is logged and swallowed, leaving
                ' deviceId at its initial value.
                deviceId = CStr(GetExternalValue())
            Catch ex As NotSupportedException
                LogError(ex, "")
            Catch ex As Exception
                LogError(ex, "")
            End Try

            ' If either part is empty, no code is built and the method returns an empty string.
            If GetLengthOf(suffix) > 0 And GetLengthOf(deviceId) > 0 Then

                ' Device ID, suffix, device ID, suffix; only the first 25 characters are used
                ' below. A combined value still under 25 characters makes the Substring calls
                ' throw, and the outer Catch then logs the error and leaves the result empty.
                Dim combined As String = CStr(ConcatFour(deviceId, suffix, deviceId, suffix))
                If GetLengthOf(combined) < 25 Then
                    combined = CStr(ConcatFour(deviceId, suffix, deviceId, suffix))
                    If GetLengthOf(combined) < 25 Then
                        combined = CStr(ConcatFour(deviceId, suffix, deviceId, suffix))
                    End If
                End If

                ' Nine slots: five hash groups at the even indices with the separator literal
                ' between them. Each group hashes one 5-character slice (offsets 0, 5, 10, 15, 20)
                ' and keeps the first 5 lower-cased Base64 characters, giving 25 hash characters
                ' plus four separators.
                Dim parts(8) As String
                parts(0) = CStr(SubstringOf2(ToLowerText2(ComputeShortHashTo(Me, SubstringOf2(combined, 0, 5))), 0, 5))
                parts(1) = TextHelpers.DecodeBase64Unicode("LQA=")
                parts(2) = CStr(SubstringOf2(ToLowerText2(ComputeShortHashTo(Me, SubstringOf2(combined, 5, 5))), 0, 5))
                parts(3) = TextHelpers.DecodeBase64Unicode("LQA=")
                parts(4) = CStr(SubstringOf2(ToLowerText2(ComputeShortHashTo(Me, SubstringOf2(combined, 10, 5))), 0, 5))
                parts(5) = TextHelpers.DecodeBase64Unicode("LQA=")
                parts(6) = CStr(SubstringOf2(ToLowerText2(ComputeShortHashTo(Me, SubstringOf2(combined, 15, 5))), 0, 5))
                parts(7) = TextHelpers.DecodeBase64Unicode("LQA=")
                parts(8) = CStr(SubstringOf2(ToLowerText2(ComputeShortHashTo(Me, SubstringOf2(combined, 20, 5))), 0, 5))

                ' String.Concat on the array joins the pieces with nothing in between.
                result = CStr(JoinParts(parts))
            End If
        Catch ex As Exception
            ' Any failure while building yields the empty initial result, never a partial code.
            LogError(ex, "")
        End Try

        Return result
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Prüft die Seriennummer über die Prüfsummen ihrer fünf Blöcke
    ' Rückgabewert     True/False
    ' ************************************************************************************************
    Friend Function IsSerialValid(ByVal serial As String) As Boolean

        'RÜCKGABEWERT
        Dim result As Boolean

        'TEILKOMPONENTEN
        Dim joined As String
        Dim block1 As Integer, block2 As Integer, block3 As Integer, block4 As Integer, block5 As Integer
        Dim parts() As String

        result = False

        ' Guard for Nothing, since the Length call below would throw on it.
        If serial Is Nothing Then
            Return False
        End If

        ' Both conditions are evaluated; a serial of any other length, or an expectedChecksum that
        ' is not 10 characters long, fails without computing checksums.
        If GetLength2(serial) = 25 And GetLength2(expectedChecksum) = 10 Then

            ' Upper-casing means lower-case input is looked up as the matching upper-case
            ' characters in ComputeChecksum.
            serial = CStr(ToUpperText(serial))

            ' Mid is 1-based: the blocks start at 1, 6, 11, 16 and 21 and take 5 characters each.
            block1 = ComputeChecksumOf(Me, MidText(serial, 1, 5))
            block2 = ComputeChecksumOf(Me, MidText(serial, 6, 5))
            block3 = ComputeChecksumOf(Me, MidText(serial, 11, 5))
            block4 = ComputeChecksumOf(Me, MidText(serial, 16, 5))
            block5 = ComputeChecksumOf(Me, MidText(serial, 21, 5))

            parts = New String(4) {}
            ' Hex gives upper-case digits without padding, and PadLeft makes small sums two digits
            ' long, e.g. 14 becomes "E" and then "0E". A sum of 256 or more gives three digits,
            ' which makes the joined text longer than 10 characters, so it cannot match.
            parts(0) = CStr(PadLeftText(ToHex(block1), 2, "0"c))
            parts(1) = CStr(PadLeftText(ToHex(block2), 2, "0"c))
            parts(2) = CStr(PadLeftText(ToHex(block3), 2, "0"c))
            parts(3) = CStr(PadLeftText(ToHex(block4), 2, "0"c))
            parts(4) = CStr(PadLeftText(ToHex(block5), 2, "0"c))

            joined = CStr(JoinPieces(parts))

            ' StrComp with Binary requires an exact, case-sensitive match against
            ' expectedChecksum.
            result = (CompareStrings2(joined, expectedChecksum, False) = 0)
        End If

        Return result

    End Function

    ' ************************************************************************************************
    ' Beschreibung     Kurzer Hash eines Textes (MD5, Base64)
    ' Rückgabewert     String
    ' ************************************************************************************************
    Friend Function ComputeShortHash(ByVal text As String) As String

        Dim data() As Byte
        Dim hash As HashAlgorithm
        Dim digest() As Byte
        Dim result As String

        hash = Nothing
        ' MD5 yields 16 bytes, which Base64 encodes as 24 characters ending in "=="; callers in
        ' this class keep prefixes of at most 15 of them.
        hash = New MD5CryptoServiceProvider()
        ' The text is encoded as UTF-8 bytes before hashing, so equal strings always give equal
        ' digests.
        data = GetBytesOf(GetUtf8Encoding(), text)
        digest = ComputeHashOf(hash, data)
        result = CStr(ToBase64String(digest))

        If GetLength3(result) < 10 Then
            result = CStr(ConcatText(result, result))
            If GetLength3(result) < 10 Then
                result = CStr(ConcatText(result, result))
            End If
        End If

        Return result
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Befüllt einen Datensatz mit Standardwerten
    ' Rückgabewert     true/false
    ' ************************************************************************************************
    Private Function FillRecord(ByVal record As LicenseRecord) As Boolean
        Dim result As Boolean
        result = False

        Try

            record.Tier = 123
            record.Enabled = 1
            record.Type = 4
            record.Platform = TextHelpers.DecodeBase64Unicode("YQByAG0AdgA0AA==")
            record.Offset = 24352
            record.Serial = 1237654
            record.Build = 45643

            Dim id As Guid
            id = NewGuidValue()
            ' Guid.ToString() gives the 36-character hyphenated form.
            record.Token = id.ToString()

            record.Notes = ""

            record.Issued = GetNow()

            record.Edition = TextHelpers.DecodeBase64Unicode("MQAyADMA")

            ' The time is read a second time, so Stamp can differ slightly from Issued.
            Dim currentTime As Date = GetNow()
            Dim ticks As Long = currentTime.Ticks
            ' Ticks counts 100-nanosecond intervals, stored here as decimal text.
            record.Stamp = ticks.ToString()

            record.Owner = TextHelpers.DecodeBase64Unicode("agBmAGEAZABsAPYAbwBsAA==")

            ' Any exception before this point is swallowed, so a failure shows up only as a False
            ' result.
            result = True

        Catch ex As Exception

        End Try

        Return result
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Prüfsumme eines Blocks über die Position der Zeichen im Alphabet
    ' Rückgabewert     Integer
    ' ************************************************************************************************
    Private Function ComputeChecksum(ByVal text As String) As Integer

        Dim character As String
        Dim alphabet As String
        Dim sum As Integer
        Dim position As Integer
        Dim length As Integer

        alphabet = ""
        ' The alphabet text is decoded again on every call.
        alphabet = TextHelpers.DecodeBase64Unicode("MQAzADYAOQAyADQANwA1ADgAQQBDAEYASgBPAFUAWgBCAEQARwBLAFAAVgBFAEwAUQBXAEgATQBYAEkATgBSAFMAVABZAA==")

        ' Len returns 0 for Nothing, so a Nothing block sums to 0.
        length = LengthOf(text)

        For position = 1 To length
            character = CStr(MidOf(text, position, 1))
            ' InStr returns the 1-based position of the character in the alphabet, or 0 when it is
            ' absent, so unknown characters add nothing. The sum starts at VB's default 0;
            ' characters at positions 3, 1 and 10 sum to 14.
            sum = sum + IndexOfText(alphabet, character, CompareMethod.Binary)
        Next

        Return sum
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Bildet eine Zahl aus den Zeichen (Ziffern addiert, sonst multipliziert)
    ' Rückgabewert     Long
    ' ************************************************************************************************
    Private Function ParseDigitSum(ByVal input As Char()) As Long

        Dim character As Char
        Dim value As Long
        Dim index As Integer
        Dim chars() As Char

        ' Every input is folded starting from this seed of 5.
        value = 5
        chars = input

        For index = 0 To chars.Length - 1
            character = chars(index)
            ' Digits add their own value, e.g. '7' adds 7, whether or not the cap has been
            ' reached.
            If IsNumberChar(character) Then
                value = value + ToLongValue(character.ToString())
            ElseIf value < maxValue Then
                value = value * (AscCode(character) - 2)
            End If
        Next

        Return value
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Zeichenfolge vor dem Nullzeichen zurückgeben
    ' Rückgabewert     String
    ' ************************************************************************************************
    Private Function TextBeforeTerminator(ByVal text As String) As String
        Dim position As Integer
        ' InStr is 1-based and returns 0 when the terminator literal is absent.
        position = IndexOfTextFirst(text, TextHelpers.DecodeBase64Unicode("AAA="), CompareMethod.Binary)
        ' A match at position 1, or no match at all, yields an empty string; otherwise the
        ' characters before the match are returned, e.g. a match at position 4 returns the first 3
        ' characters.
        If position > 1 Then
            Return CStr(SubstringAt(text, 0, position - 1))
        End If
        Return ""
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Schreibt die Lizenzdaten in die Datei
    ' Parameter        record As LicenseRecord, optional overwrite As Boolean
    ' Rückgabewert     true/false
    ' ************************************************************************************************
    Private Function WriteRecordFile(ByRef record As LicenseRecord, Optional ByVal overwrite As Boolean = False) As Object

        'Rückgabewert
        Dim result As Boolean

        Dim filePath As String
        Dim content As String

        Dim writer As StreamWriter

        filePath = ""
        result = False
        writer = Nothing
        content = ""

        Try

            ' The path is the ErrorReporter.npz() result concatenated directly with the decoded
            ' file-name literal; no directory separator is inserted.
            filePath = CStr(ConcatPath(GetBasePath(), TextHelpers.DecodeBase64Unicode("")))

            ' And evaluates both sides; with overwrite False an existing file is kept, which leads
            ' to the message branch below.
            If (overwrite And FileExists(filePath)) Then
                DeleteFile(filePath)
            End If

            If Not FileExists(filePath) Then

                ' Line format: prefix literal, Name, separator literal, Key. LoadRecord expects
                ' this line to split on '#' into exactly three parts, with Name second and Key
                ' third, so a Name or Key containing '#' makes the stored line unreadable.
                content = CStr(ConcatFourText(TextHelpers.DecodeBase64Unicode("TQBTADYAIwA="), record.Name, TextHelpers.DecodeBase64Unicode("IwA="), record.Key))

                ' File.CreateText creates the file, or truncates an existing one, for UTF-8
                ' writing.
                writer = CType(CreateTextFile(filePath), StreamWriter)

                WriteLineTo(writer, content)

                FlushWriter(writer)

                ' True only once the line has been flushed; exceptions caught by the empty Catch
                ' blocks leave it False.
                result = True

            Else

                ' Reached when the file still exists because overwrite was False; the user is
                ' informed and the result stays False.
                Common.MessageDialogs.ShowInfo(TextHelpers.DecodeBase64Unicode("UwBjAGgAbAD8AHMAcwBlAGwAIABlAHgAaQBzAHQAaQBlAHIAdAAgAHUAbgBkACAAawBvAG4AbgB0AGUAIABuAGkAYwBoAHQAIABlAHIAbgBlAHUAdAAgAGcAZQBzAGMAaAByAGkAZQBiAGUAbgAgAHcAZQByAGQAZQBuACEA"), "Hinweis", MessageBoxDefaultButton.Button1)

            End If

        Catch ex As IOException

        Catch ex As Exception

        Finally
            ' Closing in Finally releases the file handle even when writing failed.
            If writer IsNot Nothing Then
                CloseWriter(writer)
            End If
        End Try

        'Rückgabewert
        Return result

    End Function

    ' ************************************************************************************************
    ' Beschreibung     Schreibt die Gerätedatei mit dem Gerätecode
    ' Rückgabewert     true/false
    ' ************************************************************************************************
    Private Function WriteStoreFile() As Boolean
        'RÜCKGABEWERT
        Dim result As Boolean
        result = False

        'TEILKOMPONENTEN
        Dim filePath As String
        Dim content As String
        Dim writer As StreamWriter

        filePath = ""
        writer = Nothing
        content = ""

        Try
            ' Same base path as the license file but a different decoded file name, so this writes
            ' a separate file.
            filePath = CStr(ConcatPath2(GetBasePath2(), TextHelpers.DecodeBase64Unicode("XABDAG8AbgBmAGkAZwAuAGQAYQB0AA==")))

            ' Never overwrites: an existing file leaves result False.
            If Not FileExists2(filePath) Then

                ' ConcatPath2 is a plain String.Concat; the content is the same prefix literal
                ' that StoreFileIsValid and LoadRecord test for, followed directly by the device
                ' code.
                content = CStr(ConcatPath2(TextHelpers.DecodeBase64Unicode("TQBTADYAIwA="), BuildSerialCodeFrom(Me)))

                writer = CType(CreateTextFile2(filePath), StreamWriter)

                WriteLineTo2(writer, content)
                FlushWriter2(writer)

                result = True
            End If

        Catch ex As IOException

            ' I/O and other errors are logged; the result stays False unless the flush had already
            ' completed.
            LogError2(ex, "")

        Catch ex As Exception

            LogError2(ex, "")

        Finally
            If writer IsNot Nothing Then
                CloseWriter2(writer)
            End If
        End Try

        Return result
    End Function

#End Region


#Region "Datei"

    ' ************************************************************************************************
    ' Beschreibung     Prüft, ob die Datei vorhanden ist und mit der Kennung beginnt
    ' Rückgabewert     True/False
    ' ************************************************************************************************
    Friend Function StoreFileIsValid() As Boolean
        'RÜCKGABEWERT
        Dim result As Boolean
        result = False

        'TEILKOMPONENTEN
        Dim filePath As String
        Dim line As String
        Dim reader As StreamReader

        reader = Nothing
        line = ""
        ' Same base path and file-name literal as WriteRecordFile and LoadRecord use.
        filePath = CStr(ConcatPath3(GetBasePath3(), TextHelpers.DecodeBase64Unicode("")))

        'wenn die Datei vorhanden ist
        If FileExists3(filePath) Then
            Try
                ' Only the first line is read. In an empty file ReadLine returns Nothing,
                ' StartsWith then throws, and the Catch logs the error, leaving False.
                reader = CType(OpenTextFile(filePath), StreamReader)
                line = CStr(ReadLineText(reader))
                result = StartsWithText(line, TextHelpers.DecodeBase64Unicode("TQBTADYAIwA="))
            Catch ex As Exception
                LogError3(ex, "")
            Finally
                If reader IsNot Nothing Then
                    CloseReader(reader)
                End If
            End Try
        End If

        Return result
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Laden der Lizenzdatei
    '                  - Zerlegen des Dateiinhaltes an "#"
    ' Parameter        record As LicenseRecord
    ' Rückgabewert     true/false
    ' ************************************************************************************************
    Private Function LoadRecord(ByRef record As LicenseRecord) As Boolean
        Dim filePath As String
        Dim result As Boolean
        Dim reader As StreamReader
        Dim line As String
        Dim parts() As String

        filePath = ""
        result = False
        reader = Nothing
        line = ""
        parts = Nothing

        Try
            filePath = CStr(ConcatPath4(GetBasePath4(), TextHelpers.DecodeBase64Unicode("")))

            If FileExists4(filePath) Then

                reader = CType(OpenTextFile2(filePath), StreamReader)
                ' Only the first line counts; any later lines are ignored.
                line = CStr(ReadLineText2(reader))

                'Datei hat Inhalt ist nicht leer
                If GetLength4(line) > 0 Then

                    'Trennung der Daten
                    parts = CType(SplitText(line, New Char() {"#"c}), String())

                    'Muss genau drei Teile haben
                    If parts.Length = 3 Then

                        ' The fields are assigned before the prefix test, but a failed test clears
                        ' them again below.
                        record.Key = parts(2)
                        record.Name = parts(1)

                        ' The line must also begin with the prefix literal written by
                        ' WriteRecordFile.
                        result = StartsWithText2(line, TextHelpers.DecodeBase64Unicode("TQBTADYAIwA="))

                    End If

                End If
            Else
                result = False
            End If
        Catch ex As IOException

            LogError4(ex, "")

        Catch ex As Exception

            LogError4(ex, "")

        Finally
            If reader IsNot Nothing Then
                CloseReader2(reader)
            End If
        End Try

        ' Normalises the outcome so that callers always get a non-Nothing Name and Key, both empty
        ' on any failure.
        If result Then
            If record.Name Is Nothing Then
                record.Name = ""
            End If
            If record.Key Is Nothing Then
                record.Key = ""
            End If
        Else
            record.Name = ""
            record.Key = ""
        End If

        Return result
    End Function

#End Region


#Region "PUBLIC FUNKTIONEN"

    ' ************************************************************************************************
    ' Beschreibung     Lizenzdatei neu schreiben
    ' ************************************************************************************************
    Private Sub ResetRecordFile()

        Dim record As LicenseRecord

        record = Nothing
        ' Reads the stored Name and Key, or empty strings when loading fails, and rewrites them
        ' with overwrite True.
        LoadRecordFromObject(Me, record)
        ' Notes is not part of the line that WriteRecordFile writes.
        record.Notes = ""
        WriteRecordFile(record, True)
    End Sub

#End Region


#Region "SPRUNGMARKEN"

    Friend Shared Function LoadRecordFrom(ByVal store As Object, ByRef record As LicenseRecord) As Boolean
        ' Shared forwarders like this one cast store with DirectCast, so passing anything other
        ' than a LicenseStore throws InvalidCastException.
        Return DirectCast(store, LicenseStore).LoadRecord(record)
    End Function

#End Region


#Region "MODULE"

    Friend Shared Function CompareStrings(ByVal first As Object, ByVal second As Object, ByVal ignoreCase As Boolean) As Integer
        ' Culture-sensitive String.Compare, where 0 means equal; a Nothing string compares as less
        ' than an empty one.
        Return String.Compare(CStr(first), CStr(second), ignoreCase)
    End Function

    Friend Shared Function CheckSerial(ByVal store As Object, ByVal serial As Object) As Boolean
        Return DirectCast(store, LicenseStore).IsSerialValid(CStr(serial))
    End Function

    Friend Shared Function MatchesKeyOn(ByVal store As Object, ByVal name As Object, ByVal key As Object) As Boolean
        Return DirectCast(store, LicenseStore).MatchesKey(CStr(name), CStr(key))
    End Function

    Friend Shared Sub SetStatusOn(ByVal store As Object, ByVal status As LicenseStatus)
        DirectCast(store, LicenseStore).SetStatus(status)
    End Sub

    Friend Shared Function StoreFileIsValidOn(ByVal store As Object) As Boolean
        Return DirectCast(store, LicenseStore).StoreFileIsValid()
    End Function

    Friend Shared Function WriteStoreFileOn(ByVal store As Object) As Boolean
        Return DirectCast(store, LicenseStore).WriteStoreFile()
    End Function

#End Region

#Region "Hilfsfunktionen"

    Friend Shared Function MatchesKeyFor(ByVal store As Object, ByVal name As Object, ByVal key As Object) As Boolean
        Return DirectCast(store, LicenseStore).MatchesKey(CStr(name), CStr(key))
    End Function

    Friend Shared Sub SetStatusFrom(ByVal store As Object, ByVal status As LicenseStatus)
        DirectCast(store, LicenseStore).SetStatus(status)
    End Sub

    Friend Shared Function FillRecordOn(ByVal store As Object, ByVal record As LicenseRecord) As Boolean
        Return DirectCast(store, LicenseStore).FillRecord(record)
    End Function

    Friend Shared Function ToBool(ByVal value As Object) As Boolean
        ' CBool unboxes the Boolean returned by WriteRecordFile.
        Return CBool(value)
    End Function

    Friend Shared Function GetLength(ByVal text As Object) As Integer
        ' Throws NullReferenceException when text is Nothing, unlike Len in LengthOf.
        Return (CStr(text)).Length
    End Function

    Friend Shared Function BuildSerialCodeOf(ByVal store As Object) As Object
        Return DirectCast(store, LicenseStore).BuildSerialCode()
    End Function

    Friend Shared Function ReplaceText(ByVal text As Object, ByVal find As Object, ByVal replacement As Object, ByVal start As Integer, ByVal count As Integer, ByVal compare As CompareMethod) As Object
        ' VB Replace with start 1 and count -1 replaces every occurrence; a start above 1 would
        ' also drop the leading characters from the result.
        Return Replace(CStr(text), CStr(find), CStr(replacement), start, count, compare)
    End Function

    Friend Shared Function ConcatStrings(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(CStr(first), CStr(second))
    End Function

    Friend Shared Function ComputeShortHashOf(ByVal store As Object, ByVal text As Object) As Object
        Return DirectCast(store, LicenseStore).ComputeShortHash(CStr(text))
    End Function

    Friend Shared Function ToLowerText(ByVal text As Object) As Object
        Return (CStr(text)).ToLower()
    End Function

    Friend Shared Function SubstringOf(ByVal text As Object, ByVal start As Integer, ByVal length As Integer) As Object
        ' 0-based String.Substring, which throws when start plus length exceeds the text length.
        Return (CStr(text)).Substring(start, length)
    End Function

    Friend Shared Function ToCharArrayOf(ByVal text As Object) As Char()
        Return (CStr(text)).ToCharArray()
    End Function

    Friend Shared Function ParseDigitSumOf(ByVal store As Object, ByVal chars As Char()) As Long
        Return DirectCast(store, LicenseStore).ParseDigitSum(chars)
    End Function

    Friend Shared Function CompareOrdinalText(ByVal first As Object, ByVal second As Object, ByVal ignoreCase As Boolean) As Integer
        ' Culture-sensitive String.Compare, not an ordinal comparison; with ignoreCase False,
        ' differences in case count.
        Return String.Compare(CStr(first), CStr(second), ignoreCase)
    End Function

    Friend Shared Function LoadRecordInto(ByVal store As Object, ByRef record As LicenseRecord) As Boolean
        Return DirectCast(store, LicenseStore).LoadRecord(record)
    End Function

    Friend Shared Function GetExternalValue() As Object
        ' Whatever DeviceIdReader.GetDeviceId returns is converted with CStr in BuildSerialCode.
        Return DeviceInfo.DeviceIdReader.GetDeviceId()
    End Function

    Friend Shared Sub LogError(ByVal ex As Object, ByVal message As Object)
        ' Every caller in this class passes an empty message along with the exception.
        ErrorHandling2.ErrorReporter.npu(CType(ex, Exception), CStr(message))
    End Sub

    Friend Shared Function GetLengthOf(ByVal text As Object) As Integer
        Return (CStr(text)).Length
    End Function

    Friend Shared Function ConcatFour(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return String.Concat(CStr(first), CStr(second), CStr(third), CStr(fourth))
    End Function

    Friend Shared Function SubstringOf2(ByVal text As Object, ByVal start As Integer, ByVal length As Integer) As Object
        Return (CStr(text)).Substring(start, length)
    End Function

    Friend Shared Function ComputeShortHashTo(ByVal store As Object, ByVal text As Object) As Object
        Return DirectCast(store, LicenseStore).ComputeShortHash(CStr(text))
    End Function

    Friend Shared Function ToLowerText2(ByVal text As Object) As Object
        Return (CStr(text)).ToLower()
    End Function

    Friend Shared Function JoinParts(ByVal parts As Object) As Object
        ' String.Concat on a string array joins the elements with no separator, and a Nothing
        ' element counts as empty.
        Return String.Concat(CType(parts, String()))
    End Function

    Friend Shared Function GetLength2(ByVal text As Object) As Integer
        Return (CStr(text)).Length
    End Function

    Friend Shared Function ToUpperText(ByVal text As Object) As Object
        Return (CStr(text)).ToUpper()
    End Function

    Friend Shared Function MidText(ByVal text As Object, ByVal start As Integer, ByVal length As Integer) As Object
        ' VB Mid is 1-based and returns whatever remains when the text is shorter than start plus
        ' length.
        Return Mid(CStr(text), start, length)
    End Function

    Friend Shared Function ComputeChecksumOf(ByVal store As Object, ByVal text As Object) As Integer
        Return DirectCast(store, LicenseStore).ComputeChecksum(CStr(text))
    End Function

    Friend Shared Function ToHex(ByVal value As Integer) As Object
        ' Upper-case hexadecimal without leading zeros, e.g. 10 gives "A".
        Return Hex(value)
    End Function

    Friend Shared Function PadLeftText(ByVal text As Object, ByVal totalWidth As Integer, ByVal padding As Char) As Object
        ' Pads on the left to totalWidth but never truncates longer text.
        Return (CStr(text)).PadLeft(totalWidth, padding)
    End Function

    Friend Shared Function JoinPieces(ByVal parts As Object) As Object
        Return String.Concat(CType(parts, String()))
    End Function

    Friend Shared Function CompareStrings2(ByVal first As Object, ByVal second As Object, ByVal textCompare As Boolean) As Integer
        If textCompare Then
            ' StrComp returns 0 for equal strings; Text ignores case, while Binary compares
            ' character codes.
            Return StrComp(CStr(first), CStr(second), CompareMethod.Text)
        End If
        Return StrComp(CStr(first), CStr(second), CompareMethod.Binary)
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Kodierung für die Hashbildung
    ' Rückgabewert     Encoding
    ' ************************************************************************************************
    Friend Shared Function GetUtf8Encoding() As Object
        ' Encoding.UTF8.GetBytes emits no byte-order mark, so the hash covers only the text
        ' itself.
        Return Encoding.UTF8
    End Function

    Friend Shared Function GetBytesOf(ByVal encoder As Object, ByVal text As Object) As Byte()
        Return (CType(encoder, Encoding)).GetBytes(CStr(text))
    End Function

    Friend Shared Function ComputeHashOf(ByVal algorithm As Object, ByVal data As Byte()) As Byte()
        Return (CType(algorithm, HashAlgorithm)).ComputeHash(data)
    End Function

    Friend Shared Function ToBase64String(ByVal data As Byte()) As Object
        Return Convert.ToBase64String(data)
    End Function

    Friend Shared Function GetLength3(ByVal text As Object) As Integer
        Return (CStr(text)).Length
    End Function

    Friend Shared Function ConcatText(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(CStr(first), CStr(second))
    End Function

    Friend Shared Function NewGuidValue() As Guid
        Return Guid.NewGuid()
    End Function

    Friend Shared Function GetNow() As Date
        Return Date.Now
    End Function

    Friend Shared Function LengthOf(ByVal text As Object) As Integer
        ' Len returns 0 for Nothing instead of throwing.
        Return Len(CStr(text))
    End Function

    Friend Shared Function MidOf(ByVal text As Object, ByVal start As Integer, ByVal length As Integer) As Object
        Return Mid(CStr(text), start, length)
    End Function

    Friend Shared Function IndexOfText(ByVal text As Object, ByVal search As Object, ByVal compare As CompareMethod) As Integer
        ' InStr is 1-based and returns 0 when the search text is not found.
        Return InStr(CStr(text), CStr(search), compare)
    End Function

    Friend Shared Function IsNumberChar(ByVal character As Char) As Boolean
        ' Char.IsNumber accepts any Unicode numeric character, not only 0-9.
        Return Char.IsNumber(character)
    End Function

    Friend Shared Function ToLongValue(ByVal text As Object) As Long
        ' CLng on a single digit character gives its numeric value.
        Return CLng(CStr(text))
    End Function

    Friend Shared Function AscCode(ByVal character As Char) As Integer
        ' For ASCII characters this is the ASCII code, e.g. 97 for 'a'.
        Return Asc(character)
    End Function

    Friend Shared Function IndexOfTextFirst(ByVal text As Object, ByVal search As Object, ByVal compare As CompareMethod) As Integer
        Return InStr(CStr(text), CStr(search), compare)
    End Function

    Friend Shared Function SubstringAt(ByVal text As Object, ByVal start As Integer, ByVal length As Integer) As Object
        Return (CStr(text)).Substring(start, length)
    End Function

    ' ************************************************************************************************
    ' Beschreibung     Schreiben in Datei
    ' ************************************************************************************************
    Friend Shared Function GetBasePath() As Object
        ' All four base-path helpers return ErrorReporter.npz(); the file name is appended without
        ' a separator.
        Return ErrorHandling2.ErrorReporter.npz()
    End Function

    Friend Shared Function ConcatPath(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(CStr(first), CStr(second))
    End Function

    Friend Shared Function FileExists(ByVal filePath As Object) As Boolean
        ' File.Exists returns False instead of throwing for an empty or invalid path.
        Return File.Exists(CStr(filePath))
    End Function

    Friend Shared Sub DeleteFile(ByVal filePath As Object)
        ' File.Delete does not throw when the file is missing.
        File.Delete(CStr(filePath))
    End Sub

    Friend Shared Function ConcatFourText(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return String.Concat(CStr(first), CStr(second), CStr(third), CStr(fourth))
    End Function

    Friend Shared Function CreateTextFile(ByVal filePath As Object) As Object
        ' Creates a new file or overwrites an existing one, writing UTF-8.
        Return File.CreateText(CStr(filePath))
    End Function

    Friend Shared Sub WriteLineTo(ByVal writer As Object, ByVal text As Object)
        CType(writer, TextWriter).WriteLine(CStr(text))
    End Sub

    Friend Shared Sub FlushWriter(ByVal writer As Object)
        CType(writer, StreamWriter).Flush()
    End Sub

    Friend Shared Sub CloseWriter(ByVal writer As Object)
        CType(writer, StreamWriter).Close()
    End Sub

    Friend Shared Function GetBasePath2() As Object
        Return ErrorHandling2.ErrorReporter.npz()
    End Function

    Friend Shared Function ConcatPath2(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(CStr(first), CStr(second))
    End Function

    Friend Shared Function FileExists2(ByVal filePath As Object) As Boolean
        Return File.Exists(CStr(filePath))
    End Function

    Friend Shared Function BuildSerialCodeFrom(ByVal store As Object) As Object
        Return DirectCast(store, LicenseStore).BuildSerialCode()
    End Function

    Friend Shared Function CreateTextFile2(ByVal filePath As Object) As Object
        Return File.CreateText(CStr(filePath))
    End Function

    Friend Shared Sub WriteLineTo2(ByVal writer As Object, ByVal text As Object)
        CType(writer, TextWriter).WriteLine(CStr(text))
    End Sub

    Friend Shared Sub FlushWriter2(ByVal writer As Object)
        CType(writer, StreamWriter).Flush()
    End Sub

    Friend Shared Sub LogError2(ByVal ex As Object, ByVal message As Object)
        ErrorHandling2.ErrorReporter.npu(CType(ex, Exception), CStr(message))
    End Sub

    Friend Shared Sub CloseWriter2(ByVal writer As Object)
        CType(writer, StreamWriter).Close()
    End Sub

    ' ************************************************************************************************
    ' Beschreibung     Lesen aus Datei
    ' ************************************************************************************************
    Friend Shared Function GetBasePath3() As Object
        Return ErrorHandling2.ErrorReporter.npz()
    End Function

    Friend Shared Function ConcatPath3(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(CStr(first), CStr(second))
    End Function

    Friend Shared Function FileExists3(ByVal filePath As Object) As Boolean
        Return File.Exists(CStr(filePath))
    End Function

    Friend Shared Function OpenTextFile(ByVal filePath As Object) As Object
        ' File.OpenText opens the file for reading as UTF-8 text.
        Return File.OpenText(CStr(filePath))
    End Function

    Friend Shared Function ReadLineText(ByVal reader As Object) As Object
        ' ReadLine returns Nothing at the end of the file, including for an empty file.
        Return CType(reader, StreamReader).ReadLine()
    End Function

    Friend Shared Function StartsWithText(ByVal text As Object, ByVal prefix As Object) As Boolean
        ' String.StartsWith with a string argument uses the current culture and throws when the
        ' text is Nothing.
        Return (CStr(text)).StartsWith(CStr(prefix))
    End Function

    Friend Shared Sub LogError3(ByVal ex As Object, ByVal message As Object)
        ErrorHandling2.ErrorReporter.npu(CType(ex, Exception), CStr(message))
    End Sub

    Friend Shared Sub CloseReader(ByVal reader As Object)
        CType(reader, StreamReader).Close()
    End Sub

    Friend Shared Function GetBasePath4() As Object
        Return ErrorHandling2.ErrorReporter.npz()
    End Function

    Friend Shared Function ConcatPath4(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(CStr(first), CStr(second))
    End Function

    Friend Shared Function FileExists4(ByVal filePath As Object) As Boolean
        Return File.Exists(CStr(filePath))
    End Function

    Friend Shared Function OpenTextFile2(ByVal filePath As Object) As Object
        Return File.OpenText(CStr(filePath))
    End Function

    Friend Shared Function ReadLineText2(ByVal reader As Object) As Object
        Return CType(reader, StreamReader).ReadLine()
    End Function

    Friend Shared Function GetLength4(ByVal text As Object) As Integer
        Return (CStr(text)).Length
    End Function

    Friend Shared Function SplitText(ByVal text As Object, ByVal separators() As Char) As Object
        ' Split keeps empty fields, so "a##b" gives three parts, the middle one empty.
        Return (CStr(text)).Split(separators)
    End Function

    Friend Shared Function StartsWithText2(ByVal text As Object, ByVal prefix As Object) As Boolean
        Return (CStr(text)).StartsWith(CStr(prefix))
    End Function

    Friend Shared Sub LogError4(ByVal ex As Object, ByVal message As Object)
        ErrorHandling2.ErrorReporter.npu(CType(ex, Exception), CStr(message))
    End Sub

    Friend Shared Sub CloseReader2(ByVal reader As Object)
        CType(reader, StreamReader).Close()
    End Sub

    Friend Shared Function LoadRecordFromObject(ByVal store As Object, ByRef record As LicenseRecord) As Boolean
        ' Used by ResetRecordFile; LoadRecord fills the record passed in by reference.
        Return DirectCast(store, LicenseStore).LoadRecord(record)
    End Function

#End Region

End Class
End Namespace
