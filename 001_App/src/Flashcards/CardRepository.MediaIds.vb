Namespace Flashcards
Partial Friend Class CardRepository

    ''' <summary>
    ''' Collects text values from the first four columns of every row the lesson query returns, as
    ''' keys of a dictionary used as a set; every value is an empty string. Values shorter than 32
    ''' characters are skipped, which also drops DBNull fields because their ToString is empty.
    ''' </summary>
    Friend Function GetMediaIdsByLesson(ByVal lessonId As Integer) As Dictionary(Of String, String)
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim mediaFiles As New Dictionary(Of String, String)
        Dim nFile As String = ""
        ' The query text is decoded from fixed fragments, and the lesson id is appended as its
        ' decimal text. Since lessonId is an Integer, the appended part holds only digits and
        ' possibly a minus sign.
        Dim sq As String = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABbAE0AZQBkAGkAYQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0ALAAgAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIAA=")
        sq &= TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABMAGUAcwBzAG8AbgAgAD0AIAA=") & lessonId
        dt = Me._database.getDataTByQuery(sq)
        ' When the database gives back Nothing, the method throws rather than returning an empty
        ' dictionary, so callers see a failed query as an exception.
        If dt Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        For Each dr In dt.Rows
            ' Columns 0 to 3 are read by position, so the select list must keep at least four
            ' columns in this order.
            For i As Integer = 0 To 3
                nFile = dr(i).ToString
                ' ContainsKey guards Add, which would throw on a duplicate key. A name found in
                ' several rows or columns is therefore stored once.
                If nFile.Length >= 32 Then If Not mediaFiles.ContainsKey(nFile) Then mediaFiles.Add(nFile, "")
            Next
        Next
        Return mediaFiles
    End Function

    ''' <summary>
    ''' Applies the same collection rules as GetMediaIdsByLesson, but the query is built from more
    ''' fragments, with the subject id placed between the last two.
    ''' </summary>
    Friend Function GetMediaIdsBySubject(ByVal subjectId As Integer) As Dictionary(Of String, String)
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim mediaFiles As New Dictionary(Of String, String)
        Dim nFile As String = ""
        Dim sq As String = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABbAE0AZQBkAGkAYQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0ALAAgAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIAA=")
        sq &= TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIABJAE4AIAA=")
        sq &= TextHelpers.DecodeBase64Unicode("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")
        ' The subject id is followed by one more fragment; reordering these appends would change
        ' the query text.
        sq &= TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABTAHUAYgBqAGUAYwB0ACAAPQAgAA==") & subjectId & TextHelpers.DecodeBase64Unicode("KQA=")
        dt = Me._database.getDataTByQuery(sq)
        If dt Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        For Each dr In dt.Rows
            For i As Integer = 0 To 3
                nFile = dr(i).ToString
                If nFile.Length >= 32 Then If Not mediaFiles.ContainsKey(nFile) Then mediaFiles.Add(nFile, "")
            Next
        Next
        Return mediaFiles
    End Function

    ''' <summary>
    ''' Returns False without touching the database when no id is positive. Otherwise it returns
    ''' True after merging qualifying names from columns 0 and 1 of the result into the caller's
    ''' dictionary. mediaFiles is not cleared first, so existing entries stay, and it must not be
    ''' Nothing when rows come back.
    ''' </summary>
    Friend Function FindUnreferencedMedia(ByVal cardIds As Long(), ByRef mediaFiles As Dictionary(Of String, String)) As Boolean
        Dim dt As DataTable
        Dim sq As String
        Dim fileName As String
        Dim idCount As Integer
        Dim i As Integer
        Dim h As Integer
        Dim dr As DataRow

        dt = Nothing
        fileName = ""
        sq = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBQAGkAYwB0AHUAcgBlAEYAaQBsAGUAUQB1AGUAcwB0AGkAbwBuAF0ALAAgAHQAYQBiAEMAYQByAGQALgBbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIAA=")
        idCount = 0
        ' Only positive ids contribute: the first one is preceded by one fragment and each later
        ' one by another. For {5, 0, 9}, the first fragment and 5 are appended, 0 is skipped, then
        ' the second fragment and 9, leaving idCount at 2.
        For h = 0 To cardIds.Length - 1
            If cardIds(h) > 0 Then
                If idCount = 0 Then
                    sq &= TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIAAoAHQAYQBiAEMAYQByAGQALgBpAGQAIAA9ACAA") & cardIds(h).ToString
                Else
                    sq &= TextHelpers.DecodeBase64Unicode("IABPAFIAIAB0AGEAYgBDAGEAcgBkAC4AaQBkACAAPQAgAA==") & cardIds(h).ToString
                End If
                idCount += 1
            End If
        Next
        ' The trailing fragments are added only after at least one id has been appended, so they
        ' never appear without an id condition.
        If idCount > 0 Then
            sq &= TextHelpers.DecodeBase64Unicode("KQAgAEEATgBEACAAKAB0AGEAYgBDAGEAcgBkAC4AWwBQAGkAYwB0AHUAcgBlAEYAaQBsAGUAUQB1AGUAcwB0AGkAbwBuAF0AIABOAE8AVAAgAEkATgAgACgAUwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBQAGkAYwB0AHUAcgBlAEYAaQBsAGUAQQBuAHMAdwBlAHIAXQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkACAAVwBIAEUAUgBFACAAdABhAGIAQwBhAHIAZAAuAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAEEAbgBzAHcAZQByAF0AIABOAE8AVAAgAEwASQBLAEUAIAAnACcAKQA=")
            sq &= TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAHQAYQBiAEMAYQByAGQALgBbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAATgBPAFQAIABJAE4AIAAoAFMARQBMAEUAQwBUACAAdABhAGIAQwBhAHIAZAAuAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIABXAEgARQBSAEUAIAB0AGEAYgBDAGEAcgBkAC4AWwBQAGkAYwB0AHUAcgBlAEYAaQBsAGUAUQB1AGUAcwB0AGkAbwBuAF0AIABOAE8AVAAgAEwASQBLAEUAIAAnACcAKQApAA==")
        End If
        ' With no usable id the method stops here, so an empty or all-nonpositive array never
        ' produces a query.
        If idCount = 0 Then Return False

        dt = Me._database.getDataTByQuery(sq)
        If dt Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))

        For Each dr In dt.Rows
            ' Only two columns are read here, unlike the four read by the other collectors; the
            ' same 32-character and duplicate rules apply.
            For i = 0 To 1
                fileName = dr(i).ToString
                If fileName.Length >= 32 Then If Not mediaFiles.ContainsKey(fileName) Then mediaFiles.Add(fileName, "")
            Next
        Next

        Return True
    End Function

    ''' <summary>
    ''' Collects from four columns like the lesson and subject versions, with the user id appended
    ''' after the last of the joined fragments.
    ''' </summary>
    Friend Function GetMediaIdsByUser(ByVal userId As Integer) As Dictionary(Of String, String)
        Dim dr As DataRow
        Dim dt As DataTable = Nothing
        Dim mediaFiles As New Dictionary(Of String, String)
        Dim nFile As String = ""
        Dim sq As String = ""

        sq = TextHelpers.DecodeBase64Unicode("")
        sq &= TextHelpers.DecodeBase64Unicode("IABGAFIATwBNACAAKAAoAHQAYQBiAEMAYQByAGQA")
        sq &= TextHelpers.DecodeBase64Unicode("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIATABlAHMAcwBvAG4A")
        sq &= TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBDAGEAcgBkAC4AWwBMAGUAcwBzAG8AbgBdACAAPQAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AaQBkACkA")
        sq &= TextHelpers.DecodeBase64Unicode("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")
        sq &= TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQALgBpAGQAKQA=")
        sq &= TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBVAHMAZQByAF0AIAA9ACAA") & userId
        dt = Me._database.getDataTByQuery(sq)
        If dt Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        For Each dr In dt.Rows
            For i As Integer = 0 To 3
                nFile = dr(i).ToString
                If nFile.Length >= 32 Then If Not mediaFiles.ContainsKey(nFile) Then mediaFiles.Add(nFile, "")
            Next
        Next
        Return mediaFiles
    End Function

    ''' <summary>
    ''' Returns the query's table for the user exactly as received, with no Nothing check, so
    ''' callers must handle a Nothing result. The user id sits before the final fragment, and that
    ''' order must be kept.
    ''' </summary>
    Friend Function LoadStudyTable(ByVal userId As Integer) As DataTable
        Dim dt As DataTable
        Dim sq As String

        sq = ""
        dt = Nothing
        sq = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBpAGQAXQAgAEEAcwAgAFMAdQBiAGoAZQBjAHQASQBkACwAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBTAHUAYgBqAGUAYwB0AF0AIABBAHMAIABTAHUAYgBqAGUAYwB0AE4AYQBtAGUALAAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AWwBpAGQAXQAgAEEAUwAgAEwAZQBzAHMAbwBuAEkAZAAsACAAdABhAGIATABlAHMAcwBvAG4ALgBbAEwAZQBzAHMAbwBuAF0AIABBAFMAIABMAGUAcwBzAG8AbgBOAGEAbQBlACwAIAB0AGEAYgBDAGEAcgBkAC4AWwBOAGUAeAB0AEQAYQB0AGUAXQAgAEEAcwAgAFsATgBlAHgAdABEAGEAdABlAF0ALAAgAHQAYQBiAEMAYQByAGQALgBbAEwAZQB2AGUAbABdACAAQQBTACAATABlAHYAZQBsAA==")
        sq &= TextHelpers.DecodeBase64Unicode("IABGAFIATwBNACAAKAAoAHQAYQBiAEMAYQByAGQA")
        sq &= TextHelpers.DecodeBase64Unicode("IABSAEkARwBIAFQAIABPAFUAVABFAFIAIABKAE8ASQBOACAAdABhAGIATABlAHMAcwBvAG4A")
        sq &= TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBDAGEAcgBkAC4AWwBMAGUAcwBzAG8AbgBdACAAPQAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AaQBkACkA")
        sq &= TextHelpers.DecodeBase64Unicode("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")
        sq &= TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQALgBpAGQAKQA=")
        sq &= TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBVAHMAZQByAF0AIAA9ACAA") & userId
        sq &= TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBTAHUAYgBqAGUAYwB0AF0ALAAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AWwBMAGUAcwBzAG8AbgBdACwAIAB0AGEAYgBDAGEAcgBkAC4AWwBOAGUAeAB0AEQAYQB0AGUAXQA=")
        dt = Me._database.getDataTByQuery(sq)
        Return dt
    End Function

    ''' <summary>
    ''' Has the same shape as LoadStudyTable with fewer fragments; the table is passed back
    ''' unchecked.
    ''' </summary>
    Friend Function LoadUserSubjects(ByVal userId As Integer) As DataTable
        Dim dt As DataTable
        Dim sq As String

        sq = ""
        dt = Nothing
        sq = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBpAGQAXQAgAEEAcwAgAFMAdQBiAGoAZQBjAHQASQBkACwAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBTAHUAYgBqAGUAYwB0AF0AIABBAHMAIABTAHUAYgBqAGUAYwB0AE4AYQBtAGUALAAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AWwBpAGQAXQAgAEEAUwAgAEwAZQBzAHMAbwBuAEkAZAAsACAAdABhAGIATABlAHMAcwBvAG4ALgBbAEwAZQBzAHMAbwBuAF0AIABBAFMAIABMAGUAcwBzAG8AbgBOAGEAbQBlAA==")
        sq &= TextHelpers.DecodeBase64Unicode("IABGAFIATwBNACAAKAAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")
        sq &= TextHelpers.DecodeBase64Unicode("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")
        sq &= TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQALgBpAGQAKQA=")
        sq &= TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBVAHMAZQByAF0AIAA9ACAA") & userId
        sq &= TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBTAHUAYgBqAGUAYwB0AF0ALAAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AWwBMAGUAcwBzAG8AbgBdAA==")
        dt = Me._database.getDataTByQuery(sq)
        Return dt
    End Function

    ''' <summary>
    ''' Collects the distinct text of column 0 across all rows. Unlike the media collectors there is
    ''' no length filter, so a DBNull value is stored once as an empty-string key.
    ''' </summary>
    Friend Function GetAllContentIds() As Dictionary(Of String, String)
        Dim sq As String = ""
        Dim dt As DataTable = Nothing
        Dim contentIds As New Dictionary(Of String, String)
        Dim dr As DataRow

        sq = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABDAG8AbgB0AGUAbgB0AEkAZAAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkAA==")
        dt = Me._database.getDataTByQuery(sq)
        If dt Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        For Each dr In dt.Rows
            ' Testing ContainsKey first keeps Add from throwing when the same value appears in
            ' several rows.
            If contentIds.ContainsKey(dr(0).ToString) = False Then contentIds.Add(dr(0).ToString, "")
        Next
        Return contentIds
    End Function

End Class
End Namespace
