' Supplies shared one-line routines that take loosely typed Object arguments, cast each with
' DirectCast to the exact type one operation needs, and forward to a single string, conversion,
' DataTable, settings or a.Database member. The row helpers form a sequence that must run in
' order: GetRows, then GetRowEnumerator, then MoveNextRow before every GetCurrentItem, and finally
' DisposeEnumerator, with GetCellValue, IsCellNull and the conversion helpers used on each row in
' between. The routines keep no state of their own; the only shared state they touch is the Visual
' Basic Err object through RecordError and ClearError, plus whatever the passed targets hold. Most
' carry NoInlining so each call stays a separate frame, while the ConstantTrue and ConstantFalse
' pairs do not. Many bodies appear several times under numbered names, and a behaviour change has
' to be made in every numbered twin by hand.
Imports System.Runtime.CompilerServices
Imports Microsoft.VisualBasic.CompilerServices
Imports App.Display
Imports App.Settings
Imports Catalog

Namespace App.Data2
Partial Friend Class CallSiteHelpers

    ''' <summary>
    ''' Each separator character ends a field, and two adjacent separators produce an empty element
    ''' between them, so "a,,b" split on a comma gives three elements "a", "", "b". A Nothing text
    ''' gets through the cast but throws NullReferenceException on Split. An empty or Nothing
    ''' separators array makes Split break on white space instead. The String() result is returned
    ''' as Object, so callers must cast it back.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function SplitText(ByVal text As Object, ByVal separators As Char()) As Object
        Return DirectCast(text, String).Split(separators)
    End Function

    ''' <summary>
    ''' CSng follows the Visual Basic conversion rules with the current culture's decimal separator.
    ''' Text that is not numeric throws InvalidCastException rather than FormatException.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ParseSingle(ByVal text As Object) As Single
        Return CSng(DirectCast(text, String))
    End Function

    ''' <summary>
    ''' Integer.Parse is stricter than the CInt-based ConvertToInt01. "12" gives 12, but "12.0" and
    ''' "&amp;H0C" throw FormatException, Nothing throws ArgumentNullException, and a value past
    ''' Integer.MaxValue throws OverflowException.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ParseInt2(ByVal text As Object) As Integer
        Return Integer.Parse(DirectCast(text, String))
    End Function

    ''' <summary>
    ''' Stores the exception in the Visual Basic Err object so that Err.Number and Err.Description
    ''' describe it afterwards. ClearError is the matching reset; until it runs, any later Err check
    ''' still sees this exception.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RecordError(ByVal ex As Object)
        ProjectData.SetProjectError(DirectCast(ex, Exception))
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ClearError()
        ' Resets Err to no error. It is meant to follow RecordError once the error has been
        ' handled.
        ProjectData.ClearProjectError()
    End Sub

    ''' <summary>
    ''' Return fixed Boolean values. Unlike the neighbouring helpers, the ConstantTrue and
    ''' ConstantFalse pairs have no NoInlining attribute, so the JIT may inline them into the
    ''' caller.
    ''' </summary>
    Friend Shared Function ConstantTrue01() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse01() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Passes the flag straight to blb on the a.Database target. A target of any other type fails
    ''' the DirectCast with InvalidCastException before blb runs.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyAutoFlush01(ByVal target As Object, ByVal value As Boolean)
        DirectCast(target, a.Database).blb(value)
    End Sub

    ''' <summary>
    ''' Forwards the text to bld. DirectCast performs no conversion, so value must already be a
    ''' String or Nothing; passing an Integer 5 throws InvalidCastException instead of becoming "5".
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyHeader01(ByVal target As Object, ByVal value As Object)
        DirectCast(target, a.Database).bld(DirectCast(value, String))
    End Sub

    ''' <summary>
    ''' Calls BuildQueryText on the given CallSiteHelpers instance with the DisplaySettings argument
    ''' and hands back its Integer result unchanged. Both casts must succeed, or
    ''' InvalidCastException is thrown before BuildQueryText is reached.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function LookupFieldIndex(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, CallSiteHelpers).BuildQueryText(DirectCast(value, DisplaySettings))
    End Function

    ''' <summary>
    ''' For an Integer, CStr yields its decimal digits, for example 42 gives "42". The result is
    ''' boxed as Object so it can feed the Join helpers directly.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText01(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' CInt parses the text as a number and rounds ties to the nearest even value, so "2.5" gives
    ''' 2, "3.5" gives 4 and "&amp;H1F" gives 31. Non-numeric text throws InvalidCastException, and
    ''' a Nothing text gives 0.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ConvertToInt01(ByVal text As Object) As Integer
        Return CInt(DirectCast(text, String))
    End Function

    ''' <summary>
    ''' Same fixed results as ConstantTrue01 and ConstantFalse01.
    ''' </summary>
    Friend Shared Function ConstantTrue02() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse02() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The &amp; operator treats a Nothing operand as an empty string, so joining "ab" with Nothing
    ''' gives "ab" instead of throwing. An operand that is not a String still fails the DirectCast.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinPair01(ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String)
    End Function

    ''' <summary>
    ''' Returns the Caption of a DisplaySettings target. WriteFieldText01 writes the same property,
    ''' so a read-modify-write of Caption goes through this pair.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadFieldText01(ByVal target As Object) As Object
        Return DirectCast(target, DisplaySettings).Caption
    End Function

    ''' <summary>
    ''' Concatenates left to right, so "A", "-", "B" gives "A-B". As in JoinPair01, a Nothing part
    ''' adds nothing.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinTriple01(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String)
    End Function

    ''' <summary>
    ''' Identical to IntAsText01. Each numbered twin is separate, so editing one leaves the others
    ''' unchanged.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText02(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Four-part form of the same concatenation: "a", "b", "c", "d" gives "abcd". Every argument
    ''' must be a String or Nothing.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinQuad01(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String)
    End Function

    ''' <summary>
    ''' Looks up through blg with a string key and returns its Integer as is. No range check happens
    ''' here, so any value blg returns, negative ones included, reaches the caller unchanged.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveIndex01(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, a.Database).blg(DirectCast(value, String))
    End Function

    Friend Shared Function ConstantTrue03() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse03() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText03(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Same body as JoinTriple01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinTriple02(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinPair02(ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String)
    End Function

    ''' <summary>
    ''' Hands a whole String() to blm. DirectCast needs a real String array, so an Object() holding
    ''' only strings still throws InvalidCastException, because array covariance does not run in
    ''' that direction.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveRecordCount01(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, a.Database).blm(DirectCast(value, String()))
    End Function

    Friend Shared Function ConstantTrue04() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse04() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same as ReadFieldText01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadFieldText02(ByVal target As Object) As Object
        Return DirectCast(target, DisplaySettings).Caption
    End Function

    ''' <summary>
    ''' Same as JoinQuad01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinQuad02(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText04(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinTriple03(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String)
    End Function

    ''' <summary>
    ''' Same body as ResolveIndex01, calling blg with the string key.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveIndex02(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, a.Database).blg(DirectCast(value, String))
    End Function

    Friend Shared Function ConstantTrue05() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse05() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinQuad03(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText05(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinTriple04(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String)
    End Function

    ''' <summary>
    ''' Same body as ResolveIndex01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveIndex03(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, a.Database).blg(DirectCast(value, String))
    End Function

    Friend Shared Function ConstantTrue06() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse06() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText06(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinPair03(ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String)
    End Function

    ''' <summary>
    ''' Unlike the ResolveIndex helpers, which return Integer, this returns blj's result untyped as
    ''' Object. The row helpers below require a DataTable as their input and throw
    ''' InvalidCastException for anything else.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveField01(ByVal target As Object, ByVal value As Object) As Object
        Return DirectCast(target, a.Database).blj(DirectCast(value, String))
    End Function

    ''' <summary>
    ''' Returns the table's live Rows collection rather than a snapshot, so rows added or removed
    ''' later are visible through it.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRows01(ByVal table As Object) As Object
        Return DirectCast(table, DataTable).Rows
    End Function

    ''' <summary>
    ''' Starts the row loop. The enumerator sits before the first row, so MoveNextRow01 must return
    ''' True before GetCurrentItem01 is read. Changing the Rows collection during the loop
    ''' invalidates the enumerator.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowEnumerator01(ByVal rows As Object) As Object
        Return DirectCast(rows, DataRowCollection).GetEnumerator()
    End Function

    ''' <summary>
    ''' Returns the current row as Object. Current is not valid before the first MoveNext or after a
    ''' MoveNext that returned False.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCurrentItem01(ByVal enumerator As Object) As Object
        Return DirectCast(enumerator, IEnumerator).Current
    End Function

    ''' <summary>
    ''' Indexes by column name. A name not in the table throws ArgumentException, and an empty cell
    ''' comes back as DBNull.Value rather than Nothing, which the CInt and CStr helpers then reject.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCellValue01(ByVal row As Object, ByVal column As Object) As Object
        Return DirectCast(row, DataRow).Item(DirectCast(column, String))
    End Function

    ''' <summary>
    ''' CInt on a boxed value: a Double 2.5 rounds to 2, a numeric string converts as in
    ''' ConvertToInt01, Nothing gives 0, and DBNull.Value throws InvalidCastException. Null cells
    ''' therefore have to be screened before this call.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ToIntValue01(ByVal value As Object) As Integer
        Return CInt(value)
    End Function

    ''' <summary>
    ''' Sets Caption. The value must already be a String or Nothing, so a raw cell value has to pass
    ''' through ObjectAsText01 before it comes here.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub WriteFieldText01(ByVal target As Object, ByVal value As Object)
        DirectCast(target, DisplaySettings).Caption = DirectCast(value, String)
    End Sub

    ''' <summary>
    ''' CStr on an Object returns Nothing for Nothing and the text form for numbers. It throws
    ''' InvalidCastException for DBNull.Value.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ObjectAsText01(ByVal value As Object) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Advances to the next row and returns False once past the last one. For an empty table the
    ''' first call returns False, so the loop body never runs.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function MoveNextRow01(ByVal enumerator As Object) As Boolean
        Return DirectCast(enumerator, IEnumerator).MoveNext()
    End Function

    ''' <summary>
    ''' Ends the loop by disposing the enumerator. It is called once after the last MoveNextRow01,
    ''' and the enumerator must not be used afterwards. The DirectCast requires the enumerator to
    ''' implement IDisposable.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub DisposeEnumerator01(ByVal enumerator As Object)
        DirectCast(enumerator, IDisposable).Dispose()
    End Sub

    Friend Shared Function ConstantTrue07() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse07() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same forwarding to blb as ApplyAutoFlush01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyAutoFlush02(ByVal target As Object, ByVal value As Boolean)
        DirectCast(target, a.Database).blb(value)
    End Sub

    ''' <summary>
    ''' Same forwarding to bld as ApplyHeader01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyHeader02(ByVal target As Object, ByVal value As Object)
        DirectCast(target, a.Database).bld(DirectCast(value, String))
    End Sub

    ''' <summary>
    ''' Forwards an Integer id and a String name to FindSubject on the CallSiteHelpers instance and
    ''' returns its result untyped. The name may be Nothing as far as the cast is concerned.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadFieldAt01(ByVal target As Object, ByVal id As Integer, ByVal name As Object) As Object
        Return DirectCast(target, CallSiteHelpers).FindSubject(id, DirectCast(name, String))
    End Function

    Friend Shared Function ConstantTrue08() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse08() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText07(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' String.Concat joins all elements with no separator and treats Nothing elements as empty, so
    ''' {"a", Nothing, "b"} gives "ab". A Nothing array itself throws ArgumentNullException.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinArray01(ByVal parts As Object) As Object
        Return String.Concat(DirectCast(parts, String()))
    End Function

    ''' <summary>
    ''' Same as ResolveField01, returning blj's result as Object.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveField02(ByVal target As Object, ByVal value As Object) As Object
        Return DirectCast(target, a.Database).blj(DirectCast(value, String))
    End Function

    ''' <summary>
    ''' Second row sequence; it follows the same order as GetRows01 through DisposeEnumerator01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRows02(ByVal table As Object) As Object
        Return DirectCast(table, DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowEnumerator02(ByVal rows As Object) As Object
        Return DirectCast(rows, DataRowCollection).GetEnumerator()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCurrentItem02(ByVal enumerator As Object) As Object
        Return DirectCast(enumerator, IEnumerator).Current
    End Function

    ''' <summary>
    ''' Count reflects the rows present at the moment of the call. Read before a loop, it equals the
    ''' number of MoveNextRow02 calls that will return True, provided the collection is not changed
    ''' in between.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowCount01(ByVal rows As Object) As Integer
        Return DirectCast(rows, DataRowCollection).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCellValue02(ByVal row As Object, ByVal column As Object) As Object
        Return DirectCast(row, DataRow).Item(DirectCast(column, String))
    End Function

    ''' <summary>
    ''' String.Compare uses the current culture. "abc" against "ABC" gives 0 when ignoreCase is True
    ''' and a non-zero value when it is False. Nothing sorts before any string, and two Nothing
    ''' values compare equal.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CompareText01(ByVal first As Object, ByVal second As Object, ByVal ignoreCase As Boolean) As Integer
        Return String.Compare(DirectCast(first, String), DirectCast(second, String), ignoreCase)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ToIntValue02(ByVal value As Object) As Integer
        Return CInt(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub WriteFieldText02(ByVal target As Object, ByVal value As Object)
        DirectCast(target, DisplaySettings).Caption = DirectCast(value, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ObjectAsText02(ByVal value As Object) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Same as MoveNextRow01; returns False at the end of the rows.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function MoveNextRow02(ByVal enumerator As Object) As Boolean
        Return DirectCast(enumerator, IEnumerator).MoveNext()
    End Function

    ''' <summary>
    ''' Same as DisposeEnumerator01; call it once, after the loop finishes.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub DisposeEnumerator02(ByVal enumerator As Object)
        DirectCast(enumerator, IDisposable).Dispose()
    End Sub

    Friend Shared Function ConstantTrue09() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse09() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText08(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinPair04(ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String)
    End Function

    ''' <summary>
    ''' Looks up through blk with a string key and returns its Integer. The ResolveColumn helpers
    ''' differ from the ResolveIndex ones only in calling blk instead of blg.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveColumn01(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, a.Database).blk(DirectCast(value, String))
    End Function

    Friend Shared Function ConstantTrue10() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse10() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveColumn02(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, a.Database).blk(DirectCast(value, String))
    End Function

    Friend Shared Function ConstantTrue11() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse11() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same forwarding to blb as ApplyAutoFlush01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyAutoFlush03(ByVal target As Object, ByVal value As Boolean)
        DirectCast(target, a.Database).blb(value)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyHeader03(ByVal target As Object, ByVal value As Object)
        DirectCast(target, a.Database).bld(DirectCast(value, String))
    End Sub

    ''' <summary>
    ''' Calls AddLesson on the CallSiteHelpers instance with a LabelSettings argument and returns
    ''' the Integer that AddLesson produces.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveRowField(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, CallSiteHelpers).AddLesson(DirectCast(value, LabelSettings))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText09(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Same rules as ConvertToInt01, with ties rounding to even and Nothing giving 0.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ConvertToInt02(ByVal text As Object) As Integer
        Return CInt(DirectCast(text, String))
    End Function

    Friend Shared Function ConstantTrue12() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse12() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reads the label through GetLabel on the LabelSettings target. SetSourceName01 is the
    ''' matching writer through SetLabel.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadRowValue01(ByVal target As Object) As Object
        Return DirectCast(target, LabelSettings).GetLabel()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinTriple05(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText10(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Same body as ResolveIndex01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveIndex04(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, a.Database).blg(DirectCast(value, String))
    End Function

    Friend Shared Function ConstantTrue13() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse13() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText11(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinPair05(ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String)
    End Function

    ''' <summary>
    ''' Same as ResolveRecordCount01; needs a true String() argument.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveRecordCount02(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, a.Database).blm(DirectCast(value, String()))
    End Function

    Friend Shared Function ConstantTrue14() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse14() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same as ReadRowValue01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadRowValue02(ByVal target As Object) As Object
        Return DirectCast(target, LabelSettings).GetLabel()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinQuad04(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String) & DirectCast(fourth, String)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText12(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinTriple06(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveIndex05(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, a.Database).blg(DirectCast(value, String))
    End Function

    Friend Shared Function ConstantTrue15() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse15() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same forwarding to blb as ApplyAutoFlush01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyAutoFlush04(ByVal target As Object, ByVal value As Boolean)
        DirectCast(target, a.Database).blb(value)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyHeader04(ByVal target As Object, ByVal value As Object)
        DirectCast(target, a.Database).bld(DirectCast(value, String))
    End Sub

    ''' <summary>
    ''' Same shape as ReadFieldAt01, but forwards the id and name to LoadLesson.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadFieldAt02(ByVal target As Object, ByVal id As Integer, ByVal name As Object) As Object
        Return DirectCast(target, CallSiteHelpers).LoadLesson(id, DirectCast(name, String))
    End Function

    Friend Shared Function ConstantTrue16() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse16() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText13(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Same as JoinArray01; Nothing elements count as empty.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinArray02(ByVal parts As Object) As Object
        Return String.Concat(DirectCast(parts, String()))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveField03(ByVal target As Object, ByVal value As Object) As Object
        Return DirectCast(target, a.Database).blj(DirectCast(value, String))
    End Function

    ''' <summary>
    ''' Third row sequence; it follows the same order as GetRows01 through DisposeEnumerator01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRows03(ByVal table As Object) As Object
        Return DirectCast(table, DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowEnumerator03(ByVal rows As Object) As Object
        Return DirectCast(rows, DataRowCollection).GetEnumerator()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCurrentItem03(ByVal enumerator As Object) As Object
        Return DirectCast(enumerator, IEnumerator).Current
    End Function

    ''' <summary>
    ''' Same as GetRowCount01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowCount02(ByVal rows As Object) As Integer
        Return DirectCast(rows, DataRowCollection).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCellValue03(ByVal row As Object, ByVal column As Object) As Object
        Return DirectCast(row, DataRow).Item(DirectCast(column, String))
    End Function

    ''' <summary>
    ''' Same culture-sensitive comparison as CompareText01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CompareText02(ByVal first As Object, ByVal second As Object, ByVal ignoreCase As Boolean) As Integer
        Return String.Compare(DirectCast(first, String), DirectCast(second, String), ignoreCase)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ToIntValue03(ByVal value As Object) As Integer
        Return CInt(value)
    End Function

    ''' <summary>
    ''' Passes the text to SetLabel. As with WriteFieldText01, a raw cell value must be converted to
    ''' String first.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetSourceName01(ByVal target As Object, ByVal value As Object)
        DirectCast(target, LabelSettings).SetLabel(DirectCast(value, String))
    End Sub

    ''' <summary>
    ''' True when the named cell holds DBNull.Value. Checking this before ToIntValue03 or
    ''' ObjectAsText03 avoids their InvalidCastException on null cells. An unknown column name
    ''' throws ArgumentException here as well.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IsCellNull01(ByVal row As Object, ByVal column As Object) As Boolean
        Return DirectCast(row, DataRow).IsNull(DirectCast(column, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ObjectAsText03(ByVal value As Object) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Trim removes only leading and trailing white space, so "  a b  " becomes "a b". A Nothing
    ''' text throws NullReferenceException once past the cast.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function TrimText01(ByVal text As Object) As Object
        Return DirectCast(text, String).Trim()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function MoveNextRow03(ByVal enumerator As Object) As Boolean
        Return DirectCast(enumerator, IEnumerator).MoveNext()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub DisposeEnumerator03(ByVal enumerator As Object)
        DirectCast(enumerator, IDisposable).Dispose()
    End Sub

    Friend Shared Function ConstantTrue17() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse17() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText14(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinPair06(ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String)
    End Function

    ''' <summary>
    ''' Same body as ResolveColumn01, calling blk.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveColumn03(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, a.Database).blk(DirectCast(value, String))
    End Function

    Friend Shared Function ConstantTrue18() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse18() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveColumn04(ByVal target As Object, ByVal value As Object) As Integer
        Return DirectCast(target, a.Database).blk(DirectCast(value, String))
    End Function

    Friend Shared Function ConstantTrue19() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse19() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same as GetCellValue01; null cells return DBNull.Value.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCellValue04(ByVal row As Object, ByVal column As Object) As Object
        Return DirectCast(row, DataRow).Item(DirectCast(column, String))
    End Function

    ''' <summary>
    ''' CLng rounds ties to even like CInt, so 2.5 gives 2, but accepts values up to Long.MaxValue.
    ''' Values past Integer.MaxValue overflow the Integer helpers but fit here.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ConvertToLong(ByVal value As Object) As Long
        Return CLng(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ConvertToInt03(ByVal text As Object) As Integer
        Return CInt(DirectCast(text, String))
    End Function

    ''' <summary>
    ''' CDate reads the text using the current culture's day and month order, so the same digits can
    ''' give different days under different cultures. Unparsable text throws InvalidCastException.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ConvertToDate(ByVal text As Object) As Date
        Return CDate(DirectCast(text, String))
    End Function

    ''' <summary>
    ''' CBool treats a non-zero number as True and zero as False, accepts "True" and "False" in any
    ''' letter case, and converts numeric text such as "1" by its value. Other text and DBNull.Value
    ''' throw InvalidCastException.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ConvertToBool(ByVal value As Object) As Boolean
        Return CBool(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ToIntValue04(ByVal value As Object) As Integer
        Return CInt(value)
    End Function

    ''' <summary>
    ''' Same null test as IsCellNull01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IsCellNull02(ByVal row As Object, ByVal column As Object) As Boolean
        Return DirectCast(row, DataRow).IsNull(DirectCast(column, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ObjectAsText04(ByVal value As Object) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Forwards the Integer to Offset on the UserSettings target. MoveRowTo01 forwards to Length
    ''' instead, and neither helper checks the value's range.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub MoveRowBy01(ByVal target As Object, ByVal value As Integer)
        DirectCast(target, UserSettings).Offset(value)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub MoveRowTo01(ByVal target As Object, ByVal value As Integer)
        DirectCast(target, UserSettings).Length(value)
    End Sub

    ''' <summary>
    ''' Same as TrimText01; a Nothing text throws NullReferenceException.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function TrimText02(ByVal text As Object) As Object
        Return DirectCast(text, String).Trim()
    End Function

    Friend Shared Function ConstantTrue20() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse20() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText15(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function JoinPair07(ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveField04(ByVal target As Object, ByVal value As Object) As Object
        Return DirectCast(target, a.Database).blj(DirectCast(value, String))
    End Function

    ''' <summary>
    ''' Fourth row sequence; it follows the same order as GetRows01 through DisposeEnumerator01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRows04(ByVal table As Object) As Object
        Return DirectCast(table, DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowEnumerator04(ByVal rows As Object) As Object
        Return DirectCast(rows, DataRowCollection).GetEnumerator()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCurrentItem04(ByVal enumerator As Object) As Object
        Return DirectCast(enumerator, IEnumerator).Current
    End Function

    ''' <summary>
    ''' Hands one DataRow to MapItem on the CallSiteHelpers instance and returns the mapped result.
    ''' The row can come straight from GetCurrentItem04, whose Current is a DataRow when it
    ''' enumerates a DataRowCollection.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadRowRecord01(ByVal target As Object, ByVal row As Object) As Object
        Return DirectCast(target, CallSiteHelpers).MapItem(DirectCast(row, DataRow))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function MoveNextRow04(ByVal enumerator As Object) As Boolean
        Return DirectCast(enumerator, IEnumerator).MoveNext()
    End Function

    ''' <summary>
    ''' Same as DisposeEnumerator01; it closes the GetRows04 loop.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub DisposeEnumerator04(ByVal enumerator As Object)
        DirectCast(enumerator, IDisposable).Dispose()
    End Sub

    Friend Shared Function ConstantTrue21() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse21() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same forwarding to blb as ApplyAutoFlush01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyAutoFlush05(ByVal target As Object, ByVal value As Boolean)
        DirectCast(target, a.Database).blb(value)
    End Sub

    ''' <summary>
    ''' Same forwarding to bld as ApplyHeader01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyHeader05(ByVal target As Object, ByVal value As Object)
        DirectCast(target, a.Database).bld(DirectCast(value, String))
    End Sub

    ''' <summary>
    ''' Forwards to FindItem. ReadFieldAt01, ReadFieldAt02 and this helper all take the id before
    ''' the name.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadFieldAt03(ByVal target As Object, ByVal id As Integer, ByVal name As Object) As Object
        Return DirectCast(target, CallSiteHelpers).FindItem(id, DirectCast(name, String))
    End Function

    Friend Shared Function ConstantTrue22() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse22() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same as IntAsText01.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function IntAsText16(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

End Class
End Namespace
