' Gathers sets of string keys and whole result tables from the database, each method assembling
' its query text from Base64-decoded fragments plus numeric ids and running it through
' _database.blj. The key-collecting methods use Dictionary(Of String, String) as a set: each
' distinct cell text becomes a key with an empty value. TryFillKeys and LoadDistinctValues also
' keep only text at least 32 characters long. The two table loaders hand the DataTable back
' unchanged. The methods share no fields besides _database and need no particular call order.
Namespace App.Data2
    Partial Friend Class CallSiteHelpers

        ''' <summary>
        ''' Adds matching cell values to the caller's keys dictionary, which must already exist
        ''' because it is only added to here, never created. Returns False without querying when no
        ''' id is positive, which includes an empty array, and True once the query has run and its
        ''' rows have been read.
        ''' </summary>
        Friend Function TryFillKeys(ByVal cardIds() As Long, ByRef keys As Dictionary(Of String, String)) As Boolean
            Dim table As DataTable
            Dim value, sql As String
            Dim conditionCount As Integer
            Dim index As Integer
            Dim column As Integer

            table = Nothing
            value = ""
            sql = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBQAGkAYwB0AHUAcgBlAEYAaQBsAGUAUQB1AGUAcwB0AGkAbwBuAF0ALAAgAHQAYQBiAEMAYQByAGQALgBbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIAA=")
            conditionCount = 0

            ' Non-positive ids are skipped. Only the first kept id uses the opening fragment and
            ' later ones use the joining fragment. For example, {0, 5, -1, 9} skips 0 and -1,
            ' appends 5 with the first fragment and 9 with the second, leaving conditionCount at
            ' 2.
            For index = 0 To cardIds.Length - 1
                If cardIds(index) > 0 Then
                    If conditionCount = 0 Then
                        sql &= Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIAAoAHQAYQBiAEMAYQByAGQALgBpAGQAIAA9ACAA") & CStr(cardIds(index))
                    Else
                        sql &= Utilities.DecodeBase64Text("IABPAFIAIAB0AGEAYgBDAGEAcgBkAC4AaQBkACAAPQAgAA==") & CStr(cardIds(index))
                    End If
                    ' Counts only appended ids, so it tells both whether the closing fragments are
                    ' needed and whether a query exists at all.
                    conditionCount += 1
                End If
            Next

            ' The closing fragments are appended only after at least one id condition, so the
            ' query text is never left with a dangling opening.
            If conditionCount > 0 Then
                sql &= Utilities.DecodeBase64Text("KQAgAEEATgBEACAAKAB0AGEAYgBDAGEAcgBkAC4AWwBQAGkAYwB0AHUAcgBlAEYAaQBsAGUAUQB1AGUAcwB0AGkAbwBuAF0AIABOAE8AVAAgAEkATgAgACgAUwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBQAGkAYwB0AHUAcgBlAEYAaQBsAGUAQQBuAHMAdwBlAHIAXQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkACAAVwBIAEUAUgBFACAAdABhAGIAQwBhAHIAZAAuAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAEEAbgBzAHcAZQByAF0AIABOAE8AVAAgAEwASQBLAEUAIAAnACcAKQA=")
                sql &= Utilities.DecodeBase64Text("IABBAE4ARAAgAHQAYQBiAEMAYQByAGQALgBbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAATgBPAFQAIABJAE4AIAAoAFMARQBMAEUAQwBUACAAdABhAGIAQwBhAHIAZAAuAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIABXAEgARQBSAEUAIAB0AGEAYgBDAGEAcgBkAC4AWwBQAGkAYwB0AHUAcgBlAEYAaQBsAGUAUQB1AGUAcwB0AGkAbwBuAF0AIABOAE8AVAAgAEwASQBLAEUAIAAnACcAKQApAA==")
            End If

            ' With no conditions the text would be only the base fragment, so nothing is run and
            ' the caller's keys are left untouched.
            If conditionCount = 0 Then
                Return False
            End If

            table = _database.blj(sql)
            ' A missing result table is reported as an ArgumentNullException rather than being
            ' treated as an empty result.
            If table Is Nothing Then
                Throw New System.ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))
            End If

            ' Both of the first two columns of every row are examined, so a row can contribute
            ' zero, one or two keys.
            For Each row As DataRow In table.Rows
                For column = 0 To 1
                    value = row(column).ToString()
                    ' Shorter text is ignored. A 31-character value is dropped, while a
                    ' 32-character one is kept.
                    If value.Length >= 32 Then
                        ' Checking first keeps Add from throwing on a value that is already
                        ' present, whether it came from an earlier row or from the caller.
                        If keys.ContainsKey(value) = False Then
                            keys.Add(value, "")
                        End If
                    End If
                Next
            Next

            Return True

        End Function

        ''' <summary>
        ''' Builds a new set on every call from the first four columns of the rows for userId,
        ''' keeping only distinct text of 32 or more characters.
        ''' </summary>
        Friend Function LoadDistinctValues(ByVal userId As Integer) As Dictionary(Of String, String)
            Dim values As New Dictionary(Of String, String)
            Dim value As String
            Dim sql As String
            Dim table As DataTable
            Dim row As DataRow
            Dim column As Integer

            sql = ""
            table = Nothing
            value = ""

            sql = Utilities.DecodeBase64Text("")
            sql &= Utilities.DecodeBase64Text("IABGAFIATwBNACAAKAAoAHQAYQBiAEMAYQByAGQA")
            sql &= Utilities.DecodeBase64Text("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIATABlAHMAcwBvAG4A")
            sql &= Utilities.DecodeBase64Text("IABPAE4AIAB0AGEAYgBDAGEAcgBkAC4AWwBMAGUAcwBzAG8AbgBdACAAPQAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AaQBkACkA")
            sql &= Utilities.DecodeBase64Text("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")
            sql &= Utilities.DecodeBase64Text("IABPAE4AIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQALgBpAGQAKQA=")
            ' userId is appended as a number through CStr, so only digits and possibly a minus
            ' sign enter the query here.
            sql &= Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBVAHMAZQByAF0AIAA9ACAA") & CStr(userId)

            table = _database.blj(sql)
            ' A missing table is raised here as in TryFillKeys, so callers never receive a partly
            ' filled set.
            If table Is Nothing Then
                Throw New System.ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))
            End If

            For Each row In table.Rows
                ' Indexes columns 0 to 3 directly, so the result must have at least four columns
                ' or row(column) throws.
                For column = 0 To 3
                    value = row(column).ToString()
                    If value.Length >= 32 Then
                        If values.ContainsKey(value) = False Then
                            values.Add(value, "")
                        End If
                    End If
                Next
            Next

            Return values

        End Function

        ''' <summary>
        ''' Returns the query's table for userId as is, without filtering or copying rows.
        ''' </summary>
        Friend Function LoadSubjectTable(ByVal userId As Integer) As DataTable
            Dim table As DataTable
            Dim sql As String

            sql = ""
            table = Nothing

            sql = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBpAGQAXQAgAEEAcwAgAFMAdQBiAGoAZQBjAHQASQBkACwAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBTAHUAYgBqAGUAYwB0AF0AIABBAHMAIABTAHUAYgBqAGUAYwB0AE4AYQBtAGUALAAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AWwBpAGQAXQAgAEEAUwAgAEwAZQBzAHMAbwBuAEkAZAAsACAAdABhAGIATABlAHMAcwBvAG4ALgBbAEwAZQBzAHMAbwBuAF0AIABBAFMAIABMAGUAcwBzAG8AbgBOAGEAbQBlACwAIAB0AGEAYgBDAGEAcgBkAC4AWwBOAGUAeAB0AEQAYQB0AGUAXQAgAEEAcwAgAFsATgBlAHgAdABEAGEAdABlAF0ALAAgAHQAYQBiAEMAYQByAGQALgBbAEwAZQB2AGUAbABdACAAQQBTACAATABlAHYAZQBsAA==")
            sql &= Utilities.DecodeBase64Text("IABGAFIATwBNACAAKAAoAHQAYQBiAEMAYQByAGQA")
            sql &= Utilities.DecodeBase64Text("IABSAEkARwBIAFQAIABPAFUAVABFAFIAIABKAE8ASQBOACAAdABhAGIATABlAHMAcwBvAG4A")
            sql &= Utilities.DecodeBase64Text("IABPAE4AIAB0AGEAYgBDAGEAcgBkAC4AWwBMAGUAcwBzAG8AbgBdACAAPQAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AaQBkACkA")
            sql &= Utilities.DecodeBase64Text("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")
            sql &= Utilities.DecodeBase64Text("IABPAE4AIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQALgBpAGQAKQA=")
            sql &= Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBVAHMAZQByAF0AIAA9ACAA") & CStr(userId)
            sql &= Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBTAHUAYgBqAGUAYwB0AF0ALAAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AWwBMAGUAcwBzAG8AbgBdACwAIAB0AGEAYgBDAGEAcgBkAC4AWwBOAGUAeAB0AEQAYQB0AGUAXQA=")

            ' No Nothing check is made here, unlike the key loaders, so whatever blj returns
            ' passes straight to the caller.
            table = _database.blj(sql)

            Return table

        End Function

        ''' <summary>
        ''' Follows the same pattern as LoadSubjectTable with a shorter fragment set, again
        ''' returning blj's result for userId directly.
        ''' </summary>
        Friend Function LoadFilteredTable(ByVal userId As Integer) As DataTable
            Dim table As DataTable
            Dim sql As String

            sql = ""
            table = Nothing

            sql = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBpAGQAXQAgAEEAcwAgAFMAdQBiAGoAZQBjAHQASQBkACwAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBTAHUAYgBqAGUAYwB0AF0AIABBAHMAIABTAHUAYgBqAGUAYwB0AE4AYQBtAGUALAAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AWwBpAGQAXQAgAEEAUwAgAEwAZQBzAHMAbwBuAEkAZAAsACAAdABhAGIATABlAHMAcwBvAG4ALgBbAEwAZQBzAHMAbwBuAF0AIABBAFMAIABMAGUAcwBzAG8AbgBOAGEAbQBlAA==")
            sql &= Utilities.DecodeBase64Text("IABGAFIATwBNACAAKAAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")
            sql &= Utilities.DecodeBase64Text("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")
            sql &= Utilities.DecodeBase64Text("IABPAE4AIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQALgBpAGQAKQA=")
            sql &= Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBVAHMAZQByAF0AIAA9ACAA") & CStr(userId)
            sql &= Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBTAHUAYgBqAGUAYwB0AF0ALAAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AWwBMAGUAcwBzAG8AbgBdAA==")

            ' Like LoadSubjectTable, a missing table is not turned into an exception.
            table = _database.blj(sql)

            Return table
        End Function

        ''' <summary>
        ''' Collects every distinct value from the first column of a fixed, parameterless query. No
        ''' length filter is applied, so empty text can appear as a key.
        ''' </summary>
        Friend Function GetContentIds() As Dictionary(Of String, String)
            Dim sql As String
            Dim table As DataTable
            Dim ids As Dictionary(Of String, String)
            Dim row As DataRow

            sql = ""
            table = Nothing
            ids = New Dictionary(Of String, String)

            sql = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABDAG8AbgB0AGUAbgB0AEkAZAAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkAA==")
            table = _database.blj(sql)
            If table Is Nothing Then
                Throw New System.ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))
            End If

            For Each row In table.Rows
                ' Duplicates are skipped so that Add does not throw ArgumentException. A database
                ' null becomes empty text through ToString and is stored once.
                If ids.ContainsKey(row(0).ToString()) = False Then
                    ids.Add(row(0).ToString(), "")
                End If
            Next

            Return ids

        End Function

    End Class

End Namespace
