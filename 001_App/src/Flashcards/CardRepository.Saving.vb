Namespace Flashcards
    Partial Friend Class CardRepository

        ''' <summary>
        ''' Runs CallNvWithCg on card, then builds one update statement from decoded text fragments,
        ''' the card's fields and counterpart's Label and Title, and executes it with two named
        ''' parameters. The result is the sum of three counts: the CallNvWithCg result, the rows the
        ''' statement affected, and the CallNhWithCg result. The third count is taken only in the
        ''' fallback branch. reverseSaved is assigned only inside that branch, so otherwise the
        ''' caller's variable keeps whatever value it had.
        ''' </summary>
        Friend Function SaveCard(ByVal card As Domain.Card, ByVal counterpart As Domain.Card, ByRef reverseSaved As Boolean) As Integer
            Dim cardResult As Integer
            Dim rowsAffected As Integer
            Dim reverseResult As Integer
            Dim params As Dictionary(Of String, Object)
            Dim sSQL As String

            sSQL = ""
            cardResult = 0
            ' card is checked before anything runs. counterpart is checked only after CallNvWithCg
            ' has already been called, so a Nothing counterpart throws after that call has taken
            ' effect.
            If card Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("YwBhAHIAZAA="))
            ' This value is held until the end and added into the returned total.
            cardResult = CallNvWithCg(Me, card)
            If counterpart Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode(""))

            params = New Dictionary(Of String, Object)
            sSQL = TextHelpers.DecodeBase64Unicode("VQBQAEQAQQBUAEUAIAB0AGEAYgBDAGEAcgBkACAAUwBFAFQA")
            ' Label and Title pass through ReplaceValue with the same decoded pair of arguments
            ' before being placed between literal fragments. The same pair is used for
            ' counterpart's Label and Title further down.
            sSQL = CStr(JoinFourValues(sSQL, TextHelpers.DecodeBase64Unicode("IABRAHUAZQBzAHQAaQBvAG4AIAA9ACAAJwA="), ReplaceValue(card.Label, TextHelpers.DecodeBase64Unicode("JwA="), TextHelpers.DecodeBase64Unicode("JwAnAA==")), TextHelpers.DecodeBase64Unicode("JwAsACAA")))
            sSQL = CStr(JoinFourValues(sSQL, TextHelpers.DecodeBase64Unicode("IABBAG4AcwB3AGUAcgAgAD0AIAAnAA=="), ReplaceValue(card.Title, TextHelpers.DecodeBase64Unicode("JwA="), TextHelpers.DecodeBase64Unicode("JwAnAA==")), TextHelpers.DecodeBase64Unicode("JwAgAA==")))
            sSQL = CStr(JoinTwoValues(sSQL, TextHelpers.DecodeBase64Unicode("LAAgAHIAdABmAFEAdQBlAHMAdABpAG8AbgAgAD0AIABAAHIAdABmAFEAdQBlAHMAdABpAG8AbgAgAA==")))
            sSQL = CStr(JoinTwoValues(sSQL, TextHelpers.DecodeBase64Unicode("LAAgAHIAdABmAEEAbgBzAHcAZQByACAAPQAgAEAAcgB0AGYAQQBuAHMAdwBlAHIAIAA=")))
            ' ChooseIf yields 0 when Width is nonzero and 1 when it is zero, so the number written
            ' is the inverse of the test. For example, Width 320 gives 0 and Width 0 gives 1.
            ' Height follows the same rule on the next line.
            sSQL = CStr(JoinThreeValues(sSQL, TextHelpers.DecodeBase64Unicode("LAAgAFAAaQBjAE8AdwBuAGUAcgAgAD0AIAA="), IntToLabel(ToIntegerValue(ChooseIf(card.Width <> 0, 0, 1)))))
            sSQL = CStr(JoinThreeValues(sSQL, TextHelpers.DecodeBase64Unicode("LAAgAFMAbwB1AG4AZABPAHcAbgBlAHIAIAA9ACAA"), IntToLabel(ToIntegerValue(ChooseIf(card.Height <> 0, 0, 1)))))
            ' Path, Domain, Address and Server use the VB Replace function, which doubles single
            ' quotes. A value such as O'Neil is therefore spliced as O''Neil between the
            ' surrounding fragments.
            sSQL = CStr(JoinFourValues(sSQL, TextHelpers.DecodeBase64Unicode("LAAgAE0AZQBkAGkAYQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgAgAD0AIAAnAA=="), Replace(card.Path, "'", "''"), TextHelpers.DecodeBase64Unicode("JwAgAA==")))
            sSQL = CStr(JoinFourValues(sSQL, TextHelpers.DecodeBase64Unicode("LAAgAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByACAAPQAgACcA"), Replace(card.Domain, "'", "''"), TextHelpers.DecodeBase64Unicode("JwAgAA==")))
            sSQL = CStr(JoinFourValues(sSQL, TextHelpers.DecodeBase64Unicode("LAAgAFAAaQBjAHQAdQByAGUARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AIAA9ACAAJwA="), Replace(card.Address, "'", "''"), TextHelpers.DecodeBase64Unicode("JwAgAA==")))
            sSQL = CStr(JoinFourValues(sSQL, TextHelpers.DecodeBase64Unicode("LAAgAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgAgAD0AIAAnAA=="), Replace(card.Server, "'", "''"), TextHelpers.DecodeBase64Unicode("JwAgAA==")))
            ' The ReadCgIdAlt(card) text is spliced as-is, with no replacement applied.
            sSQL = CStr(JoinFourValues(sSQL, TextHelpers.DecodeBase64Unicode("LAAgAE0AbwBkAGkAZgB5AGMAYQB0AGkAbwBuAEQAYQB0AGUAIAA9ACAAJwA="), ReadCgIdAlt(card), TextHelpers.DecodeBase64Unicode("JwAgAA==")))

            ' From here on the fragments take counterpart's Label and Title, while every earlier
            ' value came from card. Both objects must therefore be populated.
            sSQL = CStr(JoinFourValues(sSQL, TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABRAHUAZQBzAHQAaQBvAG4AIABMAEkASwBFACAAJwA="), ReplaceValue(counterpart.Label, TextHelpers.DecodeBase64Unicode("JwA="), TextHelpers.DecodeBase64Unicode("JwAnAA==")), TextHelpers.DecodeBase64Unicode("JwA=")))
            sSQL = CStr(JoinFourValues(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAEEAbgBzAHcAZQByACAATABJAEsARQAgACcA"), ReplaceValue(counterpart.Title, TextHelpers.DecodeBase64Unicode("JwA="), TextHelpers.DecodeBase64Unicode("JwAnAA==")), TextHelpers.DecodeBase64Unicode("JwA=")))
            ' Port goes in through IntToLabel as a bare number, with no closing fragment after it.
            sSQL = CStr(JoinThreeValues(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHMAcwBvAG4AXQAgAD0AIAA="), IntToLabel(card.Port)))
            ' The final appended number is fixed at 1 when Enabled is true. Otherwise it depends
            ' on Compressed: True gives 0 and False gives 1.
            If card.Enabled Then
                sSQL = CStr(JoinThreeValues(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToLabel(1)))
            Else
                sSQL = CStr(JoinThreeValues(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToLabel(ToIntegerValue(ChooseIf(card.Compressed, 0, 1)))))
            End If

            ' Hash and Salt are bound as parameters rather than spliced into the text, so they do
            ' not go through any quote replacement.
            params.Add(TextHelpers.DecodeBase64Unicode("QAByAHQAZgBRAHUAZQBzAHQAaQBvAG4A"), card.Hash)
            params.Add(TextHelpers.DecodeBase64Unicode("QAByAHQAZgBBAG4AcwB3AGUAcgA="), card.Salt)

            rowsAffected = 0
            reverseResult = 0
            ' The same affected-row count drives both the fallback test below and the returned
            ' total.
            rowsAffected = _database.ExecuteNonQuery(sSQL, params)
            ' The fallback runs only when the statement matched no rows and the card is both
            ' Enabled and Compressed. Dirty is set on card before CallNhWithCg receives it.
            If rowsAffected = 0 AndAlso card.Enabled AndAlso card.Compressed Then
                card.Dirty = True
                reverseResult = CallNhWithCg(Me, card)
                ' reverseSaved becomes True only when CallNhWithCg returns a positive number. A
                ' result of 0 or less stores False.
                reverseSaved = reverseResult > 0
            End If
            ' Worked example: CallNvWithCg returns 1, the update affects 0 rows and the fallback
            ' returns 1, so the total is 2. If instead the update affects 1 row, the fallback is
            ' skipped and the total is again 2.
            Return cardResult + rowsAffected + reverseResult
        End Function

        ''' <summary>
        ''' Builds one statement from fragments, the ReadCgHx and ReadCgHv values for card, and
        ''' card.Position. It runs without parameters through ResolveNonQueryText and returns that
        ''' count unchanged.
        ''' </summary>
        Friend Function SaveRepetitionCounts(ByVal card As Domain.Card) As Integer
            Dim rowsAffected As Integer
            Dim sSQL As String

            sSQL = ""
            If card Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("YwBhAHIAZAA="))
            sSQL = TextHelpers.DecodeBase64Unicode("VQBQAEQAQQBUAEUAIAB0AGEAYgBDAGEAcgBkACAAUwBFAFQA")
            sSQL = CStr(JoinThreeCaptions(sSQL, TextHelpers.DecodeBase64Unicode("IABbAFIAZQBwAGUAdABpAHQAaQBvAG4AXQAgAD0AIAA="), IntToCaption(ReadCgHx(card))))
            sSQL = CStr(JoinThreeCaptions(sSQL, TextHelpers.DecodeBase64Unicode("LAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAD0AIAA="), IntToCaption(ReadCgHv(card))))
            ' Position is appended last, via LongToCaption, after a separate fragment. The two
            ' counts above are joined into the text before it.
            sSQL = CStr(JoinThreeCaptions(sSQL, TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABpAGQAIAA9ACAA"), LongToCaption(card.Position)))
            rowsAffected = 0
            rowsAffected = ResolveNonQueryText(_database, sSQL)
            Return rowsAffected
        End Function

        ''' <summary>
        ''' Builds one statement and one parameter dictionary per card in two index-aligned arrays,
        ''' then sends both arrays in a single ExecuteNonQueryBatch call. Its result is returned
        ''' directly.
        ''' </summary>
        Friend Function SaveCardBatch2(ByVal cards As SortedList(Of String, Domain.Card)) As Integer
            Dim sqls() As String
            Dim i As Integer
            Dim result As Integer
            Dim params() As Dictionary(Of String, Object)

            i = 0
            If cards Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("YwBhAHIAZAA="))
            ' With an empty list, cards.Count - 1 is -1, and ReDim to -1 produces zero-length
            ' arrays. The batch call then receives two empty arrays.
            ReDim sqls(cards.Count - 1)
            ReDim params(cards.Count - 1)

            ' SortedList.Values enumerates in key order, so sqls(i) and params(i) follow the
            ' sorted keys rather than the order in which cards were added.
            For Each card As Domain.Card In cards.Values
                sqls(i) = TextHelpers.DecodeBase64Unicode("VQBQAEQAQQBUAEUAIAB0AGEAYgBDAGEAcgBkACAAUwBFAFQA")
                ' Title and Label use String.Replace here instead of ReplaceValue. A Nothing Title
                ' or Label therefore throws NullReferenceException at this point.
                sqls(i) &= TextHelpers.DecodeBase64Unicode("IABRAHUAZQBzAHQAaQBvAG4AIAA9ACAAJwA=") & card.Title.Replace(TextHelpers.DecodeBase64Unicode("JwA="), TextHelpers.DecodeBase64Unicode("JwAnAA==")) & TextHelpers.DecodeBase64Unicode("JwAgAA==")
                sqls(i) &= TextHelpers.DecodeBase64Unicode("LAAgAEEAbgBzAHcAZQByACAAPQAgACcA") & card.Label.Replace(TextHelpers.DecodeBase64Unicode("JwA="), TextHelpers.DecodeBase64Unicode("JwAnAA==")) & TextHelpers.DecodeBase64Unicode("JwAgAA==")
                ' FlagMask(), Width, Height, Retries and Position are converted implicitly to
                ' strings and appended without quoting. Unlike SaveCard, Width and Height are
                ' written as stored values rather than inverted to 0 or 1.
                sqls(i) &= TextHelpers.DecodeBase64Unicode("LAAgAFIAZQB2AGUAcgBzAGUAIAA9ACAA") & card.FlagMask()
                sqls(i) &= TextHelpers.DecodeBase64Unicode("LAAgAHIAdABmAFEAdQBlAHMAdABpAG8AbgAgAD0AIABAAHIAdABmAFEAdQBlAHMAdABpAG8AbgAgAA==")
                sqls(i) &= TextHelpers.DecodeBase64Unicode("LAAgAHIAdABmAEEAbgBzAHcAZQByACAAPQAgAEAAcgB0AGYAQQBuAHMAdwBlAHIAIAA=")
                sqls(i) &= TextHelpers.DecodeBase64Unicode("LAAgAFAAaQBjAE8AdwBuAGUAcgAgAD0AIAA=") & card.Width
                sqls(i) &= TextHelpers.DecodeBase64Unicode("LAAgAFMAbwB1AG4AZABPAHcAbgBlAHIAIAA9ACAA") & card.Height
                sqls(i) &= TextHelpers.DecodeBase64Unicode("LAAgAE0AZQBkAGkAYQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgAgAD0AIAAnAA==") & Replace(card.Domain, "'", "''") & TextHelpers.DecodeBase64Unicode("JwAgAA==")
                sqls(i) &= TextHelpers.DecodeBase64Unicode("") & Replace(card.Path, "'", "''") & TextHelpers.DecodeBase64Unicode("JwAgAA==")
                sqls(i) &= TextHelpers.DecodeBase64Unicode("LAAgAFAAaQBjAHQAdQByAGUARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AIAA9ACAAJwA=") & Replace(card.Server, "'", "''") & TextHelpers.DecodeBase64Unicode("JwAgAA==")
                sqls(i) &= TextHelpers.DecodeBase64Unicode("LAAgAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgAgAD0AIAAnAA==") & Replace(card.Address, "'", "''") & TextHelpers.DecodeBase64Unicode("JwAgAA==")
                sqls(i) &= TextHelpers.DecodeBase64Unicode("LAAgAEwAZQB2AGUAbAAgAD0AIAA=") & card.Retries
                sqls(i) &= TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABpAGQAIAA9ACAA") & card.Position

                ' Each card gets its own dictionary, holding Salt and Hash under the two names
                ' that SaveCard also uses.
                params(i) = New Dictionary(Of String, Object)
                params(i).Add(TextHelpers.DecodeBase64Unicode("QAByAHQAZgBRAHUAZQBzAHQAaQBvAG4A"), card.Salt)
                params(i).Add(TextHelpers.DecodeBase64Unicode("QAByAHQAZgBBAG4AcwB3AGUAcgA="), card.Hash)
                ' i advances only after both arrays have been filled for this card, which keeps
                ' sqls and params paired by index.
                i += 1
            Next

            result = 0
            result = _database.ExecuteNonQueryBatch(sqls, params)
            Return result
        End Function

        ''' <summary>
        ''' Splices id through IntToTag after one fixed fragment and executes the text as a
        ''' non-query via ResolveNonQueryTextAlt. It reports True when at least one row was
        ''' affected, so calling it runs that statement against the database.
        ''' </summary>
        Friend Function CardExists(ByVal id As Integer) As Boolean
            Dim rowsAffected As Integer
            Dim sSQL As String = CStr(JoinTwoTags(TextHelpers.DecodeBase64Unicode("RABFAEwARQBUAEUAIABGAFIATwBNACAAdABhAGIAQwBhAHIAZAAgAFcASABFAFIARQAgAGkAZAAgAD0AIAA="), IntToTag(id)))
            rowsAffected = ResolveNonQueryTextAlt(_database, sSQL)
            Return rowsAffected > 0
        End Function

        ''' <summary>
        ''' Builds one statement per id from the same leading fragment and hands the whole array to
        ''' ResolveTransactionArrayThree, whose result is returned. A Nothing ids array throws at
        ''' ids.Length before any statement is built. An empty array yields no statements.
        ''' </summary>
        Friend Function RemoveCards(ByVal ids() As Long) As Integer
            Dim result As Integer
            Dim sqls(ids.Length - 1) As String

            ' The Long loop counter runs from 0 to UpperBoundOf(sqls, 0), which covers each id
            ' exactly once.
            For i As Long = 0 To UpperBoundOf(sqls, 0)
                sqls(i) = CStr(JoinTwoLabels(TextHelpers.DecodeBase64Unicode("RABFAEwARQBUAEUAIABGAFIATwBNACAAdABhAGIAQwBhAHIAZAAgAFcASABFAFIARQAgAGkAZAAgAD0AIAA="), LongToTag(ids(i))))
            Next

            result = 0
            result = ResolveTransactionArrayThree(_database, sqls)
            Return result
        End Function

        ''' <summary>
        ''' Passes a single fixed statement to ResolveCountText and returns its Integer result.
        ''' </summary>
        Friend Function CountCards() As Integer
            Dim count As Integer
            Dim sSQL As String

            sSQL = ""
            count = 0
            sSQL = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKABpAGQAKQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkAA==")
            count = ResolveCountText(_database, sSQL)
            Return count
        End Function

        ''' <summary>
        ''' Returns the Long result of ResolveCountTextAlt for a statement assembled from fixed
        ''' fragments, subjectId, ReadOt(Me) and an optional reverse filter. Nothing is inserted by
        ''' this code itself.
        ''' </summary>
        Friend Function InsertCard(ByVal subjectId As Integer, ByVal reverseMode As Integer) As Long
            Dim count As Long
            Dim sSQL As String
            Dim sReverse As String

            sSQL = ""
            count = 0
            sReverse = ""
            Select Case reverseMode
                Case 1
                    sReverse = CStr(JoinTwoNames(TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToLabelAlt(0)))
                Case 2
                    sReverse = CStr(JoinTwoNames(TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToLabelAlt(1)))
                Case Else
                    sReverse = ""
            End Select

            sSQL = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKAB0AGEAYgBDAGEAcgBkAC4AaQBkACkA")
            sSQL = CStr(JoinTwoNames(sSQL, TextHelpers.DecodeBase64Unicode("IABGAFIATwBNACAAKAAoAHQAYQBiAEMAYQByAGQA")))
            sSQL = CStr(JoinTwoNames(sSQL, TextHelpers.DecodeBase64Unicode("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIATABlAHMAcwBvAG4A")))
            sSQL = CStr(JoinTwoNames(sSQL, TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBDAGEAcgBkAC4AWwBMAGUAcwBzAG8AbgBdACAAPQAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AaQBkACkA")))
            sSQL = CStr(JoinTwoNames(sSQL, TextHelpers.DecodeBase64Unicode("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")))
            sSQL = CStr(JoinTwoNames(sSQL, TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQALgBpAGQAKQA=")))
            sSQL = CStr(JoinThreeNames(sSQL, TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAA=="), IntToLabelAlt(subjectId)))
            ' The ReadOt(Me) text is spliced between two fragments with no replacement applied.
            sSQL = CStr(JoinFourNames(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATgBlAHgAdABEAGEAdABlAF0AIAA8AD0AIAAnAA=="), ReadOt(Me), TextHelpers.DecodeBase64Unicode("JwA=")))
            sSQL = CStr(JoinTwoNames(sSQL, sReverse))
            ' The same two trailing fragments close the statements in FindCardById and LoadCard.
            ' They are appended after the optional reverse part in all three methods.
            sSQL = CStr(JoinTwoNames(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")))
            sSQL = CStr(JoinTwoNames(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")))
            count = ResolveCountTextAlt(_database, sSQL)
            Return count
        End Function

        ''' <summary>
        ''' Same structure as InsertCard, but it filters on lessonId, reads ReadOtAlt(Me), joins
        ''' with the NameParts helpers and counts through ResolveCountTextThird.
        ''' </summary>
        Friend Function FindCardById(ByVal lessonId As Integer, ByVal reverseMode As Integer) As Long
            Dim count As Long
            Dim sSQL As String
            Dim sReverse As String

            sSQL = ""
            count = 0
            sReverse = ""
            Select Case reverseMode
                Case 1
                    sReverse = CStr(JoinTwoNameParts(TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToNameText(0)))
                Case 2
                    sReverse = CStr(JoinTwoNameParts(TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToNameText(1)))
                Case Else
                    sReverse = ""
            End Select

            sSQL = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKAB0AGEAYgBDAGEAcgBkAC4AaQBkACkA")
            sSQL = CStr(JoinTwoNameParts(sSQL, TextHelpers.DecodeBase64Unicode("IABGAFIATwBNACAAdABhAGIAQwBhAHIAZAA=")))
            sSQL = CStr(JoinThreeNameParts(sSQL, TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA"), IntToNameText(lessonId)))
            sSQL = CStr(JoinFourNameParts(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATgBlAHgAdABEAGEAdABlAF0AIAA8AD0AIAAnAA=="), ReadOtAlt(Me), TextHelpers.DecodeBase64Unicode("JwA=")))
            sSQL = CStr(JoinTwoNameParts(sSQL, sReverse))
            sSQL = CStr(JoinTwoNameParts(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")))
            sSQL = CStr(JoinTwoNameParts(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")))
            count = ResolveCountTextThird(_database, sSQL)
            Return count
        End Function

        ''' <summary>
        ''' Same structure again, keyed by userId and using the Code helpers, ReadOtThird(Me) and
        ''' ResolveCountTextFourth. It is the only Public member in this part of the class.
        ''' </summary>
        Public Function LoadCard(ByVal userId As Integer, ByVal reverseMode As Integer) As Long
            Dim count As Long
            Dim sSQL As String
            Dim sReverse As String

            count = 0
            sSQL = ""
            sReverse = ""
            Select Case reverseMode
                Case 1
                    sReverse = CStr(JoinTwoCodes(TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToCode(0)))
                Case 2
                    sReverse = CStr(JoinTwoCodes(TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA=="), IntToCode(1)))
                Case Else
                    sReverse = ""
            End Select

            sSQL = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKABpAGQAKQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkAA==")
            sSQL = CStr(JoinTwoCodes(sSQL, TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIABJAE4A")))
            sSQL = CStr(JoinTwoCodes(sSQL, TextHelpers.DecodeBase64Unicode("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")))
            ' userId goes in through IntToCode between an opening fragment and a closing fragment.
            ' Both fragments must stay paired for the nested text to remain balanced.
            sSQL = CStr(JoinFourCodes(sSQL, TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABTAHUAYgBqAGUAYwB0ACAASQBOACAAKABTAEUATABFAEMAVAAgAGkAZAAgAEYAUgBPAE0AIAB0AGEAYgBTAHUAYgBqAGUAYwB0ACAAVwBIAEUAUgBFACAAWwBVAHMAZQByAF0AIAA9ACAA"), IntToCode(userId), TextHelpers.DecodeBase64Unicode("KQApAA==")))
            sSQL = CStr(JoinFourCodes(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATgBlAHgAdABEAGEAdABlAF0AIAA8AD0AIAAnAA=="), ReadOtThird(Me), TextHelpers.DecodeBase64Unicode("JwA=")))
            sSQL = CStr(JoinTwoCodes(sSQL, sReverse))
            sSQL = CStr(JoinTwoCodes(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")))
            sSQL = CStr(JoinTwoCodes(sSQL, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")))
            count = ResolveCountTextFourth(_database, sSQL)
            Return count
        End Function

        ''' <summary>
        ''' Forwards key, reverseMode and both flags to ComputeOg, followed by the fixed arguments
        ''' False, 0, 0 and 5. The Long result is returned unchanged.
        ''' </summary>
        Friend Function UpdateCard(ByVal key As Integer, ByVal reverseMode As Integer, ByVal optionA As Boolean, ByVal optionB As Boolean) As Long
            Return ComputeOg(Me, key, reverseMode, optionA, optionB, False, 0, 0, 5)
        End Function

    End Class
End Namespace
