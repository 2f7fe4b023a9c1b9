' Builds query text from fixed fragments decoded with Utilities.DecodeBase64Text, splices numeric
' ids or quoted keys into it, and runs it against the shared _database field. The first four
' functions return a row count or a DataTable for a lesson or subject id. The last five reduce a
' result table to a set of distinct cell values. Each set is a Dictionary(Of String, String) whose
' values are always empty strings, so only the keys matter. The query text is rebuilt from scratch
' on every call.
Namespace App.Data2
Partial Friend Class CallSiteHelpers

    ''' <summary>
    ''' Returns how many rows the assembled query yields for subjectId. The text grows one fragment
    ''' per step, and each helper result is cast back to String before the next step. Unlike the
    ''' Load functions, a Nothing table throws instead of being returned.
    ''' </summary>
    Friend Function CountRows(ByVal subjectId As Integer) As Integer

        Dim sql As String = ""

        Dim table As DataTable = Nothing

        sql = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBMAGkAYwBlAG4AYwBlAEkAZABdAA==")
        sql = DirectCast(ConcatTwoThird(sql, Utilities.DecodeBase64Text("IABGAFIATwBNACAAKAAoAHQAYQBiAEMAYQByAGQA")), String)
        sql = DirectCast(ConcatTwoThird(sql, Utilities.DecodeBase64Text("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIATABlAHMAcwBvAG4A")), String)
        sql = DirectCast(ConcatTwoThird(sql, Utilities.DecodeBase64Text("IABPAE4AIAB0AGEAYgBDAGEAcgBkAC4AWwBMAGUAcwBzAG8AbgBdACAAPQAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AaQBkACkA")), String)
        sql = DirectCast(ConcatTwoThird(sql, Utilities.DecodeBase64Text("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")), String)
        sql = DirectCast(ConcatTwoThird(sql, Utilities.DecodeBase64Text("IABPAE4AIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQALgBpAGQAKQA=")), String)
        ' subjectId is turned into text by IntToTextThird and joined in the same step as the
        ' preceding fragment. The fragments after it therefore follow the id's digits directly.
        sql = DirectCast(ConcatThreeThird(sql, Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAA=="), IntToTextThird(subjectId)), String)
        sql = DirectCast(ConcatTwoThird(sql, Utilities.DecodeBase64Text("IABBAE4ARAAgAHQAYQBiAEMAYQByAGQALgBbAEwAaQBjAGUAbgBjAGUASQBkAF0AIAA+ACAAMAA=")), String)

        table = DirectCast(LookupByNameFourth(_database, sql), DataTable)

        ' A missing table is reported as ArgumentNullException rather than treated as zero rows,
        ' so callers never get a count from a failed lookup.
        If table Is Nothing Then Throw New System.ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

        ' The count is taken from the table's rows collection through two helpers. An empty table
        ' gives 0.
        Return GetRowCountThird(GetTableRowsFourth(table))

    End Function

    ''' <summary>
    ''' Joins one fragment, the text of lessonId and a closing fragment in a single three-part call.
    ''' The table is returned unchecked, so a Nothing result reaches the caller as is.
    ''' </summary>
    Friend Function LoadLessonCards(ByVal lessonId As Integer) As System.Data.DataTable

        Dim sql As String = ""

        Dim table As System.Data.DataTable = Nothing

        sql = DirectCast(ConcatThreeFourth(Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABbAGkAZABdACwAIABbAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAEEAbgBzAHcAZQByAF0ALAAgAFsATABlAHYAZQBsAF0ALAAgAFsATABpAGMAZQBuAGMAZQBJAGQAXQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkACAAVwBIAEUAUgBFACAAWwBMAGUAcwBzAG8AbgBdACAAPQAgAA=="), IntToTextFourth(lessonId), Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABpAGQA")), String)

        table = DirectCast(LookupByNameFifth(_database, sql), System.Data.DataTable)

        Return table

    End Function

    ''' <summary>
    ''' Same shape as LoadLessonCards but with different fragments and helpers. There is no null
    ''' check, so callers must handle Nothing.
    ''' </summary>
    Friend Function LoadMediaCardsByLevel(ByVal lessonId As Integer) As System.Data.DataTable

        Dim sql As String = ""

        Dim table As System.Data.DataTable = Nothing

        sql = DirectCast(ConcatThreeFifth(Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABbAEwAZQB2AGUAbABdACwAIABbAE0AZQBkAGkAYQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0ALAAgAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA"), IntToTextFifth(lessonId), Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABbAEwAZQB2AGUAbABdAA==")), String)

        table = DirectCast(LookupByNameSixth(_database, sql), System.Data.DataTable)

        Return table

    End Function

    ''' <summary>
    ''' Builds the text in five steps: two fixed fragments, then the four-part step that places
    ''' subjectId between two fragments, then a final fragment. The table is returned without a null
    ''' check.
    ''' </summary>
    Friend Function LoadSubjectCards(ByVal subjectId As Integer) As System.Data.DataTable

        Dim sql As String = ""

        Dim table As System.Data.DataTable = Nothing

        sql = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABbAEwAZQB2AGUAbABdACwAIABbAE0AZQBkAGkAYQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0ALAAgAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
        sql = DirectCast(ConcatTwoFourth(sql, Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIABJAE4A")), String)
        sql = DirectCast(ConcatTwoFourth(sql, Utilities.DecodeBase64Text("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")), String)
        sql = DirectCast(ConcatFourSecond(sql, Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABTAHUAYgBqAGUAYwB0ACAAPQAgAA=="), IntToTextSixth(subjectId), Utilities.DecodeBase64Text("KQA=")), String)
        sql = DirectCast(ConcatTwoFourth(sql, Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABbAEwAZQB2AGUAbABdAA==")), String)

        table = DirectCast(LookupByNameSeventh(_database, sql), System.Data.DataTable)

        Return table

    End Function

    ''' <summary>
    ''' Collects distinct values of at least 32 characters from the first four columns of the rows
    ''' matched by the positive ids in cardIds. Returns Nothing when no id qualifies. cardIds must
    ''' not be Nothing, because reading .Length would throw.
    ''' </summary>
    Friend Function GetCardKeysByIds(ByVal cardIds() As Long) As System.Collections.Generic.Dictionary(Of String, String)

        Dim table As System.Data.DataTable = Nothing

        Dim result As New System.Collections.Generic.Dictionary(Of String, String)()

        Dim value As String = ""

        Dim sql As String = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAsACAAdABhAGIAQwBhAHIAZAAuAFsATQBlAGQAaQBhAEYAaQBsAGUAQQBuAHMAdwBlAHIAXQAsACAAdABhAGIAQwBhAHIAZAAuAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIAB0AGEAYgBDAGEAcgBkAC4AWwBQAGkAYwB0AHUAcgBlAEYAaQBsAGUAQQBuAHMAdwBlAHIAXQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkACAA")

        Dim count As Integer = 0

        ' Zero and negative ids are skipped without affecting count. For {5, 0, -2, 9}, 5 gets the
        ' first fragment, 9 gets the second, and count ends at 2. An empty array never enters the
        ' loop.
        For i As Integer = 0 To cardIds.Length - 1

            If cardIds(i) > 0 Then

                ' count decides which fragment comes first, so the opening fragment is used
                ' exactly once however many non-positive ids precede the first positive one.
                If count = 0 Then
                    sql = sql & Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIAB0AGEAYgBDAGEAcgBkAC4AaQBkACAAPQAgAA==") & CStr(cardIds(i))
                Else
                    sql = sql & Utilities.DecodeBase64Text("IABPAFIAIAB0AGEAYgBDAGEAcgBkAC4AaQBkACAAPQAgAA==") & CStr(cardIds(i))
                End If

                count += 1

            End If

        Next

        ' No positive id means no query is run at all, and the caller receives Nothing rather than
        ' an empty dictionary.
        If count = 0 Then Return Nothing

        table = _database.blj(sql)

        If table Is Nothing Then Throw New System.ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

        For Each row As System.Data.DataRow In table.Rows

            ' Reads columns 0 to 3 by position, so the result table must have at least four
            ' columns.
            For column As Integer = 0 To 3

                value = row(column).ToString()
                ' The length test drops short values. A database null becomes an empty string
                ' through ToString and is never added. ContainsKey keeps a value found in several
                ' cells or rows to one entry.
                If value.Length >= 32 AndAlso result.ContainsKey(value) = False Then result.Add(value, "")
            Next

        Next

        Return result

    End Function

    ''' <summary>
    ''' Works like GetCardKeysByIds but filters on string keys instead of ids. Each key is spliced
    ''' four times per clause, and the result uses the same four-column, 32-character rule.
    ''' </summary>
    Friend Function GetCardKeysByFilters(ByVal keys As System.Collections.Generic.Dictionary(Of String, String)) As System.Collections.Generic.Dictionary(Of String, String)

        Dim table As System.Data.DataTable = Nothing

        Dim result As New System.Collections.Generic.Dictionary(Of String, String)()

        Dim value As String = ""

        ' A Nothing or empty dictionary returns Nothing before any query text is built.
        If keys Is Nothing OrElse keys.Count = 0 Then Return Nothing

        Dim sql As String = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAsACAAdABhAGIAQwBhAHIAZAAuAFsATQBlAGQAaQBhAEYAaQBsAGUAQQBuAHMAdwBlAHIAXQAsACAAdABhAGIAQwBhAHIAZAAuAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIAB0AGEAYgBDAGEAcgBkAC4AWwBQAGkAYwB0AHUAcgBlAEYAaQBsAGUAQQBuAHMAdwBlAHIAXQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkACAA")

        Dim count As Integer = 0

        For Each key As String In keys.Keys

            ' Doubles every single quote in the key before it is spliced. For example, ab'c
            ' becomes ab''c in all four places.
            Dim safeKey As String = key.Replace("'", "''")

            ' The first key uses the opening fragment and every later key uses the alternate one.
            ' Apart from that, the two branches append the same four pieces around safeKey.
            If count = 0 Then
                sql = sql & Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAgAD0AIAAnAA==") & safeKey & Utilities.DecodeBase64Text("JwAgAE8AUgAgAHQAYQBiAEMAYQByAGQALgBbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0AIAA9ACAAJwA=") & safeKey & Utilities.DecodeBase64Text("JwAgAE8AUgAgAHQAYQBiAEMAYQByAGQALgBbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAgAD0AIAAnAA==") & safeKey & Utilities.DecodeBase64Text("JwAgAE8AUgAgAHQAYQBiAEMAYQByAGQALgBbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAAPQAgACcA") & safeKey & Utilities.DecodeBase64Text("JwA=")
            Else
                sql = sql & Utilities.DecodeBase64Text("IABPAFIAIAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAgAD0AIAAnAA==") & safeKey & Utilities.DecodeBase64Text("JwAgAE8AUgAgAHQAYQBiAEMAYQByAGQALgBbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0AIAA9ACAAJwA=") & safeKey & Utilities.DecodeBase64Text("JwAgAE8AUgAgAHQAYQBiAEMAYQByAGQALgBbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAgAD0AIAAnAA==") & safeKey & Utilities.DecodeBase64Text("JwAgAE8AUgAgAHQAYQBiAEMAYQByAGQALgBbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAAPQAgACcA") & safeKey & Utilities.DecodeBase64Text("JwA=")
            End If

            count += 1

        Next

        If count = 0 Then Return Nothing

        table = _database.blj(sql)

        If table Is Nothing Then Throw New System.ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

        ' The dictionary values of keys are never read; only its keys feed the query. Matched rows
        ' are reduced to distinct long values as in the other collectors.
        For Each row As System.Data.DataRow In table.Rows

            For column As Integer = 0 To 3

                value = row(column).ToString()
                If value.Length >= 32 AndAlso result.ContainsKey(value) = False Then result.Add(value, "")
            Next

        Next

        Return result

    End Function

    ''' <summary>
    ''' Like GetCardKeysByIds, but the query selects only two columns and gets two closing fragments
    ''' that complete the id clause. The result therefore comes from columns 0 and 1 only.
    ''' </summary>
    Friend Function GetUnmatchedCardKeys(ByVal cardIds() As Long) As System.Collections.Generic.Dictionary(Of String, String)

        Dim table As System.Data.DataTable = Nothing

        Dim result As New System.Collections.Generic.Dictionary(Of String, String)()

        Dim value As String = ""

        Dim sql As String = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAsACAAdABhAGIAQwBhAHIAZAAuAFsATQBlAGQAaQBhAEYAaQBsAGUAQQBuAHMAdwBlAHIAXQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkACAA")

        Dim count As Integer = 0

        For i As Integer = 0 To cardIds.Length - 1

            If cardIds(i) > 0 Then

                If count = 0 Then
                    ' The opening fragment here differs from GetCardKeysByIds, and the clause it
                    ' opens is completed by the fragments appended after the loop.
                    sql = sql & Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIAAoAHQAYQBiAEMAYQByAGQALgBpAGQAIAA9ACAA") & CStr(cardIds(i))
                Else
                    sql = sql & Utilities.DecodeBase64Text("IABPAFIAIAB0AGEAYgBDAGEAcgBkAC4AaQBkACAAPQAgAA==") & CStr(cardIds(i))
                End If

                count += 1

            End If

        Next

        ' The closing fragments are appended only when at least one positive id was added, so an
        ' all-skipped input never produces a half-built clause.
        If count > 0 Then
            sql &= Utilities.DecodeBase64Text("KQAgAEEATgBEACAAKAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAgAE4ATwBUACAASQBOACAAKABTAEUATABFAEMAVAAgAHQAYQBiAEMAYQByAGQALgBbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0AIABGAFIATwBNACAAdABhAGIAQwBhAHIAZAAgAFcASABFAFIARQAgAHQAYQBiAEMAYQByAGQALgBbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0AIABOAE8AVAAgAEwASQBLAEUAIAAnACcAKQA=")
            sql &= Utilities.DecodeBase64Text("IABBAE4ARAAgAHQAYQBiAEMAYQByAGQALgBbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0AIABOAE8AVAAgAEkATgAgACgAUwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkACAAVwBIAEUAUgBFACAAdABhAGIAQwBhAHIAZAAuAFsATQBlAGQAaQBhAEYAaQBsAGUAUQB1AGUAcwB0AGkAbwBuAF0AIABOAE8AVAAgAEwASQBLAEUAIAAnACcAKQApAA==")
        End If

        ' Placed after the closing step, this still returns Nothing without a query when every id
        ' was zero or negative.
        If count = 0 Then Return Nothing

        table = _database.blj(sql)

        If table Is Nothing Then Throw New System.ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

        For Each row As System.Data.DataRow In table.Rows

            ' Only two columns are read here, matching the shorter select list built above.
            For column As Integer = 0 To 1

                value = row(column).ToString()
                If value.Length >= 32 AndAlso result.ContainsKey(value) = False Then result.Add(value, "")
            Next

        Next

        Return result

    End Function

    ''' <summary>
    ''' Takes a single lessonId with no guard on its value. The id is appended with CStr, so 0 or a
    ''' negative id still runs a query.
    ''' </summary>
    Friend Function GetCardKeysByLesson(ByVal lessonId As Integer) As System.Collections.Generic.Dictionary(Of String, String)

        Dim table As System.Data.DataTable = Nothing

        Dim result As New System.Collections.Generic.Dictionary(Of String, String)()

        Dim value As String = ""

        Dim sql As String = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABbAE0AZQBkAGkAYQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0ALAAgAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIAA=")

        sql = sql & Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABMAGUAcwBzAG8AbgAgAD0AIAA=") & CStr(lessonId)

        table = _database.blj(sql)

        ' Unlike the Load functions, a Nothing table throws here, so an empty dictionary always
        ' means a table came back with no qualifying values.
        If table Is Nothing Then Throw New System.ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

        For Each row As System.Data.DataRow In table.Rows

            For column As Integer = 0 To 3

                value = row(column).ToString()
                If value.Length >= 32 AndAlso result.ContainsKey(value) = False Then result.Add(value, "")
            Next

        Next

        Return result

    End Function

    ''' <summary>
    ''' Builds the text from four appended pieces, placing subjectId between the last two. The rows
    ''' are then reduced with the same four-column, 32-character, de-duplicating rule as
    ''' GetCardKeysByLesson.
    ''' </summary>
    Friend Function GetCardKeysBySubject(ByVal subjectId As Integer) As System.Collections.Generic.Dictionary(Of String, String)

        Dim table As System.Data.DataTable = Nothing

        Dim result As New System.Collections.Generic.Dictionary(Of String, String)()

        Dim value As String = ""

        Dim sql As String = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABbAE0AZQBkAGkAYQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0ALAAgAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIAA=")

        sql &= Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIABJAE4AIAA=")

        sql &= Utilities.DecodeBase64Text("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")

        sql = sql & Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABTAHUAYgBqAGUAYwB0ACAAPQAgAA==") & CStr(subjectId) & Utilities.DecodeBase64Text("KQA=")

        table = _database.blj(sql)

        If table Is Nothing Then Throw New System.ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

        For Each row As System.Data.DataRow In table.Rows

            ' Any row yields at most four entries, and fewer when cells repeat earlier values or
            ' are shorter than 32 characters.
            For column As Integer = 0 To 3

                value = row(column).ToString()
                If value.Length >= 32 AndAlso result.ContainsKey(value) = False Then result.Add(value, "")
            Next

        Next

        Return result

    End Function

End Class
End Namespace
