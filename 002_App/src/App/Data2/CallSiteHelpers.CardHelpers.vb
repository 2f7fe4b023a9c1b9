' Wraps single framework and application calls in shared functions that take and return Object.
' Each one casts its arguments with DirectCast or CType and forwards exactly one call, so code
' holding only Object references can make typed calls. Every method except the ReturnTrue and
' ReturnFalse functions carries NoInlining, so the JIT keeps each as a real call instead of
' merging its body into the caller. Row walks follow a fixed order: the Object from a lookup goes
' to a GetTableRows variant, which requires a DataTable, then GetRowsEnumerator, MoveToNextItem,
' GetCurrentItem, ProcessRow, and finally DisposeEnumerator. No wrapper keeps state, and many
' bodies are repeated under numbered names, so changing one copy leaves the others as they are.
Imports System.Runtime.CompilerServices

Namespace App.Data2
Partial Friend Class CallSiteHelpers


''' <summary>
''' Casts all three arguments to String and returns a new string from String.Replace, which matches
''' ordinally and case-sensitively. For example, "a-b-c" with "-" and "+" gives "a+b+c". A
''' non-String argument throws InvalidCastException, and a Nothing source throws
''' NullReferenceException. A Nothing or empty oldValue makes Replace throw, while a Nothing
''' newValue removes every match.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReplaceString(ByVal source As Object, ByVal oldValue As Object, ByVal newValue As Object) As Object
Return DirectCast(source, String).Replace(DirectCast(oldValue, String), DirectCast(newValue, String))
End Function

''' <summary>
''' Concatenates the elements of a String array in order with no separator, so {"ab","c","d"} gives
''' "abcd", and Nothing elements count as empty. The argument must really be a String array: an
''' Object array that holds strings fails the cast, and a Nothing array makes Concat throw
''' ArgumentNullException.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function JoinStrings(ByVal parts As Object) As Object
Return String.Concat(CType(parts, String()))
End Function

''' <summary>
''' Casts target to a.Database, passes the query text to its ExecuteQuery, and returns the result as
''' Object. The row helpers below only accept that result if it is a DataTable.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupByName(ByVal target As Object, ByVal query As Object) As Object
Return CType(target, a.Database).ExecuteQuery(DirectCast(query, String))
End Function

''' <summary>
''' Returns the table's own DataRowCollection, which the enumerator, count and index helpers take as
''' input. A Nothing or non-DataTable argument throws before any row is read.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetTableRows(ByVal table As Object) As Object
Return CType(table, DataTable).Rows
End Function

''' <summary>
''' First step of a row walk: the returned enumerator starts before the first row. MoveToNextItem
''' must return True before GetCurrentItem is read.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetRowsEnumerator(ByVal rows As Object) As Object
Return CType(rows, DataRowCollection).GetEnumerator()
End Function

''' <summary>
''' Reads Current as Object. It is only meaningful after MoveToNextItem has returned True, and it
''' stays the same until the next MoveNext. On a row enumerator the item is the DataRow that
''' ProcessRow expects.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetCurrentItem(ByVal enumerator As Object) As Object
Return CType(enumerator, System.Collections.IEnumerator).Current
End Function

''' <summary>
''' Casts target to CallSiteHelpers and the item to DataRow, then returns whatever the instance's
''' MapItem gives for that row. An item of any other type throws InvalidCastException before MapItem
''' runs.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ProcessRow(ByVal target As Object, ByVal row As Object) As Object
Return CType(target, CallSiteHelpers).MapItem(CType(row, DataRow))
End Function

''' <summary>
''' Advances the enumerator and reports whether an item is now available. A loop stops at the first
''' False, which for an empty row collection comes on the very first call.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function MoveToNextItem(ByVal enumerator As Object) As Boolean
Return CType(enumerator, System.Collections.IEnumerator).MoveNext()
End Function

''' <summary>
''' Ends a walk by disposing the enumerator. The argument must implement IDisposable, or the cast
''' throws InvalidCastException. Placing this call in a Finally after the loop releases the
''' enumerator even when a row step throws.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Sub DisposeEnumerator(ByVal enumerator As Object)
CType(enumerator, IDisposable).Dispose()
End Sub

''' <summary>
''' Returns the constant True. Like every ReturnTrue and ReturnFalse function in this class, its
''' result never depends on input, so a branch on it always takes the same side.
''' </summary>
Friend Shared Function ReturnTrue2() As Boolean
Return True
End Function
Friend Shared Function ReturnFalse2() As Boolean
Return False
End Function

''' <summary>
''' Converts the Integer to decimal text with the Visual Basic conversion, so 42 gives "42". The
''' result is a String boxed as Object, so it passes straight into the Concat helpers. The numbered
''' IntToText copies share this body.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToText(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

''' <summary>
''' Joins three strings in order with no separator. Each argument must be a String or Nothing, and
''' Nothing counts as empty, so ("id=", Nothing, ";") gives "id=;". A boxed number is not converted
''' and throws InvalidCastException, so numbers go through IntToText first.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeStrings(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

''' <summary>
''' Same body as ReplaceString; ReplaceSecond and ReplaceThird repeat it again.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReplaceSubstring(ByVal source As Object, ByVal oldValue As Object, ByVal newValue As Object) As Object
Return DirectCast(source, String).Replace(DirectCast(oldValue, String), DirectCast(newValue, String))
End Function

''' <summary>
''' Four-part form of the Concat helpers: ("a","b","c","d") gives "abcd", with Nothing parts treated
''' as empty.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatFourStrings(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
End Function

''' <summary>
''' Casts settings to Catalog.UserSettings and returns what its FormatCreated gives, as Object.
''' ReadRecordText has the same body, and an object of another type throws InvalidCastException.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordValue(ByVal settings As Object) As Object
Return CType(settings, Catalog.UserSettings).FormatCreated()
End Function

''' <summary>
''' Two-part Concat: ("x","1") gives "x1". ConcatTwoSecond through ConcatTwoNinth are identical.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatTwoStrings(ByVal first As Object, ByVal second As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String))
End Function

''' <summary>
''' Each numbered LookupByName copy forwards the query text to the same ExecuteQuery call on
''' a.Database.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupByNameSecond(ByVal target As Object, ByVal query As Object) As Object
Return CType(target, a.Database).ExecuteQuery(DirectCast(query, String))
End Function

''' <summary>
''' Starts an index-based read. GetRowCount and GetRowAt then work on this same collection without
''' an enumerator.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetTableRowsSecond(ByVal table As Object) As Object
Return CType(table, DataTable).Rows
End Function

''' <summary>
''' Row count of the collection. With GetRowAt, the valid indexes run from 0 to Count - 1, so a
''' three-row result allows 0, 1 and 2.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetRowCount(ByVal rows As Object) As Integer
Return CType(rows, DataRowCollection).Count
End Function

''' <summary>
''' Returns the DataRow at a zero-based index. An index below 0 or at least Count, such as 3 in a
''' three-row collection, throws IndexOutOfRangeException.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetRowAt(ByVal rows As Object, ByVal index As Integer) As Object
Return CType(rows, DataRowCollection).Item(index)
End Function

''' <summary>
''' Reads a field by column name; an unknown name throws ArgumentException. A database null comes
''' back as DBNull.Value rather than Nothing, and TextToInt then rejects it.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetFieldByName(ByVal row As Object, ByVal columnName As Object) As Object
Return CType(row, DataRow).Item(DirectCast(columnName, String))
End Function

''' <summary>
''' Converts with Visual Basic rules rather than a plain unbox. A boxed Integer passes through, "12"
''' parses to 12, a Double 2.5 rounds to 2 and 3.5 to 4, and Nothing gives 0. DBNull or non-numeric
''' text throws InvalidCastException, and a value beyond Integer range throws OverflowException.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function TextToInt(ByVal value As Object) As Integer
Return CType(value, System.Int32)
End Function

Friend Shared Function ReturnTrueSecond() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseSecond() As Boolean
Return False
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextSecond(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeSecond(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatTwoSecond(ByVal first As Object, ByVal second As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupByNameThird(ByVal target As Object, ByVal query As Object) As Object
Return CType(target, a.Database).ExecuteQuery(DirectCast(query, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetTableRowsThird(ByVal table As Object) As Object
Return CType(table, DataTable).Rows
End Function

''' <summary>
''' GetRowCountSecond through GetRowCountFourth repeat GetRowCount; a count of 0 means no index is
''' valid for GetRowAt.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetRowCountSecond(ByVal rows As Object) As Integer
Return CType(rows, DataRowCollection).Count
End Function

Friend Shared Function ReturnTrueThird() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseThird() As Boolean
Return False
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatTwoThird(ByVal first As Object, ByVal second As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextThird(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeThird(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupByNameFourth(ByVal target As Object, ByVal query As Object) As Object
Return CType(target, a.Database).ExecuteQuery(DirectCast(query, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetTableRowsFourth(ByVal table As Object) As Object
Return CType(table, DataTable).Rows
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetRowCountThird(ByVal rows As Object) As Integer
Return CType(rows, DataRowCollection).Count
End Function

Friend Shared Function ReturnTrueFourth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseFourth() As Boolean
Return False
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextFourth(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeFourth(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupByNameFifth(ByVal target As Object, ByVal query As Object) As Object
Return CType(target, a.Database).ExecuteQuery(DirectCast(query, String))
End Function

Friend Shared Function ReturnTrueFifth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseFifth() As Boolean
Return False
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextFifth(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeFifth(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupByNameSixth(ByVal target As Object, ByVal query As Object) As Object
Return CType(target, a.Database).ExecuteQuery(DirectCast(query, String))
End Function

Friend Shared Function ReturnTrueSixth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseSixth() As Boolean
Return False
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatTwoFourth(ByVal first As Object, ByVal second As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextSixth(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatFourSecond(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupByNameSeventh(ByVal target As Object, ByVal query As Object) As Object
Return CType(target, a.Database).ExecuteQuery(DirectCast(query, String))
End Function

Friend Shared Function ReturnTrueSeventh() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseSeventh() As Boolean
Return False
End Function

''' <summary>
''' Converts a Long, so values beyond Integer range keep every digit: 9000000000 gives "9000000000".
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LongToText(ByVal value As Long) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeSixth(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatTwoFifth(ByVal first As Object, ByVal second As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupByNameEighth(ByVal target As Object, ByVal query As Object) As Object
Return CType(target, a.Database).ExecuteQuery(DirectCast(query, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetTableRowsFifth(ByVal table As Object) As Object
Return CType(table, DataTable).Rows
End Function

''' <summary>
''' Starts a second, independent row walk. GetCurrentItemSecond, MoveToNextItemSecond and
''' DisposeEnumeratorSecond follow the same call order as the first walk.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetRowsEnumeratorSecond(ByVal rows As Object) As Object
Return CType(rows, DataRowCollection).GetEnumerator()
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetCurrentItemSecond(ByVal enumerator As Object) As Object
Return CType(enumerator, System.Collections.IEnumerator).Current
End Function

''' <summary>
''' Reads a field by zero-based column position instead of by name. A position at or past the column
''' count throws IndexOutOfRangeException, and a null field comes back as DBNull.Value.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetRowFieldAt(ByVal row As Object, ByVal index As Integer) As Object
Return CType(row, DataRow).Item(index)
End Function

''' <summary>
''' Returns the length in UTF-16 code units, so "abc" gives 3. A Nothing value throws
''' NullReferenceException and a DBNull field fails the cast, so a field read by GetRowFieldAt must
''' hold a real string.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetStringLength2(ByVal value As Object) As Integer
Return DirectCast(value, String).Length
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function MoveToNextItemSecond(ByVal enumerator As Object) As Boolean
Return CType(enumerator, System.Collections.IEnumerator).MoveNext()
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Sub DisposeEnumeratorSecond(ByVal enumerator As Object)
CType(enumerator, IDisposable).Dispose()
End Sub

Friend Shared Function ReturnTrueEighth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseEighth() As Boolean
Return False
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatTwoSixth(ByVal first As Object, ByVal second As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextSeventh(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeSeventh(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupByNameNinth(ByVal target As Object, ByVal query As Object) As Object
Return CType(target, a.Database).ExecuteQuery(DirectCast(query, String))
End Function

Friend Shared Function ReturnTrueNinth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseNinth() As Boolean
Return False
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatTwoSeventh(ByVal first As Object, ByVal second As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextEighth(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeEighth(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupByNameTenth(ByVal target As Object, ByVal query As Object) As Object
Return CType(target, a.Database).ExecuteQuery(DirectCast(query, String))
End Function

Friend Shared Function ReturnTrueTenth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseTenth() As Boolean
Return False
End Function

''' <summary>
''' Casts target to CallSiteHelpers and returns what its GetColumnsClause gives, as Object.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetSnapshot(ByVal target As Object) As Object
Return CType(target, CallSiteHelpers).GetColumnsClause()
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextNinth(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeNinth(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReplaceSecond(ByVal source As Object, ByVal oldValue As Object, ByVal newValue As Object) As Object
Return DirectCast(source, String).Replace(DirectCast(oldValue, String), DirectCast(newValue, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordText(ByVal settings As Object) As Object
Return CType(settings, Catalog.UserSettings).FormatCreated()
End Function

''' <summary>
''' Forwards to FormatStamp on the settings object; ReadRecordMetaSecond and ReadRecordMetaThird
''' share this body.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordMeta(ByVal settings As Object) As Object
Return CType(settings, Catalog.UserSettings).FormatStamp()
End Function

''' <summary>
''' Forwards to FormatDate; ReadRecordFlagSecond and ReadRecordFlagThird share this body.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordFlag(ByVal settings As Object) As Object
Return CType(settings, Catalog.UserSettings).FormatDate()
End Function

''' <summary>
''' Converts a Byte to decimal text with no padding, so 7 gives "7" and 255 gives "255".
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ByteToText(ByVal value As Byte) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatTwoEighth(ByVal first As Object, ByVal second As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String))
End Function

''' <summary>
''' Returns a new Guid on each call, so two calls give different values.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function NewGuid() As System.Guid
Return System.Guid.NewGuid()
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatFourThird(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
End Function

''' <summary>
''' Returns the Integer from the settings object's Offset; ReadRecordCountSecond is identical.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordCount(ByVal settings As Object) As Integer
Return CType(settings, Catalog.UserSettings).Offset()
End Function

''' <summary>
''' Returns the Integer from Length on the settings object; ReadRecordIndexSecond is identical.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordIndex(ByVal settings As Object) As Integer
Return CType(settings, Catalog.UserSettings).Length()
End Function

''' <summary>
''' Returns what FormatCutoff gives on the settings object.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordPayload(ByVal settings As Object) As Object
Return CType(settings, Catalog.UserSettings).FormatCutoff()
End Function

''' <summary>
''' Returns FlagMask from the settings object typed as Byte.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordByte(ByVal settings As Object) As Byte
Return CType(settings, Catalog.UserSettings).FlagMask()
End Function

''' <summary>
''' Returns truePart when condition is True and falsePart otherwise, as Object, so (False, "a", "b")
''' gives "b". Both values are evaluated by the caller before the call, so there is no short-circuit
''' as with the If operator. An expression in the unused branch still runs, including any exception
''' or side effect it has.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ChooseValue(ByVal condition As Boolean, ByVal truePart As Object, ByVal falsePart As Object) As Object
Return IIf(condition, truePart, falsePart)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ObjectToInt(ByVal value As Object) As Integer
Return CType(value, System.Int32)
End Function

Friend Shared Function ReturnTrueEleventh() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseEleventh() As Boolean
Return False
End Function

Friend Shared Function ReturnTrueTwelfth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseTwelfth() As Boolean
Return False
End Function

Friend Shared Function ReturnTrueThirteenth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseThirteenth() As Boolean
Return False
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextTenth(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeTenth(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

''' <summary>
''' Casts target to a.Database, passes the command text to ExecuteNonQuery, and returns its Integer
''' result unchanged. The two numbered copies do the same.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupIndexByName(ByVal target As Object, ByVal command As Object) As Integer
Return CType(target, a.Database).ExecuteNonQuery(DirectCast(command, String))
End Function

Friend Shared Function ReturnTrueFourteenth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseFourteenth() As Boolean
Return False
End Function

''' <summary>
''' Upper bound of the given zero-based dimension. For a five-element one-dimensional array,
''' dimension 0 gives 4, and an empty array gives -1, so a loop from 0 to this value visits no
''' element. A dimension outside the array's rank throws IndexOutOfRangeException.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetUpperBound2(ByVal values As Object, ByVal dimension As Integer) As Integer
Return CType(values, Array).GetUpperBound(dimension)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextEleventh(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeEleventh(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LongToTextSecond(ByVal value As Long) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function JoinStringsSecond(ByVal parts As Object) As Object
Return String.Concat(CType(parts, String()))
End Function

''' <summary>
''' Casts commands to a String array and passes the whole batch to ExecuteBatch in one call,
''' returning its Integer result. An Object array fails the cast, as in JoinStrings.
''' CountNamedColumnsSecond is identical.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function CountNamedColumns(ByVal target As Object, ByVal commands As Object) As Integer
Return CType(target, a.Database).ExecuteBatch(CType(commands, String()))
End Function

Friend Shared Function ReturnTrueFifteenth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseFifteenth() As Boolean
Return False
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetUpperBoundSecond(ByVal values As Object, ByVal dimension As Integer) As Integer
Return CType(values, Array).GetUpperBound(dimension)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextTwelfth(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatFourFourth(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
End Function

''' <summary>
''' Casts target to CallSiteHelpers and returns what its FormatCurrentDate gives.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetDisplayName(ByVal target As Object) As Object
Return CType(target, CallSiteHelpers).FormatCurrentDate()
End Function

''' <summary>
''' Casts target to CallSiteHelpers and returns what its FormatCurrentTime gives.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetDescription(ByVal target As Object) As Object
Return CType(target, CallSiteHelpers).FormatCurrentTime()
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LongToTextThird(ByVal value As Long) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function JoinStringsThird(ByVal parts As Object) As Object
Return String.Concat(CType(parts, String()))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function CountNamedColumnsSecond(ByVal target As Object, ByVal commands As Object) As Integer
Return CType(target, a.Database).ExecuteBatch(CType(commands, String()))
End Function

Friend Shared Function ReturnTrueSixteenth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseSixteenth() As Boolean
Return False
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextThirteenth(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatFourFifth(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordMetaSecond(ByVal settings As Object) As Object
Return CType(settings, Catalog.UserSettings).FormatStamp()
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordFlagSecond(ByVal settings As Object) As Object
Return CType(settings, Catalog.UserSettings).FormatDate()
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordIndexSecond(ByVal settings As Object) As Integer
Return CType(settings, Catalog.UserSettings).Length()
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordCountSecond(ByVal settings As Object) As Integer
Return CType(settings, Catalog.UserSettings).Offset()
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeTwelfth(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LongToTextFourth(ByVal value As Long) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupIndexByNameSecond(ByVal target As Object, ByVal command As Object) As Integer
Return CType(target, a.Database).ExecuteNonQuery(DirectCast(command, String))
End Function

Friend Shared Function ReturnTrueSeventeenth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseSeventeenth() As Boolean
Return False
End Function

''' <summary>
''' Casts target to CallSiteHelpers and settings to Catalog.UserSettings, then returns the Integer
''' from the instance's ExecuteUpdate. If either cast fails, InvalidCastException is thrown before
''' ExecuteUpdate runs.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IndexOfRecordField(ByVal target As Object, ByVal settings As Object) As Integer
Return CType(target, CallSiteHelpers).ExecuteUpdate(CType(settings, Catalog.UserSettings))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextFourteenth(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatFourSixth(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String), DirectCast(fourth, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordMetaThird(ByVal settings As Object) As Object
Return CType(settings, Catalog.UserSettings).FormatStamp()
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReadRecordFlagThird(ByVal settings As Object) As Object
Return CType(settings, Catalog.UserSettings).FormatDate()
End Function

''' <summary>
''' Same Replace as ReplaceString, with the same rules for Nothing and empty arguments.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ReplaceThird(ByVal source As Object, ByVal oldValue As Object, ByVal newValue As Object) As Object
Return DirectCast(source, String).Replace(DirectCast(oldValue, String), DirectCast(newValue, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeThirteenth(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

''' <summary>
''' Copy of ChooseValue with the same lack of short-circuit.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ChooseValueSecond(ByVal condition As Boolean, ByVal truePart As Object, ByVal falsePart As Object) As Object
Return IIf(condition, truePart, falsePart)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ObjectToIntSecond(ByVal value As Object) As Integer
Return CType(value, System.Int32)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupIndexByNameThird(ByVal target As Object, ByVal command As Object) As Integer
Return CType(target, a.Database).ExecuteNonQuery(DirectCast(command, String))
End Function

Friend Shared Function ReturnTrueEighteenth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseEighteenth() As Boolean
Return False
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatTwoNinth(ByVal first As Object, ByVal second As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function IntToTextFifteenth(ByVal value As Integer) As Object
Return CType(value, System.String)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ConcatThreeFourteenth(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function LookupByNameEleventh(ByVal target As Object, ByVal query As Object) As Object
Return CType(target, a.Database).ExecuteQuery(DirectCast(query, String))
End Function

Friend Shared Function ReturnTrueNineteenth() As Boolean
Return True
End Function
Friend Shared Function ReturnFalseNineteenth() As Boolean
Return False
End Function

''' <summary>
''' Returns the local date and time at the moment of the call. Two calls in one operation can
''' differ, so a caller needing one consistent timestamp reads it once.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetNow() As Date
Return Now
End Function

''' <summary>
''' Casts target to CallSiteHelpers and returns what its LoadTable gives for the Integer, as Object.
''' The helpers after this one form another pass over a table's rows, with a count and an
''' enumerator.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetItemAt(ByVal target As Object, ByVal index As Integer) As Object
Return CType(target, CallSiteHelpers).LoadTable(index)
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetTableRowsSixth(ByVal table As Object) As Object
Return CType(table, DataTable).Rows
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetRowCountFourth(ByVal rows As Object) As Integer
Return CType(rows, DataRowCollection).Count
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetRowsEnumeratorThird(ByVal rows As Object) As Object
Return CType(rows, DataRowCollection).GetEnumerator()
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetCurrentItemThird(ByVal enumerator As Object) As Object
Return CType(enumerator, System.Collections.IEnumerator).Current
End Function

<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function GetRowFieldAtSecond(ByVal row As Object, ByVal index As Integer) As Object
Return CType(row, DataRow).Item(index)
End Function

''' <summary>
''' Converts a field value with Visual Basic date rules. A boxed Date passes through, text is parsed
''' with the current culture, and Nothing gives the default Date value. DBNull or unparseable text
''' throws InvalidCastException.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Friend Shared Function ToDateValue2(ByVal value As Object) As DateTime
Return CType(value, System.DateTime)
End Function


End Class
End Namespace
