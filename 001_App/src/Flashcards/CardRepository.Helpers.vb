Namespace Flashcards
Partial Friend Class CardRepository

#Region "Call-site helpers"

    ''' <summary>
    ''' Each helper in this region takes its arguments as Object and uses DirectCast to restore the
    ''' real type before making one forwarded call. A value of the wrong type therefore raises
    ''' InvalidCastException at the cast, not inside the callee. A Nothing target passes the cast
    ''' and then fails with NullReferenceException on the member call. Here the database's session
    ''' mode is set to the given flag.
    ''' </summary>
    Friend Shared Sub ApplyFlag5(ByVal database As Object, ByVal value As Boolean)
        DirectCast(database, Persistence.Database).SetSessionMode(value)
    End Sub

    ''' <summary>
    ''' The value must already be a String or Nothing. DirectCast does not convert other types, so
    ''' passing an Integer here throws instead of being turned into text.
    ''' </summary>
    Friend Shared Sub ApplyLabel5(ByVal database As Object, ByVal value As Object)
        DirectCast(database, Persistence.Database).SetSessionQuery(DirectCast(value, String))
    End Sub

    ''' <summary>
    ''' Forwards the lesson id and the text, cast to String, to FindCardByLesson. The result comes
    ''' back typed as Object, so callers must cast it again to use its members.
    ''' </summary>
    Friend Shared Function ReadSlice3(ByVal repository As Object, ByVal id As Integer, ByVal text As Object) As Object
        Return DirectCast(repository, CardRepository).FindCardByLesson(id, DirectCast(text, String))
    End Function

    ''' <summary>
    ''' FormatRecord and ProcessRow both call ReadCard on the same DataRow. They differ only in
    ''' return type: this one hands back Object, ProcessRow a typed Domain.Card.
    ''' </summary>
    Friend Shared Function FormatRecord(ByVal repository As Object, ByVal row As Object) As Object
        Return DirectCast(repository, CardRepository).ReadCard(DirectCast(row, DataRow))
    End Function

    ''' <summary>
    ''' Returns the Domain.Card directly, so callers can reach its members without a further cast.
    ''' </summary>
    Friend Shared Function ProcessRow(ByVal repository As Object, ByVal row As Object) As Domain.Card
        Return DirectCast(repository, CardRepository).ReadCard(DirectCast(row, DataRow))
    End Function

    ''' <summary>
    ''' Passes the card to UpdateCardRecord and returns that method's Integer result unchanged.
    ''' </summary>
    Friend Shared Function CallNvWithCg(ByVal repository As Object, ByVal card As Object) As Integer
        Return DirectCast(repository, CardRepository).UpdateCardRecord(DirectCast(card, Domain.Card))
    End Function

    ''' <summary>
    ''' Shaped like CallNvWithCg but routed to BuildRecordScript, so the two helpers reach different
    ''' repository methods despite their near-identical names.
    ''' </summary>
    Friend Shared Function CallNhWithCg(ByVal repository As Object, ByVal card As Object) As Integer
        Return DirectCast(repository, CardRepository).BuildRecordScript(DirectCast(card, Domain.Card))
    End Function

    ''' <summary>
    ''' All eight filter arguments pass through in the same order to ExecuteInsertCommand. The three
    ''' Byte parameters hold only 0 to 255, so a caller converting from a wider number must stay in
    ''' that range.
    ''' </summary>
    Friend Shared Function ComputeOg(ByVal repository As Object, ByVal id As Integer, ByVal direction As Integer, ByVal belowMaxLevel As Boolean, ByVal aboveMinLevel As Boolean, ByVal filterIncorrect As Boolean, ByVal minIncorrect As Byte, ByVal levelMode As Byte, ByVal level As Byte) As Long
        Return DirectCast(repository, CardRepository).ExecuteInsertCommand(id, direction, belowMaxLevel, aboveMinLevel, filterIncorrect, minIncorrect, levelMode, level)
    End Function

    ''' <summary>
    ''' Takes the same argument list as ComputeOg but forwards it to ExecuteUpdateCommand. The two
    ''' parameter lists must be kept in step if either repository method changes.
    ''' </summary>
    Friend Shared Function ComputeOi(ByVal repository As Object, ByVal id As Integer, ByVal direction As Integer, ByVal belowMaxLevel As Boolean, ByVal aboveMinLevel As Boolean, ByVal filterIncorrect As Boolean, ByVal minIncorrect As Byte, ByVal levelMode As Byte, ByVal level As Byte) As Long
        Return DirectCast(repository, CardRepository).ExecuteUpdateCommand(id, direction, belowMaxLevel, aboveMinLevel, filterIncorrect, minIncorrect, levelMode, level)
    End Function

    ''' <summary>
    ''' ReadOt, ReadOtAlt and ReadOtThird are identical. Each calls FormatCurrentTimestamp on the
    ''' repository afresh rather than reusing an earlier result.
    ''' </summary>
    Friend Shared Function ReadOt(ByVal repository As Object) As Object
        Return DirectCast(repository, CardRepository).FormatCurrentTimestamp()
    End Function

    Friend Shared Function ReadOtAlt(ByVal repository As Object) As Object
        Return DirectCast(repository, CardRepository).FormatCurrentTimestamp()
    End Function

    Friend Shared Function ReadOtThird(ByVal repository As Object) As Object
        Return DirectCast(repository, CardRepository).FormatCurrentTimestamp()
    End Function

    ''' <summary>
    ''' MoveToPage and SetPageSize write the card's Offset and Length. ReadCgHx and ReadCgHv read
    ''' the same two properties back, so a write through one helper is visible through its getter.
    ''' </summary>
    Friend Shared Sub MoveToPage(ByVal card As Object, ByVal value As Integer)
        DirectCast(card, Domain.Card).Offset = value
    End Sub

    Friend Shared Sub SetPageSize(ByVal card As Object, ByVal value As Integer)
        DirectCast(card, Domain.Card).Length = value
    End Sub

    ''' <summary>
    ''' Returns Offset as stored; there is no range check on either side of the pair.
    ''' </summary>
    Friend Shared Function ReadCgHx(ByVal card As Object) As Integer
        Return DirectCast(card, Domain.Card).Offset
    End Function

    Friend Shared Function ReadCgHv(ByVal card As Object) As Integer
        Return DirectCast(card, Domain.Card).Length
    End Function

    ''' <summary>
    ''' Returns the card's FormatCutoff property typed as Object, without any conversion.
    ''' </summary>
    Friend Shared Function ReadCgIdAlt(ByVal card As Object) As Object
        Return DirectCast(card, Domain.Card).FormatCutoff
    End Function

    ''' <summary>
    ''' Tag is returned as it is, so a card with no tag yields Nothing.
    ''' </summary>
    Friend Shared Function GetCgItem1(ByVal card As Object) As Object
        Return DirectCast(card, Domain.Card).Tag
    End Function

    ''' <summary>
    ''' ReadBpt and ReadBpu read FormatCreatedAt and FormatUpdatedAt from a record. The record must
    ''' be an e.KeyRef or a subtype, otherwise the cast throws.
    ''' </summary>
    Friend Shared Function ReadBpt(ByVal record As Object) As Object
        Return DirectCast(record, e.KeyRef).FormatCreatedAt
    End Function

    Friend Shared Function ReadBpu(ByVal record As Object) As Object
        Return DirectCast(record, e.KeyRef).FormatUpdatedAt
    End Function

    ''' <summary>
    ''' The count helpers from here through ResolveCountTextSixth are interchangeable. Each casts
    ''' the SQL to String and returns GetCount's Integer result.
    ''' </summary>
    Friend Shared Function CountItems3(ByVal database As Object, ByVal sql As Object) As Integer
        Return DirectCast(database, Persistence.Database).GetCount(DirectCast(sql, String))
    End Function

    Friend Shared Function CountItems4(ByVal database As Object, ByVal sql As Object) As Integer
        Return DirectCast(database, Persistence.Database).GetCount(DirectCast(sql, String))
    End Function

    Friend Shared Function ResolveCountText(ByVal database As Object, ByVal sql As Object) As Integer
        Return DirectCast(database, Persistence.Database).GetCount(DirectCast(sql, String))
    End Function

    Friend Shared Function ResolveCountTextAlt(ByVal database As Object, ByVal sql As Object) As Integer
        Return DirectCast(database, Persistence.Database).GetCount(DirectCast(sql, String))
    End Function

    Friend Shared Function ResolveCountTextThird(ByVal database As Object, ByVal sql As Object) As Integer
        Return DirectCast(database, Persistence.Database).GetCount(DirectCast(sql, String))
    End Function

    Friend Shared Function ResolveCountTextFourth(ByVal database As Object, ByVal sql As Object) As Integer
        Return DirectCast(database, Persistence.Database).GetCount(DirectCast(sql, String))
    End Function

    Friend Shared Function ResolveCountTextFifth(ByVal database As Object, ByVal sql As Object) As Integer
        Return DirectCast(database, Persistence.Database).GetCount(DirectCast(sql, String))
    End Function

    Friend Shared Function ResolveCountTextSixth(ByVal database As Object, ByVal sql As Object) As Integer
        Return DirectCast(database, Persistence.Database).GetCount(DirectCast(sql, String))
    End Function

    ''' <summary>
    ''' Expects a real String() array. DirectCast rejects an Object() that merely holds strings,
    ''' throwing InvalidCastException.
    ''' </summary>
    Friend Shared Function ResolveCountSumArray(ByVal database As Object, ByVal sqls As Object) As Integer
        Return DirectCast(database, Persistence.Database).GetCountSum(DirectCast(sqls, String()))
    End Function

    ''' <summary>
    ''' Returns whatever ExecuteNonQuery reports for the single statement. The three non-query
    ''' helpers differ only in name.
    ''' </summary>
    Friend Shared Function ResolveNonQueryText(ByVal database As Object, ByVal sql As Object) As Integer
        Return DirectCast(database, Persistence.Database).ExecuteNonQuery(DirectCast(sql, String))
    End Function

    Friend Shared Function ResolveNonQueryTextAlt(ByVal database As Object, ByVal sql As Object) As Integer
        Return DirectCast(database, Persistence.Database).ExecuteNonQuery(DirectCast(sql, String))
    End Function

    Friend Shared Function ResolveNonQueryTextThird(ByVal database As Object, ByVal sql As Object) As Integer
        Return DirectCast(database, Persistence.Database).ExecuteNonQuery(DirectCast(sql, String))
    End Function

    ''' <summary>
    ''' Hands the whole String() batch to ExecuteInTransaction in a single call, rather than one
    ''' ExecuteNonQuery call per statement.
    ''' </summary>
    Friend Shared Function ResolveTransactionArrayThree(ByVal database As Object, ByVal sqls As Object) As Integer
        Return DirectCast(database, Persistence.Database).ExecuteInTransaction(DirectCast(sqls, String()))
    End Function

    ''' <summary>
    ''' The five helpers through ReadField4 all return getDataTByQuery's table typed as Object. A
    ''' caller then passes it to TableRows or a sibling to reach the rows.
    ''' </summary>
    Friend Shared Function ResolveDataTableText(ByVal database As Object, ByVal sql As Object) As Object
        Return DirectCast(database, Persistence.Database).getDataTByQuery(DirectCast(sql, String))
    End Function

    Friend Shared Function ResolveDataTableTextAlt(ByVal database As Object, ByVal sql As Object) As Object
        Return DirectCast(database, Persistence.Database).getDataTByQuery(DirectCast(sql, String))
    End Function

    Friend Shared Function FdLookupByName1(ByVal database As Object, ByVal sql As Object) As Object
        Return DirectCast(database, Persistence.Database).getDataTByQuery(DirectCast(sql, String))
    End Function

    Friend Shared Function FdLookupByName2(ByVal database As Object, ByVal sql As Object) As Object
        Return DirectCast(database, Persistence.Database).getDataTByQuery(DirectCast(sql, String))
    End Function

    Friend Shared Function ReadField4(ByVal database As Object, ByVal sql As Object) As Object
        Return DirectCast(database, Persistence.Database).getDataTByQuery(DirectCast(sql, String))
    End Function

    ''' <summary>
    ''' The column argument is Object, so the DataRow indexer overload (name, position or
    ''' DataColumn) is chosen from the value actually passed. A database null comes back as
    ''' DBNull.Value, not Nothing.
    ''' </summary>
    Friend Shared Function ReadColumn4(ByVal row As Object, ByVal column As Object) As Object
        Return DirectCast(row, DataRow)(column)
    End Function

    ''' <summary>
    ''' Uses the same Object column argument as ReadColumn4. Checking this first lets callers avoid
    ''' converting DBNull.Value, which CInt and CStr reject with InvalidCastException.
    ''' </summary>
    Friend Shared Function IsColumnNull2(ByVal row As Object, ByVal column As Object) As Boolean
        Return DirectCast(row, DataRow).IsNull(column)
    End Function

    Friend Shared Function RowFieldByName1(ByVal row As Object, ByVal column As Object) As Object
        Return DirectCast(row, DataRow)(column)
    End Function

    ''' <summary>
    ''' Positional variant: index 0 is the first column in the query's select order.
    ''' </summary>
    Friend Shared Function GetRowFieldAlt(ByVal row As Object, ByVal index As Integer) As Object
        Return DirectCast(row, DataRow)(index)
    End Function

    ''' <summary>
    ''' The four table-row helpers return the table's live DataRowCollection, not a snapshot, so
    ''' rows added to the table later show up in it.
    ''' </summary>
    Friend Shared Function TableRows(ByVal table As Object) As Object
        Return DirectCast(table, DataTable).Rows
    End Function

    Friend Shared Function TableRows2(ByVal table As Object) As Object
        Return DirectCast(table, DataTable).Rows
    End Function

    Friend Shared Function GetTableRows4(ByVal table As Object) As Object
        Return DirectCast(table, DataTable).Rows
    End Function

    Friend Shared Function GetTableRowsAlt(ByVal table As Object) As Object
        Return DirectCast(table, DataTable).Rows
    End Function

    ''' <summary>
    ''' Gives the row count. Used with RowAt1 or GetRowAt, it supports index loops from 0 to Count -
    ''' 1.
    ''' </summary>
    Friend Shared Function RowCount1(ByVal rows As Object) As Integer
        Return DirectCast(rows, DataRowCollection).Count
    End Function

    ''' <summary>
    ''' The index must lie between 0 and Count - 1; otherwise the collection throws.
    ''' </summary>
    Friend Shared Function RowAt1(ByVal rows As Object, ByVal index As Integer) As Object
        Return DirectCast(rows, DataRowCollection)(index)
    End Function

    Friend Shared Function GetRowAt(ByVal rows As Object, ByVal index As Integer) As Object
        Return DirectCast(rows, DataRowCollection)(index)
    End Function

    ''' <summary>
    ''' The enumerator helpers let callers walk rows by hand. Call a MoveNext helper first, and read
    ''' Current only while it returned True, since Current has no row before the first advance or
    ''' after the last.
    ''' </summary>
    Friend Shared Function RowsGetEnumerator(ByVal rows As Object) As Object
        Return DirectCast(rows, DataRowCollection).GetEnumerator()
    End Function

    Friend Shared Function GetRowEnumerator4(ByVal rows As Object) As Object
        Return DirectCast(rows, DataRowCollection).GetEnumerator()
    End Function

    Friend Shared Function GetRowEnumeratorAlt(ByVal rows As Object) As Object
        Return DirectCast(rows, DataRowCollection).GetEnumerator()
    End Function

    ''' <summary>
    ''' A False result means no row remains and the walk must stop. The three MoveNext helpers are
    ''' identical.
    ''' </summary>
    Friend Shared Function EnumeratorMoveNext(ByVal enumerator As Object) As Boolean
        Return DirectCast(enumerator, IEnumerator).MoveNext()
    End Function

    Friend Shared Function AdvanceEnumerator4(ByVal enumerator As Object) As Boolean
        Return DirectCast(enumerator, IEnumerator).MoveNext()
    End Function

    Friend Shared Function MoveNextAlt(ByVal enumerator As Object) As Boolean
        Return DirectCast(enumerator, IEnumerator).MoveNext()
    End Function

    ''' <summary>
    ''' Current comes back as Object, so callers cast it to DataRow before reading fields.
    ''' </summary>
    Friend Shared Function EnumeratorCurrent(ByVal enumerator As Object) As Object
        Return DirectCast(enumerator, IEnumerator).Current
    End Function

    Friend Shared Function ReadCurrent4(ByVal enumerator As Object) As Object
        Return DirectCast(enumerator, IEnumerator).Current
    End Function

    Friend Shared Function CurrentItemAlt(ByVal enumerator As Object) As Object
        Return DirectCast(enumerator, IEnumerator).Current
    End Function

    ''' <summary>
    ''' The dispose helpers cast to IDisposable first. Passing an object that does not implement it
    ''' throws InvalidCastException instead of doing nothing.
    ''' </summary>
    Friend Shared Sub DisposeObject(ByVal item As Object)
        DirectCast(item, IDisposable).Dispose()
    End Sub

    Friend Shared Sub DisposeObject4(ByVal item As Object)
        DirectCast(item, IDisposable).Dispose()
    End Sub

    Friend Shared Sub DisposeAlt(ByVal item As Object)
        DirectCast(item, IDisposable).Dispose()
    End Sub

    ''' <summary>
    ''' The typed concatenation helpers cast every part to String. A Nothing part counts as empty,
    ''' so ConcatTwo6("ab", Nothing) gives "ab", but an Integer part throws at the cast.
    ''' </summary>
    Friend Shared Function ConcatTwo6(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function ConcatTwo7(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function ConcatTwo12(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    ''' <summary>
    ''' Three-part form with the same rules: ConcatThree15("a", "b", "c") gives "abc".
    ''' </summary>
    Friend Shared Function ConcatThree15(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
    End Function

    Friend Shared Function ConcatFour12(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
    End Function

    ''' <summary>
    ''' Unlike the typed helpers, this one uses the Object overload of String.Concat, which converts
    ''' each argument to text. ConcatObjects("id=", 7) therefore yields "id=7" instead of throwing.
    ''' </summary>
    Friend Shared Function ConcatObjects(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(first, second)
    End Function

    ''' <summary>
    ''' CStr converts numbers and strings but throws for DBNull.Value, so column values should be
    ''' checked with IsColumnNull2 first.
    ''' </summary>
    Friend Shared Function ObjectToText(ByVal value As Object) As String
        Return CStr(value)
    End Function

    ''' <summary>
    ''' The array helpers through JoinStringArrayFourth join every element with no separator: {"a",
    ''' "b", "c"} gives "abc", and Nothing elements count as empty.
    ''' </summary>
    Friend Shared Function ConcatStringArray(ByVal parts As Object) As Object
        Return String.Concat(DirectCast(parts, String()))
    End Function

    Friend Shared Function JoinStringArray(ByVal parts As Object) As Object
        Return String.Concat(DirectCast(parts, String()))
    End Function

    Friend Shared Function JoinStringArrayAlt(ByVal parts As Object) As Object
        Return String.Concat(DirectCast(parts, String()))
    End Function

    Friend Shared Function JoinStringArrayThird(ByVal parts As Object) As Object
        Return String.Concat(DirectCast(parts, String()))
    End Function

    Friend Shared Function JoinStringArrayFourth(ByVal parts As Object) As Object
        Return String.Concat(DirectCast(parts, String()))
    End Function

    ''' <summary>
    ''' The two-part Join helpers through JoinTwoValues behave exactly like ConcatTwo6 and differ
    ''' only in name.
    ''' </summary>
    Friend Shared Function JoinTwoCodes(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function JoinTwoFragments(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function JoinTwoKeys(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function JoinTwoLabels(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function JoinTwoNameParts(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function JoinTwoNames(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function JoinTwoPrefixes(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function JoinTwoSections(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function JoinTwoSegments(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function JoinTwoSuffixes(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function JoinTwoTags(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    Friend Shared Function JoinTwoValues(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    ''' <summary>
    ''' The three-part Join helpers through JoinThreeValues behave like ConcatThree15.
    ''' </summary>
    Friend Shared Function JoinThreeCaptions(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
    End Function

    Friend Shared Function JoinThreeFragments(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
    End Function

    Friend Shared Function JoinThreeKeys(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
    End Function

    Friend Shared Function JoinThreeNameParts(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
    End Function

    Friend Shared Function JoinThreeNames(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
    End Function

    Friend Shared Function JoinThreeSegments(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
    End Function

    Friend Shared Function JoinThreeSuffixes(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
    End Function

    Friend Shared Function JoinThreeValues(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
    End Function

    ''' <summary>
    ''' The four-part Join helpers through JoinFourValues behave like ConcatFour12, for example
    ''' JoinFourCodes("a", "b", "c", "d") gives "abcd".
    ''' </summary>
    Friend Shared Function JoinFourCodes(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
    End Function

    Friend Shared Function JoinFourNameParts(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
    End Function

    Friend Shared Function JoinFourNames(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
    End Function

    Friend Shared Function JoinFourSections(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
    End Function

    Friend Shared Function JoinFourSegments(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
    End Function

    Friend Shared Function JoinFourValues(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
    End Function

    ''' <summary>
    ''' The Integer-to-text helpers through IntToText22 all return CStr of the value, typed as
    ''' Object. For example IntToCaption(42) gives "42" and -7 gives "-7".
    ''' </summary>
    Friend Shared Function IntToCaption(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToCode(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToFragment(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToKey(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToLabel(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToLabelAlt(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToNameText(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToPrefix(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToSection(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToSegment(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToSuffix(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToTag(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToText142(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToText152(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToText17(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    Friend Shared Function IntToText22(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' The Long versions also cover values beyond Integer range, for example 3000000000 gives
    ''' "3000000000".
    ''' </summary>
    Friend Shared Function LongToCaption(ByVal value As Long) As Object
        Return CStr(value)
    End Function

    Friend Shared Function LongToTag(ByVal value As Long) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Byte input limits the text to the values "0" through "255".
    ''' </summary>
    Friend Shared Function ByteToKey(ByVal value As Byte) As Object
        Return CStr(value)
    End Function

    Friend Shared Function ByteToSuffix(ByVal value As Byte) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' String.Replace substitutes every occurrence, not just the first: ReplaceText2("a-b-c", "-",
    ''' "+") gives "a+b+c". ReplaceText22 and ReplaceValue behave the same way.
    ''' </summary>
    Friend Shared Function ReplaceText2(ByVal text As Object, ByVal oldValue As Object, ByVal newValue As Object) As Object
        Return DirectCast(text, String).Replace(DirectCast(oldValue, String), DirectCast(newValue, String))
    End Function

    Friend Shared Function ReplaceText22(ByVal text As Object, ByVal oldValue As Object, ByVal newValue As Object) As Object
        Return DirectCast(text, String).Replace(DirectCast(oldValue, String), DirectCast(newValue, String))
    End Function

    Friend Shared Function ReplaceValue(ByVal text As Object, ByVal oldValue As Object, ByVal newValue As Object) As Object
        Return DirectCast(text, String).Replace(DirectCast(oldValue, String), DirectCast(newValue, String))
    End Function

    ''' <summary>
    ''' IIf is an ordinary function, so both truePart and falsePart are evaluated before the choice
    ''' is made. Any side effect or exception in either argument occurs whatever the condition.
    ''' </summary>
    Friend Shared Function ChooseIf(ByVal condition As Boolean, ByVal truePart As Object, ByVal falsePart As Object) As Object
        Return IIf(condition, truePart, falsePart)
    End Function

    ''' <summary>
    ''' CInt rounds fractions to the nearest even integer, so 2.5 gives 2 and 3.5 gives 4. A numeric
    ''' string is parsed, and a value outside Integer range throws OverflowException.
    ''' </summary>
    Friend Shared Function ToIntegerValue(ByVal value As Object) As Integer
        Return CInt(value)
    End Function

    Friend Shared Function ToInt1(ByVal value As Object) As Integer
        Return CInt(value)
    End Function

    Friend Shared Function ToInt32Value4(ByVal value As Object) As Integer
        Return CInt(value)
    End Function

    ''' <summary>
    ''' CLng applies the same rounding to halves but allows the full 64-bit range.
    ''' </summary>
    Friend Shared Function ToInt64Value(ByVal value As Object) As Long
        Return CLng(value)
    End Function

    Friend Shared Function ToInt64Alt(ByVal value As Object) As Long
        Return CLng(value)
    End Function

    ''' <summary>
    ''' The text must be numeric: "12" gives 12, while non-numeric text throws InvalidCastException.
    ''' </summary>
    Friend Shared Function TextToInt3(ByVal text As Object) As Integer
        Return CInt(DirectCast(text, String))
    End Function

    ''' <summary>
    ''' CBool maps zero to False and any nonzero number to True, and parses the strings "True" and
    ''' "False".
    ''' </summary>
    Friend Shared Function ToBoolValue(ByVal value As Object) As Boolean
        Return CBool(value)
    End Function

    ''' <summary>
    ''' CDate parses the text according to the current culture, so the same text can yield different
    ''' dates on machines with different regional settings.
    ''' </summary>
    Friend Shared Function ToDateValue2(ByVal text As Object) As Date
        Return CDate(DirectCast(text, String))
    End Function

    Friend Shared Function ToText4(ByVal value As Object) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Trim removes leading and trailing white space only: "  a b " becomes "a b".
    ''' </summary>
    Friend Shared Function TrimText2(ByVal text As Object) As Object
        Return DirectCast(text, String).Trim()
    End Function

    ''' <summary>
    ''' Counts the ArrayList's items and pairs with ListItemAt for index loops from 0 to Count - 1.
    ''' </summary>
    Friend Shared Function CountList(ByVal list As Object) As Integer
        Return DirectCast(list, ArrayList).Count
    End Function

    Friend Shared Function ListItemAt(ByVal list As Object, ByVal index As Integer) As Object
        Return DirectCast(list, ArrayList)(index)
    End Function

    ''' <summary>
    ''' GetUpperBound returns the highest index of the given zero-based dimension. A five-element
    ''' array with dimension 0 gives 4, and an empty array gives -1.
    ''' </summary>
    Friend Shared Function UpperBoundOf(ByVal values As Object, ByVal dimension As Integer) As Integer
        Return DirectCast(values, Array).GetUpperBound(dimension)
    End Function

    ''' <summary>
    ''' Math.Round without a digit count sends halves to the even neighbour: 2.5 gives 2 and 3.5
    ''' gives 4.
    ''' </summary>
    Friend Shared Function RoundDouble(ByVal value As Double) As Double
        Return Math.Round(value)
    End Function

    ''' <summary>
    ''' Now gives local date and time. Each call reads the clock again, so two calls can return
    ''' different values.
    ''' </summary>
    Friend Shared Function CurrentDateTimeAlt() As Date
        Return Now
    End Function

    Friend Shared Function CurrentDateTimeThird() As Date
        Return Now
    End Function

#End Region

End Class
End Namespace
