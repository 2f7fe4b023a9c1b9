' Provides small shared adapters. Each takes loosely typed Object arguments, casts them to a
' concrete type and performs one operation: a string concatenation or replacement, a
' number-to-text conversion, a Database call, a DataTable, ArrayList or enumerator access, a call
' on a CallSiteHelpers, Catalog.UserSettings or App.Formatting.TimestampFormatter object, or
' returning a constant Boolean. No method keeps state, and apart from the ones reading Now, each
' result depends only on its arguments. The enumerator helpers follow the IEnumerator protocol:
' obtain an enumerator, call MoveNext, read Current only while MoveNext returned True, then
' dispose. Each CType or DirectCast is checked at run time, so an argument of the wrong type
' raises InvalidCastException inside the helper rather than at the call site.
Namespace App.Data2
    Partial Friend Class CallSiteHelpers

        ''' <summary>
        ''' CLng applies Visual Basic conversion rules rather than a plain unbox. A boxed Integer,
        ''' Decimal or numeric String all convert, Nothing yields 0, and a fractional value rounds
        ''' halves to even, so 2.5 becomes 2 and 3.5 becomes 4. A value outside the Long range
        ''' throws OverflowException, and a non-numeric string throws InvalidCastException.
        ''' </summary>
        Friend Shared Function ConvertObjectToLong01(ByVal value As Object) As Long
            Return CLng(value)
        End Function

        ''' <summary>
        ''' Forwards the date unchanged to FormatDateTime on the target. The target must be a
        ''' CallSiteHelpers instance or the CType throws InvalidCastException, and a Nothing target
        ''' passes the cast but fails with NullReferenceException on the call.
        ''' </summary>
        Friend Shared Function InvokeAppWithDate02(ByVal target As Object, ByVal moment As Date) As Object
            Return CType(target, CallSiteHelpers).FormatDateTime(moment)
        End Function

        ''' <summary>
        ''' DirectCast requires each argument to already be a String and performs no conversion of
        ''' numbers or other objects. A Nothing argument passes the cast, and the &amp; operator
        ''' treats it as an empty string, so ("a", Nothing, "b", "c") yields "abc".
        ''' </summary>
        Friend Shared Function ConcatFourStrings03(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String))
        End Function

        ''' <summary>
        ''' CStr on a Long gives its plain decimal digits with no group separators, so 12345 becomes
        ''' "12345". The result is returned as Object so it can feed straight into the Object-typed
        ''' concatenation helpers.
        ''' </summary>
        Friend Shared Function LongToText04(ByVal value As Long) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatThreeStrings05(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String))
        End Function

        ''' <summary>
        ''' Advances the enumerator and reports whether a current element now exists. Once this
        ''' returns False the sequence is exhausted and Current must not be read.
        ''' </summary>
        Friend Shared Function EnumeratorMoveNext06(ByVal enumerator As Object) As Boolean
            Return CType(enumerator, IEnumerator).MoveNext
        End Function

        ''' <summary>
        ''' The target must implement IDisposable, otherwise the CType throws InvalidCastException.
        ''' A Nothing target passes the cast and then throws NullReferenceException.
        ''' </summary>
        Friend Shared Sub DisposeObject07(ByVal target As Object)
            CType(target, IDisposable).Dispose()
        End Sub

        ''' <summary>
        ''' The statements argument must be a String array instance or Nothing. It reaches
        ''' ExecuteBatch in its existing element order, and the Integer that ExecuteBatch returns is
        ''' passed back unchanged.
        ''' </summary>
        Friend Shared Function InvokeBlmWithStringArray08(ByVal target As Object, ByVal statements As Object) As Integer
            Return CType(target, Database).ExecuteBatch(CType(statements, String()))
        End Function

        Friend Shared Function ConstantTrue092() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Paired with ConstantTrue092. Each such True/False helper returns its literal, takes no
        ''' input and touches no state, so a call to one always gives the same value.
        ''' </summary>
        Friend Shared Function ConstantFalse102() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Passes the index straight to LoadTable on the target instance. No range check happens
        ''' here, so any bounds rule is enforced only inside LoadTable.
        ''' </summary>
        Friend Shared Function InvokeAppWithIndex11(ByVal target As Object, ByVal index As Integer) As Object
            Return CType(target, CallSiteHelpers).LoadTable(index)
        End Function

        ''' <summary>
        ''' Returns the table's own Rows collection, not a snapshot, so rows added to or removed
        ''' from the table later are reflected through it.
        ''' </summary>
        Friend Shared Function GetTableRows12(ByVal table As Object) As Object
            Return CType(table, DataTable).Rows
        End Function

        ''' <summary>
        ''' Count is the number of rows currently in the collection. An empty table gives 0, and in
        ''' that case the first MoveNext on an enumerator from GetRowsEnumerator14 returns False.
        ''' </summary>
        Friend Shared Function GetRowCount13(ByVal rows As Object) As Integer
            Return CType(rows, DataRowCollection).Count
        End Function

        ''' <summary>
        ''' Starts a fresh enumeration positioned before the first row. Advance it with
        ''' EnumeratorMoveNext06 or MoveNextEnumerator24 and read each row with
        ''' GetEnumeratorCurrent15.
        ''' </summary>
        Friend Shared Function GetRowsEnumerator14(ByVal rows As Object) As Object
            Return CType(rows, DataRowCollection).GetEnumerator
        End Function

        ''' <summary>
        ''' Returns the element the enumerator currently points to, typed as Object. It is valid
        ''' only after a MoveNext call that returned True.
        ''' </summary>
        Friend Shared Function GetEnumeratorCurrent15(ByVal enumerator As Object) As Object
            Return CType(enumerator, IEnumerator).Current
        End Function

        ''' <summary>
        ''' Reads a column by zero-based ordinal. An index outside 0 to column count minus 1 throws
        ''' IndexOutOfRangeException, and a database null comes back as DBNull.Value rather than
        ''' Nothing.
        ''' </summary>
        Friend Shared Function GetRowItem16(ByVal row As Object, ByVal index As Integer) As Object
            Return CType(row, DataRow).Item(index)
        End Function

        ''' <summary>
        ''' Same conversion as ConvertObjectToLong01. Passing it DBNull.Value from GetRowItem16
        ''' throws InvalidCastException, because CLng turns only Nothing, not DBNull, into 0.
        ''' </summary>
        Friend Shared Function ConvertObjectToLongValue17(ByVal value As Object) As Long
            Return CLng(value)
        End Function

        ''' <summary>
        ''' Now reads the local system clock, so this method's result comes from the time of the
        ''' call rather than from any argument, and it depends on the machine's time zone.
        ''' </summary>
        Friend Shared Function GetCurrentTime18() As Date
            Return Now
        End Function

        Friend Shared Function InvokeAppWithTime19(ByVal target As Object, ByVal moment As Date) As Object
            Return CType(target, CallSiteHelpers).FormatDateTime(moment)
        End Function

        Friend Shared Function ConcatFourValues20(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String))
        End Function

        ''' <summary>
        ''' Two-part form of the String concatenation helpers. ("Rows: ", "12") gives "Rows: 12",
        ''' and two Nothing arguments give an empty string rather than Nothing.
        ''' </summary>
        Friend Shared Function ConcatTwoValues21(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        Friend Shared Function LongToString22(ByVal value As Long) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatThreeValues23(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String))
        End Function

        Friend Shared Function MoveNextEnumerator24(ByVal enumerator As Object) As Boolean
            Return CType(enumerator, IEnumerator).MoveNext
        End Function

        Friend Shared Sub DisposeEnumerable25(ByVal target As Object)
            CType(target, IDisposable).Dispose()
        End Sub

        Friend Shared Function InvokeBlmWithArray26(ByVal target As Object, ByVal statements As Object) As Integer
            Return CType(target, Database).ExecuteBatch(CType(statements, String()))
        End Function

        Friend Shared Function ConstantTrue27() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse28() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' String.Replace replaces every occurrence, not only the first, and compares ordinally, so
        ''' ("a-b-c", "-", "+") gives "a+b+c". A Nothing newValue deletes the matches. A Nothing or
        ''' empty oldValue throws an ArgumentException-family error, and a Nothing text throws
        ''' NullReferenceException.
        ''' </summary>
        Friend Shared Function ReplaceInText29(ByVal text As Object, ByVal oldValue As Object, ByVal newValue As Object) As Object
            Return DirectCast(text, String).Replace(DirectCast(oldValue, String), DirectCast(newValue, String))
        End Function

        Friend Shared Function ConcatFourParts30(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String))
        End Function

        Friend Shared Function ConcatTwoParts31(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        ''' <summary>
        ''' Integer counterpart of the number-to-text helpers. The output has no padding, so 7
        ''' becomes "7", not "07".
        ''' </summary>
        Friend Shared Function IntToText32(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatThreeParts33(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String))
        End Function

        ''' <summary>
        ''' Reads FormatCutoff from a Catalog.UserSettings object and returns it as Object without
        ''' conversion. Any argument of another type raises InvalidCastException.
        ''' </summary>
        Friend Shared Function GetAkpResult34(ByVal settings As Object) As Object
            Return CType(settings, Catalog.UserSettings).FormatCutoff
        End Function

        Friend Shared Function LongToText35(ByVal value As Long) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConstantTrue36() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse37() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Hands the whole settings object to ExecuteQuery on the target and returns its Integer.
        ''' Both arguments are cast before the call, so a wrong type in either fails before
        ''' ExecuteQuery runs.
        ''' </summary>
        Friend Shared Function GetAoqIndex38(ByVal target As Object, ByVal settings As Object) As Integer
            Return CType(target, CallSiteHelpers).ExecuteQuery(CType(settings, Catalog.UserSettings))
        End Function

        Friend Shared Function ReplaceInTextAlt39(ByVal text As Object, ByVal oldValue As Object, ByVal newValue As Object) As Object
            Return DirectCast(text, String).Replace(DirectCast(oldValue, String), DirectCast(newValue, String))
        End Function

        Friend Shared Function ConcatFourPieces40(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String))
        End Function

        Friend Shared Function ConcatTwoPieces41(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        ''' <summary>
        ''' IIf is an ordinary function, so truePart and falsePart have both already been evaluated
        ''' when it runs; it only picks one of them. For example, (False, "on", "off") gives "off".
        ''' </summary>
        Friend Shared Function SelectIfValue42(ByVal condition As Boolean, ByVal truePart As Object, ByVal falsePart As Object) As Object
            Return IIf(condition, truePart, falsePart)
        End Function

        ''' <summary>
        ''' CInt converts with Visual Basic rules and rounds halves to even, so 2.5 gives 2. Values
        ''' outside the Integer range, such as 3000000000, throw OverflowException, and DBNull
        ''' throws InvalidCastException.
        ''' </summary>
        Friend Shared Function ConvertObjectToInteger43(ByVal value As Object) As Integer
            Return CInt(value)
        End Function

        Friend Shared Function IntToText44(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatThreePieces45(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String))
        End Function

        Friend Shared Function GetAkpValue46(ByVal settings As Object) As Object
            Return CType(settings, Catalog.UserSettings).FormatCutoff
        End Function

        ''' <summary>
        ''' Same shape as GetAoqIndex38 but routed to SaveRecord. The Integer result comes back
        ''' exactly as SaveRecord returns it.
        ''' </summary>
        Friend Shared Function GetAocIndex47(ByVal target As Object, ByVal settings As Object) As Integer
            Return CType(target, CallSiteHelpers).SaveRecord(CType(settings, Catalog.UserSettings))
        End Function

        Friend Shared Function ConstantTrue48() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse49() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Reads Offset from the settings object. GetAkhCount53 reads Length from the same type,
        ''' and neither helper checks one value against the other.
        ''' </summary>
        Friend Shared Function GetAkjCount50(ByVal settings As Object) As Integer
            Return CType(settings, Catalog.UserSettings).Offset
        End Function

        Friend Shared Function IntToText51(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatThreeItems52(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String))
        End Function

        Friend Shared Function GetAkhCount53(ByVal settings As Object) As Integer
            Return CType(settings, Catalog.UserSettings).Length
        End Function

        Friend Shared Function LongToText54(ByVal value As Long) As Object
            Return CStr(value)
        End Function

        ''' <summary>
        ''' Passes the SQL text unchanged to ExecuteNonQuery and returns its Integer result. Nothing
        ''' is added, escaped or parameterised here, so the string must already be complete when it
        ''' arrives.
        ''' </summary>
        Friend Shared Function GetBlgIndex55(ByVal target As Object, ByVal sql As Object) As Integer
            Return CType(target, Database).ExecuteNonQuery(DirectCast(sql, String))
        End Function

        Friend Shared Function ConstantTrue56() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse57() As Boolean
            Return False
        End Function

        Friend Shared Function IntToText58(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatTwoItems59(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        Friend Shared Function GetBlgIndexAlt60(ByVal target As Object, ByVal sql As Object) As Integer
            Return CType(target, Database).ExecuteNonQuery(DirectCast(sql, String))
        End Function

        Friend Shared Function ConstantTrue61() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse62() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' GetUpperBound returns the highest index of the given dimension. For an array indexed
        ''' from zero, five elements give 4 and an empty array gives -1, so a loop from 0 to this
        ''' value visits every element or none. A dimension the array does not have throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Friend Shared Function GetUpperBoundOf63(ByVal values As Object, ByVal dimension As Integer) As Integer
            Return CType(values, Array).GetUpperBound(dimension)
        End Function

        Friend Shared Function LongToText64(ByVal value As Long) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatTwoItems65(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        Friend Shared Function InvokeBlmWithArray66(ByVal target As Object, ByVal statements As Object) As Integer
            Return CType(target, Database).ExecuteBatch(CType(statements, String()))
        End Function

        Friend Shared Function ConstantTrue67() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse68() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Forwards SQL text to ExecuteScalarCount and returns its Integer as is. GetBlkIndex77,
        ''' 85, 92, 102 and 112 do exactly the same.
        ''' </summary>
        Friend Shared Function GetBlkIndex69(ByVal target As Object, ByVal sql As Object) As Integer
            Return CType(target, Database).ExecuteScalarCount(DirectCast(sql, String))
        End Function

        Friend Shared Function ConstantTrue70() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse71() As Boolean
            Return False
        End Function

        Friend Shared Function IntToText72(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatTwoItems73(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        Friend Shared Function ConcatThreeItems74(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String))
        End Function

        ''' <summary>
        ''' Returns the result of FormatCurrentTime on the instance as Object without conversion.
        ''' The String-only concatenation helpers will throw InvalidCastException if that result is
        ''' not a String.
        ''' </summary>
        Friend Shared Function GetApmValue75(ByVal target As Object) As Object
            Return CType(target, CallSiteHelpers).FormatCurrentTime
        End Function

        Friend Shared Function ConcatFourItems76(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String))
        End Function

        Friend Shared Function GetBlkIndex77(ByVal target As Object, ByVal sql As Object) As Integer
            Return CType(target, Database).ExecuteScalarCount(DirectCast(sql, String))
        End Function

        Friend Shared Function ConstantTrue78() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse79() As Boolean
            Return False
        End Function

        Friend Shared Function IntToText80(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatTwoItems81(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        Friend Shared Function ConcatThreeItems82(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String))
        End Function

        Friend Shared Function GetApmValue83(ByVal target As Object) As Object
            Return CType(target, CallSiteHelpers).FormatCurrentTime
        End Function

        Friend Shared Function ConcatFourItems84(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String))
        End Function

        Friend Shared Function GetBlkIndex85(ByVal target As Object, ByVal sql As Object) As Integer
            Return CType(target, Database).ExecuteScalarCount(DirectCast(sql, String))
        End Function

        Friend Shared Function ConstantTrue86() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse87() As Boolean
            Return False
        End Function

        Friend Shared Function IntToText88(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatTwoItems89(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        Friend Shared Function ConcatFourItems90(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String))
        End Function

        Friend Shared Function GetApmValue91(ByVal target As Object) As Object
            Return CType(target, CallSiteHelpers).FormatCurrentTime
        End Function

        Friend Shared Function GetBlkIndex92(ByVal target As Object, ByVal sql As Object) As Integer
            Return CType(target, Database).ExecuteScalarCount(DirectCast(sql, String))
        End Function

        Friend Shared Function ConstantTrue93() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse94() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Forwards two integers, three flags and three byte levels to CountFilteredCards in the
        ''' same order. The arguments are positional, so swapping two Booleans or two Bytes at a
        ''' call site still compiles and passes them through swapped.
        ''' </summary>
        Friend Shared Function ComputeApbValue95(ByVal target As Object, ByVal value1 As Integer, ByVal value2 As Integer, ByVal flag1 As Boolean, ByVal flag2 As Boolean, ByVal flag3 As Boolean, ByVal level1 As Byte, ByVal level2 As Byte, ByVal level3 As Byte) As Long
            Return CType(target, CallSiteHelpers).CountFilteredCards(value1, value2, flag1, flag2, flag3, level1, level2, level3)
        End Function

        Friend Shared Function ConstantTrue96() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse97() As Boolean
            Return False
        End Function

        Friend Shared Function IntToText98(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatTwoItems99(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        Friend Shared Function ConcatThreeItems100(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String))
        End Function

        ''' <summary>
        ''' CStr on a Byte yields text for 0 to 255, so 200 becomes "200". This matches the Byte
        ''' level parameters of ComputeApbValue95 and ComputeApdValue105.
        ''' </summary>
        Friend Shared Function ByteToText101(ByVal value As Byte) As Object
            Return CStr(value)
        End Function

        Friend Shared Function GetBlkIndex102(ByVal target As Object, ByVal sql As Object) As Integer
            Return CType(target, Database).ExecuteScalarCount(DirectCast(sql, String))
        End Function

        Friend Shared Function ConstantTrue103() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse104() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Same argument layout as ComputeApbValue95 but routed to CountCardsByCriteria. The Long
        ''' result is returned unchanged.
        ''' </summary>
        Friend Shared Function ComputeApdValue105(ByVal target As Object, ByVal value1 As Integer, ByVal value2 As Integer, ByVal flag1 As Boolean, ByVal flag2 As Boolean, ByVal flag3 As Boolean, ByVal level1 As Byte, ByVal level2 As Byte, ByVal level3 As Byte) As Long
            Return CType(target, CallSiteHelpers).CountCardsByCriteria(value1, value2, flag1, flag2, flag3, level1, level2, level3)
        End Function

        Friend Shared Function ConstantTrue106() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse107() As Boolean
            Return False
        End Function

        Friend Shared Function IntToText108(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatTwoItems109(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        Friend Shared Function ConcatThreeItems110(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String))
        End Function

        Friend Shared Function ByteToText111(ByVal value As Byte) As Object
            Return CStr(value)
        End Function

        Friend Shared Function GetBlkIndex112(ByVal target As Object, ByVal sql As Object) As Integer
            Return CType(target, Database).ExecuteScalarCount(DirectCast(sql, String))
        End Function

        Friend Shared Function ConstantTrue113() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse114() As Boolean
            Return False
        End Function

        Friend Shared Function IntToText115(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatTwoItems116(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        ''' <summary>
        ''' Count is the number of stored items, so valid indexes for GetArrayListItem118 run from 0
        ''' to Count minus 1.
        ''' </summary>
        Friend Shared Function GetArrayListCount117(ByVal list As Object) As Integer
            Return CType(list, ArrayList).Count
        End Function

        ''' <summary>
        ''' An index below 0, or at or above Count, throws ArgumentOutOfRangeException. The item is
        ''' returned exactly as stored, which may be Nothing because ArrayList accepts Nothing
        ''' entries.
        ''' </summary>
        Friend Shared Function GetArrayListItem118(ByVal list As Object, ByVal index As Integer) As Object
            Return CType(list, ArrayList).Item(index)
        End Function

        ''' <summary>
        ''' Unlike the DirectCast concatenation helpers, &amp; on two Object operands converts each
        ''' operand to text at run time, so ("Id ", 42) gives "Id 42". Nothing counts as empty,
        ''' while an object with no string conversion throws InvalidCastException.
        ''' </summary>
        Friend Shared Function ConcatenateObjects119(ByVal first As Object, ByVal second As Object) As Object
            Return first & second
        End Function

        ''' <summary>
        ''' CStr on an Object follows Visual Basic conversion: numbers become their text and a
        ''' String passes through as is. A type with no such conversion throws InvalidCastException.
        ''' </summary>
        Friend Shared Function ObjectToText120(ByVal value As Object) As Object
            Return CStr(value)
        End Function

        ''' <summary>
        ''' Sends the whole String array to ExecuteTransaction in one call and returns its Integer.
        ''' The array must be a String array instance, and its element order is the order in which
        ''' the statements are handed over.
        ''' </summary>
        Friend Shared Function GetBllIndex121(ByVal target As Object, ByVal statements As Object) As Integer
            Return CType(target, Database).ExecuteTransaction(CType(statements, String()))
        End Function

        Friend Shared Function ConstantTrue122() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse123() As Boolean
            Return False
        End Function

        Friend Shared Function IntToText124(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatThreeItems125(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String))
        End Function

        ''' <summary>
        ''' Reads FormatCreatedAt from an App.Formatting.TimestampFormatter. GetDbvValue128 reads
        ''' FormatUpdatedAt from the same type, and both return the value as Object without
        ''' conversion.
        ''' </summary>
        Friend Shared Function GetDbuValue126(ByVal formatter As Object) As Object
            Return CType(formatter, App.Formatting.TimestampFormatter).FormatCreatedAt
        End Function

        Friend Shared Function ConcatFourItems127(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String))
        End Function

        Friend Shared Function GetDbvValue128(ByVal formatter As Object) As Object
            Return CType(formatter, App.Formatting.TimestampFormatter).FormatUpdatedAt
        End Function

        Friend Shared Function ConcatTwoItems129(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        Friend Shared Function GetBlgIndex130(ByVal target As Object, ByVal sql As Object) As Integer
            Return CType(target, Database).ExecuteNonQuery(DirectCast(sql, String))
        End Function

        Friend Shared Function ConstantTrue131() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse132() As Boolean
            Return False
        End Function

        Friend Shared Function ConcatTwoItems133(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        Friend Shared Function IntToText134(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatFourItems135(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String))
        End Function

        ''' <summary>
        ''' Runs the SQL through GetDataTable and returns the resulting table as Object. Its rows
        ''' are then reachable through GetTableRows137 and GetRowsEnumerator138.
        ''' </summary>
        Friend Shared Function GetBljValue136(ByVal target As Object, ByVal sql As Object) As Object
            Return CType(target, Database).GetDataTable(DirectCast(sql, String))
        End Function

        Friend Shared Function GetTableRows137(ByVal table As Object) As Object
            Return CType(table, DataTable).Rows
        End Function

        Friend Shared Function GetRowsEnumerator138(ByVal rows As Object) As Object
            Return CType(rows, DataRowCollection).GetEnumerator
        End Function

        Friend Shared Function GetEnumeratorCurrent139(ByVal enumerator As Object) As Object
            Return CType(enumerator, IEnumerator).Current
        End Function

        ''' <summary>
        ''' Indexes the row collection itself rather than a row, so index 0 is the first DataRow. An
        ''' index at or beyond the row count throws IndexOutOfRangeException. GetDataRowItem141
        ''' instead indexes columns within a single row.
        ''' </summary>
        Friend Shared Function GetRowItem140(ByVal rows As Object, ByVal index As Integer) As Object
            Return CType(rows, DataRowCollection).Item(index)
        End Function

        Friend Shared Function GetDataRowItem141(ByVal row As Object, ByVal index As Integer) As Object
            Return CType(row, DataRow).Item(index)
        End Function

        Friend Shared Function ConvertObjectToLong142(ByVal value As Object) As Long
            Return CLng(value)
        End Function

        Friend Shared Function EnumeratorMoveNext143(ByVal enumerator As Object) As Boolean
            Return CType(enumerator, IEnumerator).MoveNext
        End Function

        Friend Shared Sub DisposeObject144(ByVal target As Object)
            CType(target, IDisposable).Dispose()
        End Sub

        ''' <summary>
        ''' Math.Round on a Double rounds halves to the nearest even number, so 2.5 gives 2, 3.5
        ''' gives 4 and -2.5 gives -2. The result stays a Double, so a caller needing a Long or
        ''' Integer must still convert it.
        ''' </summary>
        Friend Shared Function RoundDouble145(ByVal value As Double) As Double
            Return Math.Round(value)
        End Function

        Friend Shared Function ConstantTrue146() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse147() As Boolean
            Return False
        End Function

        Friend Shared Function ConcatTwoItems148(ByVal first As Object, ByVal second As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String))
        End Function

        Friend Shared Function IntToText149(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatThreeItems150(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return (DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String))
        End Function

        Friend Shared Function GetBljValue151(ByVal target As Object, ByVal sql As Object) As Object
            Return CType(target, Database).GetDataTable(DirectCast(sql, String))
        End Function

        Friend Shared Function ConstantTrue152() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse153() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Each clock helper, including GetCurrentTime18 and GetCurrentTime158, reads the clock
        ''' anew, so values taken at different moments need not be equal.
        ''' </summary>
        Friend Shared Function GetCurrentTime154() As Date
            Return Now
        End Function

        ''' <summary>
        ''' String.Concat joins the elements in order with no separator and treats Nothing elements
        ''' as empty, so {"a", Nothing, "b"} gives "ab". The argument must be a String array, and a
        ''' Nothing array throws ArgumentNullException.
        ''' </summary>
        Friend Shared Function ConcatStringArray155(ByVal parts As Object) As Object
            Return String.Concat(CType(parts, String()))
        End Function

        Friend Shared Function ConstantTrue156() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse157() As Boolean
            Return False
        End Function

        Friend Shared Function GetCurrentTime158() As Date
            Return Now
        End Function

        Friend Shared Function ConcatStringArray159(ByVal parts As Object) As Object
            Return String.Concat(CType(parts, String()))
        End Function

        Friend Shared Function ConstantTrue160() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse161() As Boolean
            Return False
        End Function

        Friend Shared Function ConcatStringArray162(ByVal parts As Object) As Object
            Return String.Concat(CType(parts, String()))
        End Function

        Friend Shared Function ConstantTrue163() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse164() As Boolean
            Return False
        End Function

        Friend Shared Function ConcatStringArray165(ByVal parts As Object) As Object
            Return String.Concat(CType(parts, String()))
        End Function

        Friend Shared Function ConstantTrue166() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse167() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Last of the constant pairs. Like every other ConstantTrue and ConstantFalse helper here,
        ''' it returns the same literal on every call.
        ''' </summary>
        Friend Shared Function ConstantTrue168() As Boolean
            Return True
        End Function

        Friend Shared Function ConstantFalse169() As Boolean
            Return False
        End Function

    End Class
End Namespace
