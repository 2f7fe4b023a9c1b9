Option Strict on
Imports System.Data
Namespace App.Data2
    Partial Friend Class CallSiteHelpers

        ''' <summary>
        ''' Builds one query from the subject number followed by every order item, then a closing
        ''' fragment. Each returned row is mapped to a LabelSettings keyed by its label. A Nothing
        ''' table becomes an ArgumentNullException rather than an empty result. With an empty list
        ''' the query still contains its opening and closing fragments.
        ''' </summary>
        Friend Function GetPagesByIds( _
                ByVal subjectNumber As Integer _
                , ByVal orders As ArrayList _
                ) As SortedList(Of String, App.Settings.LabelSettings)

            Dim lessonList As New SortedList(Of String, App.Settings.LabelSettings)

            Dim strSQL As String = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuACAA")
            strSQL = strSQL & Utilities.DecodeBase64Text("VwBIAEUAUgBFACAAUwB1AGIAagBlAGMAdAAgAD0AIAA=") & CStr(subjectNumber) & Utilities.DecodeBase64Text("IABBAE4ARAAgACgA")

            Dim i As Integer = 0
            For Each orderItem As String In orders
                ' Each order item is added as literal text after one fragment is replaced by
                ' another. FindItem and GetItemPosition apply the same substitution to their text.
                Dim orderText As String = orderItem.Replace(Utilities.DecodeBase64Text("JwA="), Utilities.DecodeBase64Text("JwAnAA=="))
                If i = 0 Then
                    strSQL += Utilities.DecodeBase64Text("") & orderText & Utilities.DecodeBase64Text("JwA=")
                Else
                    strSQL += Utilities.DecodeBase64Text("") & orderText & Utilities.DecodeBase64Text("JwA=")
                End If
                i = i + 1
            Next

            strSQL += Utilities.DecodeBase64Text("KQA=")

            Dim table As DataTable = _database.GetDataTable(strSQL)
            If table Is Nothing Then Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            Dim dr As DataRow
            Dim lesson As App.Settings.LabelSettings
            For Each dr In table.Rows
                lesson = New App.Settings.LabelSettings
                ' Count and label are always read. Offset comes from a further column. Prefix and
                ' Suffix are assigned only when their columns are not null, otherwise they keep
                ' the defaults of a new LabelSettings.
                lesson.Count = CInt(dr(Utilities.DecodeBase64Text("")))
                lesson.SetLabel(dr(Utilities.DecodeBase64Text("")).ToString())
                lesson.Offset = CInt(dr(Utilities.DecodeBase64Text("UwB1AGIAagBlAGMAdAA=")))
                If dr.IsNull(Utilities.DecodeBase64Text("RABpAGMAdABRAHUAZQBzAHQAaQBvAG4A")) Then Else lesson.Prefix = CStr(dr(Utilities.DecodeBase64Text("RABpAGMAdABRAHUAZQBzAHQAaQBvAG4A")))
                If dr.IsNull(Utilities.DecodeBase64Text("RABpAGMAdABBAG4AcwB3AGUAcgA=")) Then Else lesson.Suffix = CStr(dr(Utilities.DecodeBase64Text("RABpAGMAdABBAG4AcwB3AGUAcgA=")))
                ' Header and Footer, trimmed, are read only when _accessLevel is 2 or higher. At
                ' lower levels they stay at their defaults.
                If _accessLevel >= 2 Then
                    If dr.IsNull(Utilities.DecodeBase64Text("RABpAGMAdABRAFMAZQBuAHQAUwBlAGEAcgBjAGgA")) Then Else lesson.Header = dr(Utilities.DecodeBase64Text("RABpAGMAdABRAFMAZQBuAHQAUwBlAGEAcgBjAGgA")).ToString.Trim
                    If dr.IsNull(Utilities.DecodeBase64Text("RABpAGMAdABBAFMAZQBuAHQAUwBlAGEAcgBjAGgA")) Then Else lesson.Footer = dr(Utilities.DecodeBase64Text("RABpAGMAdABBAFMAZQBuAHQAUwBlAGEAcgBjAGgA")).ToString.Trim
                End If

                ' When several rows share a label, the first one read wins and later ones are
                ' dropped. The SortedList orders the result by label text.
                If lessonList.ContainsKey(lesson.GetLabel()) Then Else lessonList.Add(lesson.GetLabel(), lesson)

            Next

            Return lessonList

        End Function

        ''' <summary>
        ''' Returns labels for the subject number as a count-and-label pair only. The subject number
        ''' sits inside a nested selection in the query, and the query ends with an ordering
        ''' fragment. Duplicate labels keep their first row.
        ''' </summary>
        Friend Function GetPagesBySubject(ByVal subjectNumber As Integer) As SortedList(Of String, App.Settings.LabelSettings)

            Dim lessonList As New SortedList(Of String, App.Settings.LabelSettings)

            Dim strSQL As String = ""
            strSQL = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABbAGkAZABdACwAIABbAEwAZQBzAHMAbwBuAF0AIABGAFIATwBNACAAdABhAGIATABlAHMAcwBvAG4A")
            strSQL += Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAFMAdQBiAGoAZQBjAHQAXQAgAEkATgA=")
            strSQL += Utilities.DecodeBase64Text("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQA")
            strSQL = strSQL & Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAFUAcwBlAHIAXQAgAD0AIAA=") & CStr(subjectNumber) & Utilities.DecodeBase64Text("KQA=")
            strSQL += Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABMAGUAcwBzAG8AbgA=")

            Dim table As DataTable = _database.GetDataTable(strSQL)
            If table Is Nothing Then Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            Dim dr As DataRow
            Dim lesson As App.Settings.LabelSettings
            For Each dr In table.Rows
                lesson = New App.Settings.LabelSettings
                lesson.Count = CInt(dr(Utilities.DecodeBase64Text("")))
                lesson.SetLabel(dr(Utilities.DecodeBase64Text("")).ToString())
                If lessonList.ContainsKey(lesson.GetLabel()) Then Else lessonList.Add(lesson.GetLabel(), lesson)
            Next

            Return lessonList

        End Function

        ''' <summary>
        ''' The subject number is appended as text to a fixed query, and the single value read back
        ''' is a Long. CInt narrows it and throws OverflowException if it exceeds Integer.MaxValue.
        ''' </summary>
        Friend Function CountPagesBySubject(ByVal subjectNumber As Integer) As Integer

            Dim count As Long = 0
            Dim strSQL As String = DirectCast(JoinPair06(Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKABMAGUAcwBzAG8AbgApACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuACAAVwBIAEUAUgBFACAAUwB1AGIAagBlAGMAdAAgAD0AIAA="), IntAsText14(subjectNumber)), String)

            count = ResolveColumn03(_database, strSQL)

            Return CInt(count)

        End Function

        ''' <summary>
        ''' Same kind of count without a subject filter, returned as a Long with no narrowing.
        ''' </summary>
        Friend Function CountAllPages() As Long

            Dim count As Long = 0
            Dim strSQL As String = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKABMAGUAcwBzAG8AbgApACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")

            count = ResolveColumn04(_database, strSQL)

            Return count

        End Function

        ''' <summary>
        ''' Maps one row to a UserSettings. The two byte-array columns are assigned only when not
        ''' DBNull, otherwise they stay at their defaults. Tag needs both the DBNull type test and
        ''' IsCellNull02 to pass. Two integer columns are applied through MoveRowBy01 and
        ''' MoveRowTo01 rather than set directly. Version and Server are trimmed, and CutoffDate is
        ''' set only from a non-null value. GetItemsByIds and GetItemsByLevel build their items with
        ''' this.
        ''' </summary>
        Private Function MapItem(ByVal row As DataRow) As Catalog.UserSettings

            Dim item As New Catalog.UserSettings

            item.Position = ConvertToLong(GetCellValue04(row, Utilities.DecodeBase64Text("")))
            item.Port = ConvertToInt03(GetCellValue04(row, Utilities.DecodeBase64Text("")).ToString())
            item.Label = GetCellValue04(row, Utilities.DecodeBase64Text("QQBuAHMAdwBlAHIA")).ToString()
            item.Title = GetCellValue04(row, Utilities.DecodeBase64Text("UQB1AGUAcwB0AGkAbwBuAA==")).ToString()
            item.LastUpdated = ConvertToDate(GetCellValue04(row, Utilities.DecodeBase64Text("TABhAHMAdABEAGEAdABlAA==")).ToString())
            item.Retries = ConvertToInt03(GetCellValue04(row, Utilities.DecodeBase64Text("TABlAHYAZQBsAA==")).ToString())
            item.TodayDate = ConvertToDate(GetCellValue04(row, Utilities.DecodeBase64Text("")).ToString())
            item.CreatedAt = ConvertToDate(GetCellValue04(row, Utilities.DecodeBase64Text("")).ToString())
            item.Compressed = ConvertToBool(GetCellValue04(row, Utilities.DecodeBase64Text("UgBlAHYAZQByAHMAZQA=")))
            item.Width = ToIntValue04(GetCellValue04(row, Utilities.DecodeBase64Text("UABpAGMATwB3AG4AZQByAA==")))
            item.Height = ToIntValue04(GetCellValue04(row, Utilities.DecodeBase64Text("UwBvAHUAbgBkAE8AdwBuAGUAcgA=")))

            If Not TypeOf GetCellValue04(row, Utilities.DecodeBase64Text("cgB0AGYAUQB1AGUAcwB0AGkAbwBuAA==")) Is DBNull Then
                item.Salt = DirectCast(GetCellValue04(row, Utilities.DecodeBase64Text("cgB0AGYAUQB1AGUAcwB0AGkAbwBuAA==")), Byte())
            End If

            If Not TypeOf GetCellValue04(row, Utilities.DecodeBase64Text("cgB0AGYAQQBuAHMAdwBlAHIA")) Is DBNull Then
                item.Hash = DirectCast(GetCellValue04(row, Utilities.DecodeBase64Text("cgB0AGYAQQBuAHMAdwBlAHIA")), Byte())
            End If

            If Not TypeOf GetCellValue04(row, Utilities.DecodeBase64Text("QwBvAG4AdABlAG4AdABJAGQA")) Is DBNull Then
                If Not IsCellNull02(row, Utilities.DecodeBase64Text("QwBvAG4AdABlAG4AdABJAGQA")) Then
                    item.Tag = DirectCast(ObjectAsText04(GetCellValue04(row, Utilities.DecodeBase64Text("QwBvAG4AdABlAG4AdABJAGQA"))), String)
                End If
            End If

            MoveRowBy01(item, ToIntValue04(GetCellValue04(row, Utilities.DecodeBase64Text(""))))
            MoveRowTo01(item, ToIntValue04(GetCellValue04(row, Utilities.DecodeBase64Text("VQBuAGMAbwByAHIAZQBjAHQA"))))
            item.Version = DirectCast(TrimText02(GetCellValue04(row, Utilities.DecodeBase64Text("TABpAGMAZQBuAGMAZQBJAGQA")).ToString()), String)
            item.Priority = ToIntValue04(GetCellValue04(row, Utilities.DecodeBase64Text("QgBhAG4AZABJAGQA")))
            item.Domain = GetCellValue04(row, Utilities.DecodeBase64Text("TQBlAGQAaQBhAEYAaQBsAGUAUQB1AGUAcwB0AGkAbwBuAA==")).ToString()
            item.Path = GetCellValue04(row, Utilities.DecodeBase64Text("TQBlAGQAaQBhAEYAaQBsAGUAQQBuAHMAdwBlAHIA")).ToString()
            item.Server = DirectCast(TrimText02(GetCellValue04(row, Utilities.DecodeBase64Text("UABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgA=")).ToString()), String)
            item.Address = GetCellValue04(row, Utilities.DecodeBase64Text("UABpAGMAdAB1AHIAZQBGAGkAbABlAEEAbgBzAHcAZQByAA==")).ToString()

            If Not TypeOf GetCellValue04(row, Utilities.DecodeBase64Text("")) Is DBNull Then
                If Not IsCellNull02(row, Utilities.DecodeBase64Text("")) Then
                    item.CutoffDate = ConvertToDate(GetCellValue04(row, Utilities.DecodeBase64Text("")).ToString())
                End If
            End If

            Return item

        End Function

        ''' <summary>
        ''' Runs a query by item id and maps only the first row through ReadRowRecord01. If there
        ''' are no rows, it returns Nothing. The Finally block disposes the enumerator when it is
        ''' disposable, and it also runs on the Return from inside the loop.
        ''' </summary>
        Friend Function GetItemById(ByVal itemId As Integer) As Catalog.UserSettings

            Dim result As Catalog.UserSettings = Nothing
            Dim table As DataTable = Nothing
            Dim enumerator As IEnumerator = Nothing

            Dim strSQL As String = DirectCast(JoinPair07(Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIABXAEgARQBSAEUAIABpAGQAIAA9ACAA"), IntAsText15(itemId)), String)

            table = DirectCast(ResolveField04(_database, strSQL), DataTable)
            If table Is Nothing Then Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            Try
                enumerator = DirectCast(GetRowEnumerator04(GetRows04(table)), IEnumerator)
                While MoveNextRow04(enumerator)
                    Dim dr As DataRow = DirectCast(GetCurrentItem04(enumerator), DataRow)
                    Return DirectCast(ReadRowRecord01(Me, dr), Catalog.UserSettings)
                End While
            Finally
                If TypeOf enumerator Is IDisposable Then DisposeEnumerator04(TryCast(enumerator, IDisposable))
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Auto-flush is switched on and the header set for the duration of ReadFieldAt03. The
        ''' Finally block restores False and an empty header even when the read throws, so later
        ''' calls on _database do not inherit these settings.
        ''' </summary>
        Friend Function GetItemForUser( _
                ByVal groupId As Integer _
                , ByVal searchText As String _
                , ByVal header As String _
                ) As Catalog.UserSettings

            ApplyAutoFlush05(_database, True)
            ApplyHeader05(_database, header)
            Try
                Return DirectCast(ReadFieldAt03(Me, groupId, searchText), Catalog.UserSettings)
            Finally
                ApplyAutoFlush05(_database, False)
                ApplyHeader05(_database, "")
            End Try

        End Function

        ''' <summary>
        ''' The query is joined from five parts in order. They are a fixed prefix, the group id as
        ''' text, a fixed fragment, the search text after substitution, and a closing fragment. Only
        ''' the first matching row is returned, mapped by ProcessRow, and Nothing means no match.
        ''' </summary>
        Friend Function FindItem( _
                ByVal groupId As Integer _
                , ByVal searchText As String _
                ) As Catalog.UserSettings

            Dim table As DataTable = Nothing
            Dim result As Catalog.UserSettings = Nothing
            Dim enumerator As IEnumerator = Nothing

            Dim parts As String() = New String(4) {}
            parts(0) = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIABXAEgARQBSAEUAIABMAGUAcwBzAG8AbgAgAD0AIAA=")
            parts(1) = DirectCast(IntAsText16(groupId), String)
            parts(2) = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAQQBuAHMAdwBlAHIAXQAgAEwASQBLAEUAIAAnAA==")
            parts(3) = DirectCast(ReplaceString(searchText, Utilities.DecodeBase64Text("JwA="), Utilities.DecodeBase64Text("JwAnAA==")), String)
            parts(4) = Utilities.DecodeBase64Text("JwA=")

            Dim strSQL As String = DirectCast(JoinStrings(parts), String)

            table = DirectCast(LookupByName(_database, strSQL), DataTable)
            If table Is Nothing Then Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            Try
                enumerator = DirectCast(GetRowsEnumerator(GetTableRows(table)), IEnumerator)
                While MoveToNextItem(enumerator)
                    Dim dr As DataRow = DirectCast(GetCurrentItem(enumerator), DataRow)
                    Return DirectCast(ProcessRow(Me, dr), Catalog.UserSettings)
                End While
            Finally
                If TypeOf enumerator Is IDisposable Then DisposeEnumerator(TryCast(enumerator, IDisposable))
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Looks up the item's id from Port, Label, Title, the value of ReadRecordValue(item) and a
        ''' fixed trailing condition. When several rows match, the last one is used. For example,
        ''' with 3 rows the value comes from row index 2. It returns -1 when nothing matches.
        ''' </summary>
        Friend Function GetItemPosition(ByVal item As Catalog.UserSettings) As Integer

            Dim table As DataTable = Nothing

            Dim strSQL As String = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABpAGQAIABGAFIATwBNACAAdABhAGIAQwBhAHIAZAAgAA==")
            strSQL = DirectCast(ConcatThreeStrings(strSQL, Utilities.DecodeBase64Text("VwBIAEUAUgBFACAATABlAHMAcwBvAG4AIAA9ACAA"), IntToText(item.Port)), String)
            strSQL = DirectCast(ConcatFourStrings(strSQL, Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAQQBuAHMAdwBlAHIAXQAgAEwASQBLAEUAIAAnAA=="), ReplaceSubstring(item.Label, Utilities.DecodeBase64Text("JwA="), Utilities.DecodeBase64Text("JwAnAA==")), Utilities.DecodeBase64Text("JwA=")), String)
            strSQL = DirectCast(ConcatFourStrings(strSQL, Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUQB1AGUAcwB0AGkAbwBuAF0AIABMAEkASwBFACAAJwA="), ReplaceSubstring(item.Title, Utilities.DecodeBase64Text("JwA="), Utilities.DecodeBase64Text("JwAnAA==")), Utilities.DecodeBase64Text("JwA=")), String)
            strSQL = DirectCast(ConcatFourStrings(strSQL, Utilities.DecodeBase64Text(""), ReadRecordValue(item), Utilities.DecodeBase64Text("JwA=")), String)
            strSQL = DirectCast(ConcatTwoStrings(strSQL, Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgADAAIAA=")), String)

            table = DirectCast(LookupByNameSecond(_database, strSQL), DataTable)
            If table Is Nothing Then Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            If GetRowCount(GetTableRowsSecond(table)) > 0 Then
                Return TextToInt(GetFieldByName(GetRowAt(GetTableRowsSecond(table), GetRowCount(GetTableRowsSecond(table)) - 1), Utilities.DecodeBase64Text("")))
            End If

            Return -1

        End Function

        ''' <summary>
        ''' An empty array returns an empty dictionary without touching the database. Otherwise the
        ''' first id follows one fragment and each later id another. Results are keyed 0, 1, 2 in
        ''' row order, not by id. For ids {7, 9}, the two rows come back under keys 0 and 1.
        ''' </summary>
        Friend Function GetItemsByIds(ByVal ids As Long()) As Dictionary(Of Integer, Catalog.UserSettings)

            Dim item As Catalog.UserSettings
            Dim table As DataTable = Nothing
            item = Nothing
            Dim itemList As New Dictionary(Of Integer, Catalog.UserSettings)
            Dim index As Integer = 0
            Dim strSQL As String = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIAA=")
            If ids.Length = 0 Then Return itemList

            For Each id As Long In ids
                If index = 0 Then
                    strSQL = strSQL & Utilities.DecodeBase64Text("VwBIAEUAUgBFACAAaQBkACAAPQAgAA==") & CStr(id)
                Else
                    strSQL = strSQL & Utilities.DecodeBase64Text("IABPAFIAIABpAGQAIAA9ACAA") & CStr(id)
                End If
                index = index + 1
            Next

            table = _database.GetDataTable(strSQL)
            If table Is Nothing Then Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            index = 0
            Dim dr As DataRow
            For Each dr In table.Rows
                item = MapItem(dr)
                If item IsNot Nothing Then
                    itemList.Add(index, item)
                    index = index + 1
                End If
            Next

            Return itemList

        End Function

        ''' <summary>
        ''' Sorts the lesson's items into levels 1 to 5. Mode 1 appends a filter with 0 and mode 2
        ''' the same filter with 1, while any other mode adds none. The query also includes the
        ''' lesson id and the formatted current time. The outer list holds only non-empty levels.
        ''' </summary>
        Friend Function GetItemsByLevel( _
                ByVal lessonId As Integer _
                , ByVal mode As Integer _
                ) As SortedList(Of String, SortedList(Of String, Catalog.UserSettings))

            Dim counter As Integer
            Dim table As DataTable
            Dim level1List, level2List, level3List, level4List, level5List As SortedList(Of String, Catalog.UserSettings)
            Dim levelLists As SortedList(Of String, SortedList(Of String, Catalog.UserSettings))
            Dim strSQL As String = ""

            levelLists = New SortedList(Of String, SortedList(Of String, Catalog.UserSettings))
            level1List = New SortedList(Of String, Catalog.UserSettings)
            level2List = New SortedList(Of String, Catalog.UserSettings)
            level3List = New SortedList(Of String, Catalog.UserSettings)
            level4List = New SortedList(Of String, Catalog.UserSettings)
            level5List = New SortedList(Of String, Catalog.UserSettings)
            table = Nothing

            Dim filter As String = ""
            Select Case mode
                Case 1
                    filter = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 0
                Case 2
                    filter = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 1
                Case Else
                    filter = ""
            End Select

            strSQL = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
            strSQL = strSQL & Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA") & lessonId
            strSQL = strSQL & Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATgBlAHgAdABEAGEAdABlAF0AIAA8AD0AIAAnAA==") & FormatCurrentTime() & Utilities.DecodeBase64Text("JwA=")
            strSQL += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")
            strSQL += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")
            strSQL += filter
            strSQL += Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABbAEwAZQB2AGUAbABdAA==")

            table = _database.GetDataTable(strSQL)
            If table Is Nothing Then Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            counter = 0
            Dim item As Catalog.UserSettings
            Dim dr As DataRow
            For Each dr In table.Rows
                ' The counter reaches 11 on the 11th row, is reset and calls DoEvents. After that
                ' it fires on every 11th row, keeping the UI responsive during long reads.
                counter = counter + 1
                If counter > 10 Then
                    counter = 0
                    Application.DoEvents()
                End If

                item = Nothing
                item = MapItem(dr)
                ' Each item is filed by Retries under its Position as text. SortedList.Add throws
                ' if one level gets the same Position twice. String keys sort as text, so Position
                ' "10" comes before "9". Level 6 and any other value are dropped.
                Select Case item.Retries
                    Case 1
                        level1List.Add(CStr(item.Position), item)
                    Case 2
                        level2List.Add(CStr(item.Position), item)
                    Case 3
                        level3List.Add(CStr(item.Position), item)
                    Case 4
                        level4List.Add(CStr(item.Position), item)
                    Case 5
                        level5List.Add(CStr(item.Position), item)
                    Case 6
                End Select
            Next

            ' Each non-empty level is added under its own fixed key in level order. A caller finds
            ' no entry for a level that has no items.
            If level1List.Count > 0 Then levelLists.Add(Utilities.DecodeBase64Text("MQA="), level1List)
            If level2List.Count > 0 Then levelLists.Add(Utilities.DecodeBase64Text("MgA="), level2List)
            If level3List.Count > 0 Then levelLists.Add(Utilities.DecodeBase64Text("MwA="), level3List)
            If level4List.Count > 0 Then levelLists.Add(Utilities.DecodeBase64Text("NAA="), level4List)
            If level5List.Count > 0 Then levelLists.Add(Utilities.DecodeBase64Text("NQA="), level5List)

            Try
                ' Errors from disposing the table are ignored, so the lists already built are
                ' still returned.
                table.Dispose()
            Catch ex As Exception
            End Try

            Return levelLists

        End Function

    End Class
End Namespace
