Imports System.Runtime.CompilerServices

Namespace Flashcards
Partial Friend Class CardRepository

	''' <summary>
	''' Counts the rows matched by a query built from decoded text fragments for one subject, then
	''' narrows it by whichever filters are switched on. The filters are added in a fixed order:
	''' direction, the two level bounds, the minimum incorrect count, then the level mode. Each step
	''' passes the running text and the next fragment to the join helper and keeps the result. The
	''' finished text goes to ResolveCountTextFifth, whose Long result is returned unchanged.
	''' </summary>
	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Function ExecuteInsertCommand( _
				ByVal subjectId As Integer, _
				ByVal direction As Integer, _
				ByVal belowMaxLevel As Boolean, _
				ByVal aboveMinLevel As Boolean, _
				ByVal filterIncorrect As Boolean, _
				ByVal minIncorrect As Byte, _
				ByVal levelMode As Byte, _
				ByVal level As Byte) As Long
		Dim result As Long
		Dim query As String
		Dim reverseFilter As String

		query = ""
		result = 0
		reverseFilter = ""
		' Direction 1 and 2 use the same fragment and differ only in the number after it (0 for 1,
		' 1 for 2). Any other value, such as 0 or 3, leaves reverseFilter empty, so appending it
		' later changes nothing.
		Select Case direction
			Case 1
				reverseFilter = DirectCast(JoinTwoKeys(TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToKey(0)), String)
			Case 2
				reverseFilter = DirectCast(JoinTwoKeys(TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToKey(1)), String)
			Case Else
				reverseFilter = ""
		End Select
		query = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKAB0AGEAYgBDAGEAcgBkAC4AaQBkACkA")
		' These four fragments and the first one below are where this method differs from
		' ExecuteUpdateCommand. That method filters by one lesson id with a single fragment; this
		' one filters by subjectId through a longer chain.
		query = DirectCast(JoinTwoKeys(query, TextHelpers.DecodeBase64Unicode("IABGAFIATwBNACAAKAAoAHQAYQBiAEMAYQByAGQA")), String)
		query = DirectCast(JoinTwoKeys(query, TextHelpers.DecodeBase64Unicode("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIATABlAHMAcwBvAG4A")), String)
		query = DirectCast(JoinTwoKeys(query, TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBDAGEAcgBkAC4AWwBMAGUAcwBzAG8AbgBdACAAPQAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AaQBkACkA")), String)
		query = DirectCast(JoinTwoKeys(query, TextHelpers.DecodeBase64Unicode("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")), String)
		query = DirectCast(JoinTwoKeys(query, TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQALgBpAGQAKQA=")), String)
		query = DirectCast(JoinThreeKeys(query, TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAA=="), IntToKey(subjectId)), String)
		' The direction filter is appended whether or not it is empty. An empty string adds
		' nothing, so no direction branch is needed here.
		query = DirectCast(JoinTwoKeys(query, reverseFilter), String)
		If belowMaxLevel Then
			query = DirectCast(JoinTwoKeys(query, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")), String)
		End If
		If aboveMinLevel Then
			query = DirectCast(JoinTwoKeys(query, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")), String)
		End If
		' minIncorrect is only read when filterIncorrect is True. With the flag off, its value has
		' no effect.
		If filterIncorrect Then
			query = DirectCast(JoinThreeKeys(query, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAD4APQAgAA=="), ByteToKey(minIncorrect)), String)
		End If
		' Only levelMode values 1 and 2 add a fragment, and each uses a different fragment
		' followed by level. Any other mode, for example 0 or 5, leaves the level unfiltered, and
		' level is then ignored.
		If levelMode = 1 Then
			query = DirectCast(JoinThreeKeys(query, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8AD0AIAA="), ByteToKey(level)), String)
		ElseIf levelMode = 2 Then
			query = DirectCast(JoinThreeKeys(query, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA9ACAA"), ByteToKey(level)), String)
		End If
		result = ResolveCountTextFifth(_database, query)
		Return result
	End Function

	''' <summary>
	''' Counts for one lesson by forwarding to ComputeOi with this instance, the caller's four
	''' arguments, and the fixed values False, 0, 0 and 5 in the remaining positions.
	''' </summary>
	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Function ExecuteInsertSimple( _
				ByVal lessonId As Integer, _
				ByVal direction As Integer, _
				ByVal belowMaxLevel As Boolean, _
				ByVal aboveMinLevel As Boolean) As Long
		Return ComputeOi(Me, lessonId, direction, belowMaxLevel, aboveMinLevel, False, 0, 0, 5)
	End Function

	''' <summary>
	''' Builds the same filter chain as ExecuteInsertCommand, in the same order with the same
	''' fragments. The difference is the base: it filters on lessonId with one WHERE fragment. It
	''' uses the Suffix join helpers and runs through ResolveCountTextSixth.
	''' </summary>
	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Function ExecuteUpdateCommand( _
				ByVal lessonId As Integer, _
				ByVal direction As Integer, _
				ByVal belowMaxLevel As Boolean, _
				ByVal aboveMinLevel As Boolean, _
				ByVal filterIncorrect As Boolean, _
				ByVal minIncorrect As Byte, _
				ByVal levelMode As Byte, _
				ByVal level As Byte) As Long
		Dim result As Long
		Dim query As String
		Dim reverseFilter As String

		query = ""
		result = 0
		reverseFilter = ""
		Select Case direction
			Case 1
				reverseFilter = DirectCast(JoinTwoSuffixes(TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToSuffix(0)), String)
			Case 2
				reverseFilter = DirectCast(JoinTwoSuffixes(TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToSuffix(1)), String)
			Case Else
				reverseFilter = ""
		End Select
		query = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKAB0AGEAYgBDAGEAcgBkAC4AaQBkACkA")
		query = DirectCast(JoinTwoSuffixes(query, TextHelpers.DecodeBase64Unicode("IABGAFIATwBNACAAdABhAGIAQwBhAHIAZAA=")), String)
		query = DirectCast(JoinThreeSuffixes(query, TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA"), IntToSuffix(lessonId)), String)
		query = DirectCast(JoinTwoSuffixes(query, reverseFilter), String)
		If belowMaxLevel Then
			query = DirectCast(JoinTwoSuffixes(query, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")), String)
		End If
		If aboveMinLevel Then
			query = DirectCast(JoinTwoSuffixes(query, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")), String)
		End If
		If filterIncorrect Then
			query = DirectCast(JoinThreeSuffixes(query, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAD4APQAgAA=="), ByteToSuffix(minIncorrect)), String)
		End If
		If levelMode = 1 Then
			query = DirectCast(JoinThreeSuffixes(query, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8AD0AIAA="), ByteToSuffix(level)), String)
		ElseIf levelMode = 2 Then
			query = DirectCast(JoinThreeSuffixes(query, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA9ACAA"), ByteToSuffix(level)), String)
		End If
		result = ResolveCountTextSixth(_database, query)
		Return result
	End Function

	''' <summary>
	''' Builds one count query per lesson id and hands the whole array to ResolveCountSumArray in a
	''' single call. Only the direction and the two level-bound filters are available here; there is
	''' no incorrect-count or level-mode filter.
	''' </summary>
	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Function ExecuteBatchCommand( _
				ByVal lessonIds As ArrayList, _
				ByVal direction As Integer, _
				ByVal belowMaxLevel As Boolean, _
				ByVal aboveMinLevel As Boolean) As Long
		Dim result As Long
		Dim reverseFilter As String
		Dim index As Integer

		result = 0
		reverseFilter = ""
		Select Case direction
			Case 1
				reverseFilter = DirectCast(JoinTwoPrefixes(TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToPrefix(0)), String)
			Case 2
				reverseFilter = DirectCast(JoinTwoPrefixes(TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToPrefix(1)), String)
			Case Else
				reverseFilter = ""
		End Select
		' The array is sized from CountList, so an empty lessonIds list gives a zero-length array
		' and the loop body never runs.
		Dim queries(CountList(lessonIds) - 1) As String
		For index = 0 To CountList(lessonIds) - 1
			queries(index) = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKAB0AGEAYgBDAGEAcgBkAC4AaQBkACkA")
			queries(index) = DirectCast(JoinTwoPrefixes(queries(index), TextHelpers.DecodeBase64Unicode("IABGAFIATwBNACAAdABhAGIAQwBhAHIAZAA=")), String)
			' The lesson id is taken from the ArrayList as an Object and joined via ConcatObjects,
			' not an IntTo helper. Its text form is whatever ObjectToText makes of that item.
			queries(index) = ObjectToText(ConcatObjects(queries(index), ConcatObjects(TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA"), ListItemAt(lessonIds, index))))
			' The same reverseFilter string, computed once before the loop, is appended to every
			' query, so all lessons share one direction.
			queries(index) = DirectCast(JoinTwoPrefixes(queries(index), reverseFilter), String)
			If belowMaxLevel Then
				queries(index) = DirectCast(JoinTwoPrefixes(queries(index), TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")), String)
			End If
			If aboveMinLevel Then
				queries(index) = DirectCast(JoinTwoPrefixes(queries(index), TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")), String)
			End If
		Next index
		result = ResolveCountSumArray(_database, queries)
		Return result
	End Function

	''' <summary>
	''' Writes one record as a single statement built from text. ArgumentNullException is thrown
	''' when record is Nothing. Returns True when the statement reports at least one affected row.
	''' </summary>
	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Function SaveRecord(ByVal record As e.KeyRef) As Boolean
		Dim affected As Integer
		Dim query As String

		affected = 0
		If record Is Nothing Then
			Throw New ArgumentNullException("data")
		End If
		query = TextHelpers.DecodeBase64Unicode("SQBOAFMARQBSAFQAIABJAE4AVABPACAAdABhAGIAUwB0AGEAdABpAHMAdABpAGMAIAAoAFsAVQBzAGUAcgBJAGQAXQAsACAAWwBTAHQAYQByAHQAVABpAG0AZQBdACwAIABbAEUAbgBkAFQAaQBtAGUAXQAsACAAWwBMAGUAdgBlAGwAQgBlAGcAaQBuAEEAdgBnAF0ALAAgAEwAZQB2AGUAbABFAG4AZABBAHYAZwAsACAATABlAGEAcgBuAEQAdQByAGEAdABpAG8AbgAsACAATgB1AG0ATwBmAEMAYQByAGQAcwBMAGUAYQByAG4AZQBkACwAIABbAE4AdQBtAE8AZgBLAG4AbwB3AG4AQwBhAHIAZABzAF0ALAAgAFsATgB1AG0ATwBmAFcAcgBvAG4AZwBDAGEAcgBkAHMAXQAsACAATgBlAHcAQwBhAHIAZABzACwAIABOAGUAdwBMAGUAcwBzAG8AbgBzACwAIABOAGUAdwBTAHUAYgBqAGUAYwB0AHMALAAgAEwAZQBhAHIAbgBlAGQAUwB1AGIAagBlAGMAdABzACwAIABMAGUAYQByAG4AZQBkAEwAZQBzAHMAbwBuAHMALAAgAFsAVABlAHMAdABUAHkAcABlAF0ALAAgAE4AdQBtAE8AZgBSAGkAZwBoAHQAQwBhAHIAZABzACkAIABWAGEAbAB1AGUAcwAgACgA")
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment02), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		' The two text values from ReadBpt and ReadBpu have each single quote doubled before being
		' placed between the delimiter fragments. This keeps a quote inside the value from ending
		' the literal early.
		query = DirectCast(JoinFourSegments(query, TextHelpers.DecodeBase64Unicode("JwA="), Replace(CStr(ReadBpt(record)), "'", "''"), TextHelpers.DecodeBase64Unicode("JwAsACAA")), String)
		query = DirectCast(JoinFourSegments(query, TextHelpers.DecodeBase64Unicode("JwA="), Replace(CStr(ReadBpu(record)), "'", "''"), TextHelpers.DecodeBase64Unicode("JwAsACAA")), String)
		' Segments follow the order 02, 03 to 08, 11, 12, 13, 09, 10, 15, 14, not numeric order.
		' SaveRecords emits the same order, so any change here must be mirrored there.
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment03), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment04), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment05), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment06), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment07), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment08), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment11), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment12), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment13), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment09), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment10), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment15), TextHelpers.DecodeBase64Unicode("LAAgAA==")), String)
		' The last segment gets an empty separator instead of the separator fragment, so no
		' separator follows the final value before the closing fragment.
		query = DirectCast(JoinThreeSegments(query, IntToSegment(record.Segment14), ""), String)
		query = DirectCast(JoinTwoSegments(query, TextHelpers.DecodeBase64Unicode("KQA=")), String)
		affected = ResolveNonQueryTextThird(_database, query)
		Return affected > 0
	End Function

	''' <summary>
	''' Builds one statement per dictionary value, with the same fragments and segment order as
	''' SaveRecord, using &amp; instead of the join helpers. It runs all of them through
	''' ExecuteInTransaction.
	''' </summary>
	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Function SaveRecords(ByVal records As Dictionary(Of String, e.KeyRef)) As Boolean
		Dim index As Integer = 0
		Dim saved As Integer = 0
		Dim record As e.KeyRef

		If records Is Nothing Then
			Throw New ArgumentNullException("data")
		End If
		' The array has exactly records.Count slots, and index advances once per value. A
		' zero-count dictionary gives an empty array.
		Dim queries(records.Count - 1) As String
		For Each record In records.Values
			queries(index) = TextHelpers.DecodeBase64Unicode("SQBOAFMARQBSAFQAIABJAE4AVABPACAAdABhAGIAUwB0AGEAdABpAHMAdABpAGMAIAAoAFsAVQBzAGUAcgBJAGQAXQAsACAAWwBTAHQAYQByAHQAVABpAG0AZQBdACwAIABbAEUAbgBkAFQAaQBtAGUAXQAsACAAWwBMAGUAdgBlAGwAQgBlAGcAaQBuAEEAdgBnAF0ALAAgAEwAZQB2AGUAbABFAG4AZABBAHYAZwAsACAATABlAGEAcgBuAEQAdQByAGEAdABpAG8AbgAsACAATgB1AG0ATwBmAEMAYQByAGQAcwBMAGUAYQByAG4AZQBkACwAIABbAE4AdQBtAE8AZgBLAG4AbwB3AG4AQwBhAHIAZABzAF0ALAAgAFsATgB1AG0ATwBmAFcAcgBvAG4AZwBDAGEAcgBkAHMAXQAsACAATgBlAHcAQwBhAHIAZABzACwAIABOAGUAdwBMAGUAcwBzAG8AbgBzACwAIABOAGUAdwBTAHUAYgBqAGUAYwB0AHMALAAgAEwAZQBhAHIAbgBlAGQAUwB1AGIAagBlAGMAdABzACwAIABMAGUAYQByAG4AZQBkAEwAZQBzAHMAbwBuAHMALAAgAFsAVABlAHMAdABUAHkAcABlAF0ALAAgAE4AdQBtAE8AZgBSAGkAZwBoAHQAQwBhAHIAZABzACkAIABWAGEAbAB1AGUAcwAgACgA")
			queries(index) = queries(index) & CStr(record.Segment02) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			' This method takes its two text values from FormatCreatedAt and FormatUpdatedAt,
			' where SaveRecord uses ReadBpt and ReadBpu. Quote doubling is applied in the same
			' way.
			queries(index) = queries(index) & TextHelpers.DecodeBase64Unicode("JwA=") & Replace(record.FormatCreatedAt(), "'", "''") & TextHelpers.DecodeBase64Unicode("JwAsACAA")
			queries(index) = queries(index) & TextHelpers.DecodeBase64Unicode("JwA=") & Replace(record.FormatUpdatedAt(), "'", "''") & TextHelpers.DecodeBase64Unicode("JwAsACAA")
			queries(index) = queries(index) & CStr(record.Segment03) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			queries(index) = queries(index) & CStr(record.Segment04) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			queries(index) = queries(index) & CStr(record.Segment05) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			queries(index) = queries(index) & CStr(record.Segment06) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			queries(index) = queries(index) & CStr(record.Segment07) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			queries(index) = queries(index) & CStr(record.Segment08) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			queries(index) = queries(index) & CStr(record.Segment11) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			queries(index) = queries(index) & CStr(record.Segment12) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			queries(index) = queries(index) & CStr(record.Segment13) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			queries(index) = queries(index) & CStr(record.Segment09) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			queries(index) = queries(index) & CStr(record.Segment10) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			queries(index) = queries(index) & CStr(record.Segment15) & TextHelpers.DecodeBase64Unicode("LAAgAA==")
			queries(index) = queries(index) & CStr(record.Segment14) & ""
			queries(index) = queries(index) & TextHelpers.DecodeBase64Unicode("KQA=")
			index += 1
		Next
		' Success means the count returned by ExecuteInTransaction equals the number of records;
		' any other count returns False.
		saved = _database.ExecuteInTransaction(queries)
		Return saved = records.Count
	End Function

	''' <summary>
	''' Averages column 0 over the rows returned for userId's data and scales the mean by 100. For
	''' example, values 2, 3 and 4 give total 9 and count 3, an average of 3.0, and a result of 300.
	''' No rows returns 0.
	''' </summary>
	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Function CalculateAveragePercent(ByVal userId As Integer) As Integer
		Dim table As DataTable
		Dim count As Integer
		Dim total As Long
		Dim query As String
		Dim average As Single
		Dim rows As IEnumerator = Nothing
		Dim row As DataRow

		query = ""
		table = Nothing
		query = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABbAEwAZQB2AGUAbABdACAAQQBTACAATABlAHYAZQBsACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
		query = DirectCast(JoinTwoSections(query, TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIABJAE4A")), String)
		query = DirectCast(JoinTwoSections(query, TextHelpers.DecodeBase64Unicode("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")), String)
		query = DirectCast(JoinFourSections(query, TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABTAHUAYgBqAGUAYwB0ACAASQBOACAAKABTAEUATABFAEMAVAAgAGkAZAAgAEYAUgBPAE0AIAB0AGEAYgBTAHUAYgBqAGUAYwB0ACAAVwBIAEUAUgBFACAAWwBVAHMAZQByAF0AIAA9ACAA"), IntToSection(userId), TextHelpers.DecodeBase64Unicode("KQApAA==")), String)
		query = DirectCast(JoinTwoSections(query, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")), String)
		table = DirectCast(ResolveDataTableText(_database, query), DataTable)
		If table Is Nothing Then
			' A Nothing table is treated as an error rather than as an empty result.
			Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
		End If
		total = 0
		count = 0
		Try
			rows = DirectCast(GetRowEnumeratorAlt(GetTableRowsAlt(table)), IEnumerator)
			Do While MoveNextAlt(rows)
				row = DirectCast(CurrentItemAlt(rows), DataRow)
				' The value is read by position through GetRowAt with count as the index, not from
				' the enumerated row. The loop therefore relies on count staying in step with the
				' enumerator.
				total += ToInt64Alt(GetRowFieldAlt(GetRowAt(GetTableRowsAlt(table), count), 0))
				count += 1
			Loop
		Finally
			' The enumerator is disposed in Finally when it implements IDisposable, even if
			' reading a row throws.
			If TypeOf rows Is IDisposable Then
				DisposeAlt(TryCast(rows, IDisposable))
			End If
		End Try
		average = 0
		If count > 0 Then
			' The division happens in Double before the cast to Single. The count > 0 guard is
			' what prevents dividing by zero.
			average = CSng(total / count)
		End If
		Return CInt(RoundDouble(average * 100.0F))
	End Function

End Class
End Namespace
