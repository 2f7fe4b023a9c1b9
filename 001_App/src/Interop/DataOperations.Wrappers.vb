' Static forwarding helpers: each takes its target as Object, casts it with CType or DirectCast to
' one concrete type, and makes a single call on it, so callers can hold card lists, strings,
' dialogs, data tables, repositories and licence stores untyped. The class keeps no fields of its
' own; the shared state touched is the Visual Basic Err object through ProjectData, and the values
' passed to Licensing.ProductConfig's setters. A cast to the wrong type throws
' InvalidCastException, and where a member is then called on the target, a Nothing target passes
' the cast and fails with NullReferenceException. Many helpers are exact duplicates under
' different names, so changing one leaves its twins unchanged.
Namespace Interop
Partial Friend Class DataOperations


    ''' <summary>
    ''' Stores the exception in the Visual Basic Err object, the same state a Catch block fills; it
    ''' stays there until one of the ClearProjectError helpers runs, so each set needs a matching
    ''' clear.
    ''' </summary>
    Friend Shared Sub RecordProjectError(ByVal value As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(CType(value, System.Exception))
    End Sub

    ''' <summary>
    ''' Clears the Err object; without this, Err.Number and Err.Description keep reporting the last
    ''' recorded exception.
    ''' </summary>
    Friend Shared Sub ClearProjectErrorState()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    ''' <summary>
    ''' The cast fixes the value type to Domain.Card, so a SortedList with any other value type
    ''' throws InvalidCastException instead of returning a count.
    ''' </summary>
    Friend Shared Function GetEntryCount(ByVal value As Object) As Integer
        Dim entries = CType(value, SortedList(Of String, Domain.Card))
        Return entries.Count
    End Function


    ''' <summary>
    ''' CStr turns the Long into its decimal digits, e.g. 1234 gives "1234", and the string comes
    ''' back boxed as Object.
    ''' </summary>
    Friend Shared Function LongToText(ByVal value As Long) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Advances a non-generic enumerator; it returns False once it has moved past the last element,
    ''' after which Current is no longer valid.
    ''' </summary>
    Friend Shared Function AdvanceEnumerator(ByVal value As Object) As Boolean
        Return CType(value, System.Collections.IEnumerator).MoveNext()
    End Function

    ''' <summary>
    ''' Disposes through the IDisposable interface, so any type implementing it is accepted; what a
    ''' second call does depends on that type's Dispose.
    ''' </summary>
    Friend Shared Sub DisposeObject2(ByVal value As Object)
        CType(value, IDisposable).Dispose()
    End Sub

    ''' <summary>
    ''' Empties the list in place, so every other reference to the same SortedList also sees zero
    ''' entries afterwards.
    ''' </summary>
    Friend Shared Sub ClearEntries(ByVal value As Object)
        Dim entries = CType(value, SortedList(Of String, Domain.Card))
        entries.Clear()
    End Sub

    ''' <summary>
    ''' Reseeds the Visual Basic Rnd generator from the system timer; it has no effect on
    ''' System.Random instances such as the one NextRandomInRange uses.
    ''' </summary>
    Friend Shared Sub RandomizeSeed()
        Randomize()
    End Sub

    ''' <summary>
    ''' maxValue is exclusive: bounds of 1 and 7 give 1 to 6, equal bounds return minValue, and
    ''' minValue greater than maxValue throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend Shared Function NextRandomInRange(ByVal value As Object, ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
        Dim generator = CType(value, Random)
        Return generator.Next(minValue, maxValue)
    End Function

    ''' <summary>
    ''' Constant result with no side effects; every numbered AlwaysTrue and AlwaysFalse below
    ''' behaves the same way.
    ''' </summary>
    Friend Shared Function AlwaysTrue() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Casts both arguments to Domain.Card and returns SaveLearningResult's Integer unchanged,
    ''' passing first and second in the order given.
    ''' </summary>
    Friend Shared Function SaveCardResult(ByVal value As Object, ByVal first As Object, ByVal second As Object) As Integer
        Dim operations = CType(value, DataOperations)
        Return operations.SaveLearningResult(CType(first, Domain.Card), CType(second, Domain.Card))
    End Function

    Friend Shared Sub ReportProjectError(ByVal value As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(CType(value, System.Exception))
    End Sub

    ''' <summary>
    ''' Passes value through untyped as the first argument of ErrorReporter.LogError and casts only
    ''' the second argument to Exception.
    ''' </summary>
    Friend Shared Sub LogExceptionTo(ByVal value As Object, ByVal first As Object)
        ErrorHandling2.ErrorReporter.LogError(value, CType(first, Exception))

    End Sub

    Friend Shared Sub ResetProjectError()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    ''' <summary>
    ''' Returns Strings2.phk's result as Object; callers must cast it themselves.
    ''' </summary>
    Friend Shared Function GetCurrentSession() As Object
        Return App.Resources.Strings2.phk()
    End Function

    ''' <summary>
    ''' Like LogExceptionTo with an extra String; DirectCast needs a real String or Nothing there,
    ''' so a boxed number throws InvalidCastException.
    ''' </summary>
    Friend Shared Sub LogExceptionWithContext(ByVal value As Object, ByVal first As Object, ByVal second As Object)
        ErrorHandling2.ErrorReporter.LogError(value, CType(first, Exception), DirectCast(second, String))

    End Sub

    Friend Shared Function SaveCardCounts(ByVal value As Object, ByVal first As Object) As Integer
        Dim operations = CType(value, DataOperations)
        Return operations.SaveRepetitionCounts(CType(first, Domain.Card))
    End Function

    Friend Shared Function GetCurrentContext() As Object
        Return App.Resources.Strings2.phb()
    End Function

    ''' <summary>
    ''' The index follows sorted key order, not insertion order, and later entries shift down by
    ''' one, so a forward loop that removes by increasing index skips an entry; an out-of-range
    ''' index throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend Shared Sub RemoveEntryAt(ByVal value As Object, ByVal index As Integer)
        Dim entries = CType(value, SortedList(Of String, Domain.Card))
        entries.RemoveAt(index)
    End Sub

    Friend Shared Function LongToString(ByVal value As Long) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Forces a full collection; WaitForFinalizers2 must run after it so that the finalizers this
    ''' collection queued have finished before the caller continues.
    ''' </summary>
    Friend Shared Sub CollectGarbage2()
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Blocks the calling thread until the finalizer queue is empty.
    ''' </summary>
    Friend Shared Sub WaitForFinalizers2()
        GC.WaitForPendingFinalizers()
    End Sub

    Friend Shared Function GetEntryTotal(ByVal value As Object) As Integer
        Dim entries = CType(value, SortedList(Of String, Domain.Card))
        Return entries.Count
    End Function

    Friend Shared Function MoveEnumeratorNext(ByVal value As Object) As Boolean
        Return CType(value, System.Collections.IEnumerator).MoveNext()
    End Function

    Friend Shared Sub DisposeResource(ByVal value As Object)
        CType(value, IDisposable).Dispose()
    End Sub

    Friend Shared Function AlwaysTrue2() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse2() As Boolean
        Return False
    End Function

    Friend Shared Function CountEntries(ByVal value As Object) As Integer
        Dim entries = CType(value, SortedList(Of String, Domain.Card))
        Return entries.Count
    End Function

    Friend Shared Sub DeleteEntryAt(ByVal value As Object, ByVal index As Integer)
        Dim entries = CType(value, SortedList(Of String, Domain.Card))
        entries.RemoveAt(index)
    End Sub

    Friend Shared Function AlwaysTrue3() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse3() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns the Subject's Caption boxed as Object.
    ''' </summary>
    Friend Shared Function GetEqualityValue(ByVal value As Object) As Object
        Dim subject = CType(value, Queries.Subject)
        Return subject.Caption
    End Function

    ''' <summary>
    ''' The Visual Basic &amp; treats a Nothing operand as empty text, so "ab" joined with Nothing
    ''' gives "ab"; a non-String operand throws from DirectCast.
    ''' </summary>
    Friend Shared Function ConcatText(ByVal value As Object, ByVal first As Object) As Object
        Return DirectCast(value, String) & DirectCast(first, String)
    End Function

    Friend Shared Function GetItemKeyValue(ByVal value As Object) As Object
        Dim options = CType(value, App.Settings.AppOptions)
        Return options.GetLabel()
    End Function

    Friend Shared Function AlwaysTrue4() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse4() As Boolean
        Return False
    End Function

    Friend Shared Function CountSortedEntries(ByVal value As Object) As Integer
        Dim entries = CType(value, SortedList(Of String, Domain.Card))
        Return entries.Count
    End Function

    Friend Shared Function LongToDisplayText(ByVal value As Long) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' textCompare True selects CompareMethod.Text, which ignores case under the current culture;
    ''' False selects Binary, which compares character codes. For "a" against "A", Text gives 0 and
    ''' Binary gives 1; results are -1, 0 or 1, and Nothing compares as empty text.
    ''' </summary>
    Friend Shared Function CompareTextOrdinal(ByVal value As Object, ByVal first As Object, ByVal textCompare As Boolean) As Integer
        Return StrComp(DirectCast(value, String), DirectCast(first, String), If(textCompare, CompareMethod.Text, CompareMethod.Binary))
    End Function

    ''' <summary>
    ''' IIf is an ordinary function, so first and second have both been evaluated before the choice
    ''' is made; the chosen one comes back as Object.
    ''' </summary>
    Friend Shared Function ChooseByCondition(ByVal condition As Boolean, ByVal first As Object, ByVal second As Object) As Object
        Return IIf(condition, first, second)
    End Function

    ''' <summary>
    ''' CInt rounds halves to even, so 2.5 gives 2 and 3.5 gives 4; Nothing gives 0, numeric strings
    ''' are parsed, and values outside the Integer range throw OverflowException.
    ''' </summary>
    Friend Shared Function ToIntegerValue(ByVal value As Object) As Integer
        Return CInt(value)
    End Function

    Friend Shared Function StepEnumerator(ByVal value As Object) As Boolean
        Return CType(value, System.Collections.IEnumerator).MoveNext()
    End Function

    Friend Shared Sub ReleaseResource(ByVal value As Object)
        CType(value, IDisposable).Dispose()
    End Sub

    ''' <summary>
    ''' Counts only the outer groups, not the cards inside them: two groups of ten cards each give
    ''' 2.
    ''' </summary>
    Friend Shared Function CountNestedEntries(ByVal value As Object) As Integer
        Dim groups = CType(value, SortedList(Of String, SortedList(Of String, Domain.Card)))
        Return groups.Count
    End Function

    Friend Shared Sub FlagProjectError(ByVal value As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(CType(value, System.Exception))
    End Sub

    Friend Shared Sub ClearFlaggedError()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Function AlwaysTrue5() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse5() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' True when any table has added, modified or deleted rows since the last AcceptChanges.
    ''' </summary>
    Friend Shared Function HasPendingChanges(ByVal value As Object) As Boolean
        Dim data = CType(value, DataSet)
        Return data.HasChanges()
    End Function

    ''' <summary>
    ''' Returns ErrorReporter.GetAppDirectory's result as Object.
    ''' </summary>
    Friend Shared Function GetLastState() As Object
        Return ErrorHandling2.ErrorReporter.GetAppDirectory()

    End Function

    Friend Shared Function ConcatThreeText(ByVal value As Object, ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(value, String) & DirectCast(first, String) & DirectCast(second, String)
    End Function

    ''' <summary>
    ''' first is a file path; WriteXml writes the DataSet's current rows without a schema and
    ''' replaces any existing file at that path.
    ''' </summary>
    Friend Shared Sub WriteDataSetXml(ByVal value As Object, ByVal first As Object)
        Dim data = CType(value, DataSet)
        data.WriteXml(DirectCast(first, String))
    End Sub

    ''' <summary>
    ''' Calls ReadConfiguration on the given instance and returns nothing to the caller.
    ''' </summary>
    Friend Shared Sub CompleteOperation(ByVal value As Object)
        Dim operations = CType(value, DataOperations)
        operations.ReadConfiguration()
    End Sub

    Friend Shared Function AlwaysTrue6() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse6() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The search begins at startIndex, but the result still counts from the start of the string,
    ''' so "abcabc" searched for "c" from 3 gives 5; -1 means not found, and a startIndex past the
    ''' length throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend Shared Function FindTextFrom(ByVal value As Object, ByVal first As Object, ByVal startIndex As Integer) As Integer
        Dim text = DirectCast(value, String)
        Return text.IndexOf(DirectCast(first, String), startIndex)
    End Function

    ''' <summary>
    ''' Only count characters from startIndex are searched, so "abcabc" searched for "c" from 0 with
    ''' count 2 gives -1, because index 2 lies outside that window.
    ''' </summary>
    Friend Shared Function FindTextInRange(ByVal value As Object, ByVal first As Object, ByVal startIndex As Integer, ByVal count As Integer) As Integer
        Dim text = DirectCast(value, String)
        Return text.IndexOf(DirectCast(first, String), startIndex, count)
    End Function

    ''' <summary>
    ''' Returns a new string and leaves the input unchanged: "abcdef" with startIndex 1 and count 2
    ''' gives "adef". A range that runs past the end throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend Shared Function RemoveTextRange(ByVal value As Object, ByVal startIndex As Integer, ByVal count As Integer) As Object
        Dim text = DirectCast(value, String)
        Return text.Remove(startIndex, count)
    End Function

    ''' <summary>
    ''' Places first before the character at startIndex in a new string: "abc" at 1 with "X" gives
    ''' "aXbc".
    ''' </summary>
    Friend Shared Function InsertTextAt(ByVal value As Object, ByVal startIndex As Integer, ByVal first As Object) As Object
        Dim text = DirectCast(value, String)
        Return text.Insert(startIndex, DirectCast(first, String))
    End Function

    Friend Shared Sub RecordPendingError(ByVal value As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(CType(value, System.Exception))
    End Sub

    Friend Shared Sub ClearPendingError()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Function AlwaysTrue7() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse7() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Append returns the same builder instance, so the result can be chained or ignored; a Nothing
    ''' string appends nothing.
    ''' </summary>
    Friend Shared Function AppendToBuilder(ByVal value As Object, ByVal first As Object) As Object
        Dim builder = CType(value, System.Text.StringBuilder)
        Return builder.Append(DirectCast(first, String))
    End Function

    Friend Shared Function BuilderToText(ByVal value As Object) As Object
        Dim builder = CType(value, System.Text.StringBuilder)
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Filter takes label and pattern pairs separated by "|", e.g. "Text files|*.txt|All
    ''' files|*.*"; a malformed string throws ArgumentException.
    ''' </summary>
    Friend Shared Sub SetDialogFilter(ByVal value As Object, ByVal first As Object)
        Dim dialog = CType(value, FileDialog)
        dialog.Filter = DirectCast(first, String)
    End Sub

    ''' <summary>
    ''' FilterIndex is 1-based, so 1 selects the first label and pattern pair of the Filter.
    ''' </summary>
    Friend Shared Sub SetDialogFilterIndex(ByVal value As Object, ByVal index As Integer)
        Dim dialog = CType(value, FileDialog)
        dialog.FilterIndex = index
    End Sub

    ''' <summary>
    ''' The cast is to CommonDialog, so dialogs other than FileDialog are accepted too; the call is
    ''' modal and blocks until the user closes the dialog.
    ''' </summary>
    Friend Shared Function ShowDialogResult(ByVal value As Object) As System.Windows.Forms.DialogResult
        Dim dialog = CType(value, CommonDialog)
        Return dialog.ShowDialog()
    End Function

    ''' <summary>
    ''' FileName only holds the user's choice after ShowDialogResult has returned OK.
    ''' </summary>
    Friend Shared Function GetDialogFileName(ByVal value As Object) As Object
        Dim dialog = CType(value, FileDialog)
        Return dialog.FileName
    End Function

    Friend Shared Function TrimText(ByVal value As Object) As Object
        Dim text = DirectCast(value, String)
        Return text.Trim()
    End Function

    ''' <summary>
    ''' File.Exists returns False instead of throwing for Nothing, an invalid path, a directory
    ''' path, or a file the process lacks permission to see.
    ''' </summary>
    Friend Shared Function FileExists(ByVal value As Object) As Boolean
        Return System.IO.File.Exists(DirectCast(value, String))
    End Function

    Friend Shared Sub DisposeStream(ByVal value As Object)
        Dim resource = CType(value, IDisposable)
        resource.Dispose()
    End Sub

    Friend Shared Function AlwaysTrue8() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse8() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns the table's live DataRowCollection, not a copy, so rows added to the table later
    ''' also appear in it.
    ''' </summary>
    Friend Shared Function GetTableRows(ByVal value As Object) As Object
        Dim table = CType(value, DataTable)
        Return table.Rows
    End Function

    Friend Shared Function CountRows(ByVal value As Object) As Integer
        Dim rows = CType(value, DataRowCollection)
        Return rows.Count
    End Function

    ''' <summary>
    ''' Zero-based; an index at or beyond CountRows throws IndexOutOfRangeException.
    ''' </summary>
    Friend Shared Function GetRowAt(ByVal value As Object, ByVal index As Integer) As Object
        Dim rows = CType(value, DataRowCollection)
        Return rows(index)
    End Function

    ''' <summary>
    ''' Looks the column up by name: a missing column throws ArgumentException, and a database null
    ''' comes back as DBNull.Value rather than Nothing.
    ''' </summary>
    Friend Shared Function GetRowField(ByVal value As Object, ByVal first As Object) As Object
        Dim row = CType(value, DataRow)
        Return row(DirectCast(first, String))
    End Function

    ''' <summary>
    ''' Same body as CompareTextOrdinal: textCompare True ignores case, and False compares character
    ''' codes.
    ''' </summary>
    Friend Shared Function CompareTextWithCase(ByVal value As Object, ByVal first As Object, ByVal textCompare As Boolean) As Integer
        Return StrComp(DirectCast(value, String), DirectCast(first, String), If(textCompare, CompareMethod.Text, CompareMethod.Binary))

    End Function

    ''' <summary>
    ''' CBool gives False for Nothing and for zero, True for any other number, and parses "True" or
    ''' "False"; other strings throw InvalidCastException.
    ''' </summary>
    Friend Shared Function ToBooleanValue(ByVal value As Object) As Boolean
        Return CBool(value)
    End Function

    ''' <summary>
    ''' Returns GetSettingsTable's result as Object.
    ''' </summary>
    Friend Shared Function GetLocalState(ByVal value As Object) As Object
        Dim operations = CType(value, DataOperations)
        Return operations.GetSettingsTable()
    End Function

    Friend Shared Function FindTextPosition(ByVal value As Object, ByVal first As Object) As Integer
        Dim text = DirectCast(value, String)
        Return text.IndexOf(DirectCast(first, String))
    End Function

    ''' <summary>
    ''' Empty fields are kept, so "a,,b" split on a comma gives three items with an empty one in the
    ''' middle; a Nothing or empty separator array splits on white space.
    ''' </summary>
    Friend Shared Function SplitText(ByVal value As Object, ByVal separators As Char()) As Object
        Dim text = DirectCast(value, String)
        Return text.Split(separators)
    End Function

    Friend Shared Function TrimWhitespace(ByVal value As Object) As Object
        Dim text = DirectCast(value, String)
        Return text.Trim()
    End Function

    ''' <summary>
    ''' CInt parses the string under the current culture and rounds halves to even, so "2.5" gives
    ''' 2; Nothing gives 0, and non-numeric text throws InvalidCastException.
    ''' </summary>
    Friend Shared Function ParseIntegerText(ByVal value As Object) As Integer
        Return CInt(DirectCast(value, String))
    End Function

    ''' <summary>
    ''' Same conversion as ToIntegerValue; the zero comes only from a Nothing input.
    ''' </summary>
    Friend Shared Function ToIntegerOrZero(ByVal value As Object) As Integer
        Return CInt(value)
    End Function

    Friend Shared Sub NoteProjectError(ByVal value As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(CType(value, System.Exception))
    End Sub

    Friend Shared Sub ForgetProjectError()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    ''' <summary>
    ''' Forwards value to ProductConfig.SetMajorVersion; GetCounterValueB reads it back through
    ''' GetMajorVersion.
    ''' </summary>
    Friend Shared Sub EnterCounterScope(ByVal value As Integer)
        Licensing.ProductConfig.SetMajorVersion(value)
    End Sub

    ''' <summary>
    ''' Forwards value to ProductConfig.SetMinorVersion; GetCounterValueA reads it back through
    ''' GetMinorVersion.
    ''' </summary>
    Friend Shared Sub LeaveCounterScope(ByVal value As Integer)
        Licensing.ProductConfig.SetMinorVersion(value)
    End Sub

    Friend Shared Function GetCounterValueA() As Integer
        Return Licensing.ProductConfig.GetMinorVersion()
    End Function

    Friend Shared Function GetCounterValueB() As Integer
        Return Licensing.ProductConfig.GetMajorVersion()
    End Function

    Friend Shared Sub ResetCounter()
        Licensing.ProductConfig.ResetVersion()
    End Sub

    Friend Shared Function AlwaysTrue9() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse9() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns the store's GetStatus result; ReadFgUnitValue and ReadFgUnitCurrent make the same
    ''' call.
    ''' </summary>
    Friend Shared Function ReadFgResult(ByVal value As Object) As Licensing2.LicenseStore.LicenseStatus
        Dim store = CType(value, Licensing2.LicenseStore)
        Return store.GetStatus()
    End Function

    Friend Shared Function GetClCount(ByVal value As Object) As Integer
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.CountAllSubjects()
    End Function

    ''' <summary>
    ''' Passes the Subject to BuildFilterSql and returns its Integer.
    ''' </summary>
    Friend Shared Function LookupClIndex(ByVal value As Object, ByVal first As Object) As Integer
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.BuildFilterSql(CType(first, Queries.Subject))
    End Function

    Friend Shared Function AlwaysTrue10() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse10() As Boolean
        Return False
    End Function

    Friend Shared Sub StoreProjectError(ByVal value As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(CType(value, System.Exception))
    End Sub

    ''' <summary>
    ''' Casts to Exception and calls the one-argument LogError overload, unlike LogExceptionTo,
    ''' which passes an extra untyped first argument.
    ''' </summary>
    Friend Shared Sub LogFailure(ByVal value As Object)
        ErrorHandling2.ErrorReporter.LogError(CType(value, Exception))
    End Sub

    Friend Shared Sub ClearStoredError()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Function HasClItemAt(ByVal value As Object, ByVal id As Integer) As Boolean
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.StyleExists(id)
    End Function

    Friend Shared Function GetTextLength(ByVal value As Object) As Integer
        Dim text = DirectCast(value, String)
        Return text.Length
    End Function

    ''' <summary>
    ''' Forwards the string to GetMediaPath; LookupTextEntry and LookupNamedText make the same call.
    ''' </summary>
    Friend Shared Function LookupTextValue(ByVal value As Object, ByVal first As Object) As Object
        Dim operations = CType(value, DataOperations)
        Return operations.GetMediaPath(DirectCast(first, String))
    End Function

    Friend Shared Function IsTextEmpty(ByVal value As Object) As Boolean
        Return String.IsNullOrEmpty(DirectCast(value, String))
    End Function

    Friend Shared Function CheckFileExists(ByVal value As Object) As Boolean
        Return System.IO.File.Exists(DirectCast(value, String))
    End Function

    ''' <summary>
    ''' File.Delete does nothing when the file is absent, but throws DirectoryNotFoundException when
    ''' its folder is missing and ArgumentNullException for Nothing.
    ''' </summary>
    Friend Shared Sub DeleteFile(ByVal value As Object)
        System.IO.File.Delete(DirectCast(value, String))
    End Sub

    Friend Shared Sub DisposeHandle(ByVal value As Object)
        Dim resource = CType(value, IDisposable)
        resource.Dispose()
    End Sub

    Friend Shared Function AlwaysTrue11() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse11() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns ExecuteUpdate's Boolean for the Subject.
    ''' </summary>
    Friend Shared Function ContainsEqualityKey(ByVal value As Object, ByVal first As Object) As Boolean
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.ExecuteUpdate(CType(first, Queries.Subject))
    End Function

    Friend Shared Function AlwaysTrue12() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse12() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns FindSubject's result for the id as Object.
    ''' </summary>
    Friend Shared Function GetClItemAt(ByVal value As Object, ByVal id As Integer) As Object
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.FindSubject(id)
    End Function

    Friend Shared Function AlwaysTrue13() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse13() As Boolean
        Return False
    End Function

    Friend Shared Function ReadFgUnitValue(ByVal value As Object) As Licensing2.LicenseStore.LicenseStatus
        Dim store = CType(value, Licensing2.LicenseStore)
        Return store.GetStatus()
    End Function

    Friend Shared Function GetClLongValue(ByVal value As Object) As Long
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.CountAll()
    End Function

    Friend Shared Function ReadAliValue(ByVal value As Object) As Object
        Dim operations = CType(value, DataOperations)
        Return operations.GetProfileSource()
    End Function

    ''' <summary>
    ''' Passes the options to InsertLesson and returns its Integer.
    ''' </summary>
    Friend Shared Function IndexOfEcItem(ByVal value As Object, ByVal first As Object) As Integer
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.InsertLesson(CType(first, App.Settings.AppOptions))
    End Function

    Friend Shared Function AlwaysTrue14() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse14() As Boolean
        Return False
    End Function

    Friend Shared Sub MarkProjectError(ByVal value As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(CType(value, System.Exception))
    End Sub

    Friend Shared Sub LogFailureDetail(ByVal value As Object)
        ErrorHandling2.ErrorReporter.LogError(CType(value, Exception))
    End Sub

    Friend Shared Sub ClearMarkedError()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    ''' <summary>
    ''' Returns DeleteSubject's Boolean for the id.
    ''' </summary>
    Friend Shared Function IsClSlotSet(ByVal value As Object, ByVal id As Integer) As Boolean
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.DeleteSubject(id)
    End Function

    Friend Shared Function GetTextLengthValue(ByVal value As Object) As Integer
        Dim text = DirectCast(value, String)
        Return text.Length
    End Function

    Friend Shared Function LookupTextEntry(ByVal value As Object, ByVal first As Object) As Object
        Dim operations = CType(value, DataOperations)
        Return operations.GetMediaPath(DirectCast(first, String))
    End Function

    Friend Shared Function IsTextBlank(ByVal value As Object) As Boolean
        Return String.IsNullOrEmpty(DirectCast(value, String))
    End Function

    Friend Shared Function TestFileExists(ByVal value As Object) As Boolean
        Return System.IO.File.Exists(DirectCast(value, String))
    End Function

    Friend Shared Sub RemoveFile(ByVal value As Object)
        System.IO.File.Delete(DirectCast(value, String))
    End Sub

    Friend Shared Sub DisposeBuffer(ByVal value As Object)
        Dim resource = CType(value, IDisposable)
        resource.Dispose()
    End Sub

    Friend Shared Function AlwaysTrue15() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse15() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns UpdateLesson's Boolean for the options.
    ''' </summary>
    Friend Shared Function ContainsEcItem(ByVal value As Object, ByVal first As Object) As Boolean
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.UpdateLesson(CType(first, App.Settings.AppOptions))
    End Function

    Friend Shared Function AlwaysTrue16() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse16() As Boolean
        Return False
    End Function

    Friend Shared Function ReadFgUnitCurrent(ByVal value As Object) As Licensing2.LicenseStore.LicenseStatus
        Dim store = CType(value, Licensing2.LicenseStore)
        Return store.GetStatus()
    End Function

    Friend Shared Function GetClOrdinal(ByVal value As Object) As Integer
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.CountCards()
    End Function

    ''' <summary>
    ''' Returns BuildRecordScript's Integer for the card.
    ''' </summary>
    Friend Shared Function IndexOfCgEntry(ByVal value As Object, ByVal first As Object) As Integer
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.BuildRecordScript(CType(first, Domain.Card))
    End Function

    Friend Shared Function AlwaysTrue17() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse17() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns SaveCardSettings' Integer for the card.
    ''' </summary>
    Friend Shared Function CountCgMatches(ByVal value As Object, ByVal first As Object) As Integer
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.SaveCardSettings(CType(first, Domain.Card))
    End Function

    Friend Shared Function AlwaysTrue18() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse18() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' flag is ByRef, so when SaveCard also takes that parameter ByRef, any assignment SaveCard
    ''' makes reaches this method's caller.
    ''' </summary>
    Friend Shared Function CompareCgRange(ByVal value As Object, ByVal first As Object, ByVal second As Object, ByRef flag As Boolean) As Integer
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.SaveCard(CType(first, Domain.Card), CType(second, Domain.Card), flag)
    End Function

    Friend Shared Function AlwaysTrue19() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse19() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns CardExists for the id.
    ''' </summary>
    Friend Shared Function IsClEntryValid(ByVal value As Object, ByVal id As Integer) As Boolean
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.CardExists(id)
    End Function

    Friend Shared Function AlwaysTrue20() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse20() As Boolean
        Return False
    End Function

    Friend Shared Sub SignalProjectError(ByVal value As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(CType(value, System.Exception))
    End Sub

    Friend Shared Sub LogSignalFailure(ByVal value As Object)
        ErrorHandling2.ErrorReporter.LogError(CType(value, Exception))

    End Sub

    Friend Shared Sub ClearSignalError()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    ''' <summary>
    ''' Arrays are reference types, so RemoveCards receives the caller's own id array rather than a
    ''' copy.
    ''' </summary>
    Friend Shared Function CountClLongs(ByVal value As Object, ByVal ids As Long()) As Integer
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.RemoveCards(ids)
    End Function

    ''' <summary>
    ''' Counts the key and value pairs in a Dictionary(Of String, String).
    ''' </summary>
    Friend Shared Function CountDictionaryEntries(ByVal value As Object) As Integer
        Dim entries = CType(value, Generic.Dictionary(Of String, String))
        Return entries.Count
    End Function

    Friend Shared Function GetTextSize(ByVal value As Object) As Integer
        Dim text = DirectCast(value, String)
        Return text.Length
    End Function

    Friend Shared Function LookupNamedText(ByVal value As Object, ByVal first As Object) As Object
        Dim operations = CType(value, DataOperations)
        Return operations.GetMediaPath(DirectCast(first, String))
    End Function

    ''' <summary>
    ''' True for Nothing as well as for a zero-length String.
    ''' </summary>
    Friend Shared Function IsNameEmpty(ByVal value As Object) As Boolean
        Return String.IsNullOrEmpty(DirectCast(value, String))
    End Function

    Friend Shared Function VerifyFileExists(ByVal value As Object) As Boolean
        Return System.IO.File.Exists(DirectCast(value, String))
    End Function

    Friend Shared Sub DeleteFileIfPresent(ByVal value As Object)
        System.IO.File.Delete(DirectCast(value, String))
    End Sub

    Friend Shared Sub DisposeStreamHandle(ByVal value As Object)
        Dim resource = CType(value, IDisposable)
        resource.Dispose()
    End Sub

    Friend Shared Function AlwaysTrue21() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse21() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Passes ids, values and count on as given, the arrays by reference, and returns
    ''' BuildParameterizedRows' Integer.
    ''' </summary>
    Friend Shared Function ProcessClBuffers(ByVal value As Object, ByVal ids As Long(), ByVal values As Integer(), ByVal count As Integer) As Integer
        Dim repository = CType(value, Flashcards.CardRepository)
        Return repository.BuildParameterizedRows(ids, values, count)

    End Function

    Friend Shared Function AlwaysTrue22() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse22() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Local machine time, read fresh on each call, so two calls within one operation can return
    ''' different values.
    ''' </summary>
    Friend Shared Function GetCurrentTime() As DateTime
        Return DateTime.Now
    End Function


End Class
End Namespace
