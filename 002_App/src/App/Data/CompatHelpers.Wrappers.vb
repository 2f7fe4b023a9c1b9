' Holds thin static wrappers that take loosely typed Object arguments, cast each one with
' DirectCast to the exact type the target needs, and make one call to a .NET Framework member or
' an application member, returning its result unchanged. The application calls go either to
' instance members of Global.App.Data2.CallSiteHelpers, to instance members of CompatHelpers, or
' to static members of Global.aj.AppServices. The framework calls cover file, directory and path
' handling, strings, the VB Err object, GUIDs and GDI+ images. None of these members keep state of
' their own, so every call is independent. An argument of the wrong runtime type fails with
' InvalidCastException, and a Nothing argument fails with NullReferenceException wherever a member
' is read from it.
Namespace App.Data
Partial Friend Class CompatHelpers
    ''' <summary>
    ''' Reads Length straight off the cast value, so Nothing gives NullReferenceException rather
    ''' than 0.
    ''' </summary>
    Friend Shared Function GetStringLength2(ByVal text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function
    ''' <summary>
    ''' The helper must be a CompatHelpers instance. The name is forwarded to its ln member
    ''' unchanged, and ln's result comes back as Object.
    ''' </summary>
    Friend Shared Function InvokeNamedMethod(ByVal helper As Object, ByVal name As Object) As Object
        Return DirectCast(helper, CompatHelpers).ln(DirectCast(name, String))
    End Function
    ''' <summary>
    ''' Unlike the length wrappers, this one accepts Nothing. DirectCast of Nothing to String yields
    ''' Nothing, and IsNullOrEmpty returns True for both Nothing and "".
    ''' </summary>
    Friend Shared Function IsEmptyString(ByVal text As Object) As Boolean
        Return String.IsNullOrEmpty(DirectCast(text, String))
    End Function
    ''' <summary>
    ''' File.Exists never throws. It returns False for Nothing, an empty or malformed path, a path
    ''' the process may not read, and a path that names a directory.
    ''' </summary>
    Friend Shared Function FileExists3(ByVal path As Object) As Boolean
        Return System.IO.File.Exists(DirectCast(path, String))
    End Function
    ''' <summary>
    ''' File.Delete does nothing when the file is absent. It still throws when the containing
    ''' directory is missing, when the file is read-only, or when another handle has it open.
    ''' </summary>
    Friend Shared Sub DeleteFile3(ByVal path As Object)
        System.IO.File.Delete(DirectCast(path, String))
    End Sub
    ''' <summary>
    ''' Nothing fails here with NullReferenceException. An object that does not implement
    ''' IDisposable fails at the cast, before Dispose is reached.
    ''' </summary>
    Friend Shared Sub DisposeObject2(ByVal resource As Object)
        DirectCast(resource, IDisposable).Dispose()
    End Sub
    ''' <summary>
    ''' Returns a fixed value and reads no input. Each numbered True/False pair below behaves the
    ''' same way.
    ''' </summary>
    Friend Shared Function ConstantTrue01() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse01() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The two arrays are reference types, so BuildWhereClauses receives the caller's own arrays.
    ''' Any change it makes to them is visible to the caller afterwards, and count is passed through
    ''' as given.
    ''' </summary>
    Friend Shared Function ProcessIndexedLongs(ByVal data As Object, ByVal values As Long(), ByVal indexes As Integer(), ByVal count As Integer) As Integer
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).BuildWhereClauses(values, indexes, count)
    End Function
    Friend Shared Function ConstantTrue02() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse02() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Date.Now is local time, read fresh on every call. Two calls made in a row can differ.
    ''' </summary>
    Friend Shared Function GetCurrentTime() As Date
        Return Date.Now
    End Function
    ''' <summary>
    ''' Both arguments must be Catalog.UserSettings instances. They keep their order, so swapping
    ''' them at the call site changes which one ApplyFilters treats as first.
    ''' </summary>
    Friend Shared Function InvokeWithTwoValues(ByVal data As Object, ByVal first As Object, ByVal second As Object) As Integer
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).ApplyFilters(DirectCast(first, Global.Catalog.UserSettings), DirectCast(second, Global.Catalog.UserSettings))
    End Function
    ''' <summary>
    ''' Returns ExecuteUpdate's Integer result unchanged.
    ''' </summary>
    Friend Shared Function InvokeWithValue(ByVal data As Object, ByVal settings As Object) As Integer
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).ExecuteUpdate(DirectCast(settings, Global.Catalog.UserSettings))
    End Function
    Friend Shared Function ConstantTrue03() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse03() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Works like ProcessIndexedLongs but ends in BuildSetClauses. The arrays are shared with the
    ''' callee in the same way.
    ''' </summary>
    Friend Shared Function ProcessLongBlock(ByVal data As Object, ByVal values As Long(), ByVal indexes As Integer(), ByVal count As Integer) As Integer
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).BuildSetClauses(values, indexes, count)
    End Function
    Friend Shared Function ConstantTrue04() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse04() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The record must be a Settings.LogRecord. The code is already an Integer and passes through
    ''' without a cast.
    ''' </summary>
    Friend Shared Function InvokeWithCode(ByVal helper As Object, ByVal record As Object, ByVal code As Integer) As Integer
        Return DirectCast(helper, CompatHelpers).kl(DirectCast(record, Global.Settings.LogRecord), code)
    End Function
    Friend Shared Function ConstantTrue05() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse05() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Passes both integers to aoz in order and returns its Long. ReadLongRange and ReadLongSpan
    ''' below follow the same pattern for aox and aoy.
    ''' </summary>
    Friend Shared Function ReadLongAt(ByVal data As Object, ByVal first As Integer, ByVal second As Integer) As Long
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).aoz(first, second)
    End Function
    Friend Shared Function ConstantTrue06() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse06() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Returns HasMatchingRowCount's Boolean unchanged. TestIndexedPair below does the same for
    ''' MatchesFilter.
    ''' </summary>
    Friend Shared Function TestIndexedFlag(ByVal data As Object, ByVal first As Integer, ByVal second As Integer) As Boolean
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).HasMatchingRowCount(first, second)
    End Function
    Friend Shared Function ConstantTrue07() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse07() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' StrComp returns -1, 0 or 1 and treats Nothing as "". With textCompare False the comparison
    ''' is by character code, so StrComp("apple", "Apple") is 1 because 97 &gt; 65. With textCompare
    ''' True the comparison ignores case, and the same pair gives 0.
    ''' </summary>
    Friend Shared Function CompareStringsVb(ByVal left As Object, ByVal right As Object, ByVal textCompare As Boolean) As Integer
        Return StrComp(DirectCast(left, String), DirectCast(right, String), If(textCompare, CompareMethod.Text, CompareMethod.Binary))
    End Function
    Friend Shared Function TestIndexedPair(ByVal data As Object, ByVal first As Integer, ByVal second As Integer) As Boolean
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).MatchesFilter(first, second)
    End Function
    ''' <summary>
    ''' Returns False once the enumerator has passed the last element. For the standard collections
    ''' it throws InvalidOperationException if the collection changed after enumeration began.
    ''' </summary>
    Friend Shared Function MoveNextEnumerator(ByVal enumerator As Object) As Boolean
        Return DirectCast(enumerator, Collections.IEnumerator).MoveNext()
    End Function
    ''' <summary>
    ''' Has the same behaviour as DisposeObject2, including how it fails on Nothing or on a
    ''' non-IDisposable argument.
    ''' </summary>
    Friend Shared Sub ReleaseResource(ByVal resource As Object)
        DirectCast(resource, IDisposable).Dispose()
    End Sub
    Friend Shared Function ConstantTrue08() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse08() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The settings must be a Catalog.UserSettings. aos's Integer result is returned as is.
    ''' </summary>
    Friend Shared Function InvokeWithBoundValue(ByVal data As Object, ByVal settings As Object) As Integer
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).aos(DirectCast(settings, Global.Catalog.UserSettings))
    End Function
    Friend Shared Function ConstantTrue09() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse09() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The level goes through unchanged. The result is returned as Object, so the caller must cast
    ''' it to whatever LoadMediaCardsByLevel produces.
    ''' </summary>
    Friend Shared Function GetObjectAt(ByVal data As Object, ByVal level As Integer) As Object
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).LoadMediaCardsByLevel(level)
    End Function
    Friend Shared Function ConstantTrue10() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse10() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The subject number is forwarded to LoadSubjectCards. Its result comes back untyped.
    ''' </summary>
    Friend Shared Function FetchObjectAt(ByVal data As Object, ByVal subject As Integer) As Object
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).LoadSubjectCards(subject)
    End Function
    Friend Shared Function ConstantTrue11() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse11() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Takes no arguments beyond the instance and returns aow's Integer.
    ''' </summary>
    Friend Shared Function GetCountOf(ByVal data As Object) As Integer
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).aow()
    End Function
    Friend Shared Function ConstantTrue12() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse12() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Both flags are Boolean, so swapping flag1 and flag2 at a call site still compiles but
    ''' changes the meaning. The order here matches apa's parameter order exactly.
    ''' </summary>
    Friend Shared Function ComputeLongWithFlags(ByVal data As Object, ByVal first As Integer, ByVal second As Integer, ByVal flag1 As Boolean, ByVal flag2 As Boolean) As Long
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).apa(first, second, flag1, flag2)
    End Function
    Friend Shared Function ConstantTrue13() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse13() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Eight positional values are forwarded in declaration order. The three Byte options can be
    ''' swapped silently at a call site, so keep the order in step with CountFilteredCards.
    ''' </summary>
    Friend Shared Function ComputeLongWithOptions(ByVal data As Object, ByVal first As Integer, ByVal second As Integer, ByVal flag1 As Boolean, ByVal flag2 As Boolean, ByVal flag3 As Boolean, ByVal option1 As Byte, ByVal option2 As Byte, ByVal option3 As Byte) As Long
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).CountFilteredCards(first, second, flag1, flag2, flag3, option1, option2, option3)
    End Function
    Friend Shared Function ConstantTrue14() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse14() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Has the same shape as ComputeLongWithFlags but calls CountCards.
    ''' </summary>
    Friend Shared Function ComputeLongVariant(ByVal data As Object, ByVal first As Integer, ByVal second As Integer, ByVal flag1 As Boolean, ByVal flag2 As Boolean) As Long
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).CountCards(first, second, flag1, flag2)
    End Function
    Friend Shared Function ConstantTrue15() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse15() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Forwards the same eight values as ComputeLongWithOptions, in the same order, to
    ''' CountCardsByCriteria.
    ''' </summary>
    Friend Shared Function ComputeLongVariantOptions(ByVal data As Object, ByVal first As Integer, ByVal second As Integer, ByVal flag1 As Boolean, ByVal flag2 As Boolean, ByVal flag3 As Boolean, ByVal option1 As Byte, ByVal option2 As Byte, ByVal option3 As Byte) As Long
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).CountCardsByCriteria(first, second, flag1, flag2, flag3, option1, option2, option3)
    End Function
    Friend Shared Function ConstantTrue16() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse16() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The parameters object must be a non-generic Collections.ArrayList. A List(Of T) fails the
    ''' cast even if it holds the same items.
    ''' </summary>
    Friend Shared Function ComputeLongFromList(ByVal data As Object, ByVal parameters As Object, ByVal first As Integer, ByVal flag1 As Boolean, ByVal flag2 As Boolean) As Long
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).ExecuteWithParameters(DirectCast(parameters, Collections.ArrayList), first, flag1, flag2)
    End Function
    Friend Shared Function ConstantTrue17() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse17() As Boolean
        Return False
    End Function
    Friend Shared Function ReadLongRange(ByVal data As Object, ByVal first As Integer, ByVal second As Integer) As Long
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).aox(first, second)
    End Function
    Friend Shared Function ConstantTrue18() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse18() As Boolean
        Return False
    End Function
    Friend Shared Function ReadLongSpan(ByVal data As Object, ByVal first As Integer, ByVal second As Integer) As Long
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).aoy(first, second)
    End Function
    Friend Shared Function ConstantTrue19() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse19() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Despite the wrapper's name, this returns the result of GetSelectedIndex on the CompatHelpers
    ''' instance.
    ''' </summary>
    Friend Shared Function GetInnerCount(ByVal helper As Object) As Integer
        Return DirectCast(helper, CompatHelpers).GetSelectedIndex()
    End Function
    ''' <summary>
    ''' Has the same behaviour as FetchObjectByIndex below. Both call GetItemById with the id
    ''' unchanged.
    ''' </summary>
    Friend Shared Function GetObjectByIndex(ByVal data As Object, ByVal id As Integer) As Object
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).GetItemById(id)
    End Function
    Friend Shared Function ConstantTrue20() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse20() As Boolean
        Return False
    End Function
    Friend Shared Function FetchObjectByIndex(ByVal data As Object, ByVal id As Integer) As Object
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).GetItemById(id)
    End Function
    Friend Shared Function ConstantTrue21() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse21() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The name is cast to String, so a Nothing name is passed on as Nothing rather than failing
    ''' here.
    ''' </summary>
    Friend Shared Function GetNamedObject(ByVal data As Object, ByVal id As Integer, ByVal name As Object) As Object
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).FindItem(id, DirectCast(name, String))
    End Function
    Friend Shared Function ConstantTrue22() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse22() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Both text arguments are cast to String and forwarded in order to GetItemForUser.
    ''' </summary>
    Friend Shared Function GetNamedObjectWithDefault(ByVal data As Object, ByVal id As Integer, ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).GetItemForUser(id, DirectCast(first, String), DirectCast(second, String))
    End Function
    Friend Shared Function ConstantTrue23() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse23() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Returns GetItemPosition's Integer for the given UserSettings.
    ''' </summary>
    Friend Shared Function GetCountForValue(ByVal data As Object, ByVal settings As Object) As Integer
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).GetItemPosition(DirectCast(settings, Global.Catalog.UserSettings))
    End Function
    Friend Shared Function ConstantTrue24() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse24() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The lesson number is forwarded to LoadLessonCards, and the result comes back as Object.
    ''' </summary>
    Friend Shared Function GetObjectAtPosition(ByVal data As Object, ByVal lesson As Integer) As Object
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).LoadLessonCards(lesson)
    End Function
    Friend Shared Function ConstantTrue25() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse25() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' VB's Now gives the same local DateTime.Now value as GetCurrentTime above.
    ''' GetCurrentVbDateTime below is the same call again.
    ''' </summary>
    Friend Shared Function GetCurrentDateTime() As Date
        Return Now
    End Function
    ''' <summary>
    ''' Both GetPhaseValue and ReadPhaseValue return ComputeWinPercentage(id), so they give the same
    ''' result for the same id.
    ''' </summary>
    Friend Shared Function GetPhaseValue(ByVal data As Object, ByVal id As Integer) As Integer
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).ComputeWinPercentage(id)
    End Function
    Friend Shared Function ConstantTrue26() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse26() As Boolean
        Return False
    End Function
    Friend Shared Function GetCurrentVbDateTime() As Date
        Return Now
    End Function
    Friend Shared Function ReadPhaseValue(ByVal data As Object, ByVal id As Integer) As Integer
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).ComputeWinPercentage(id)
    End Function
    ''' <summary>
    ''' The Boolean returned is whatever BuildCardStatement returns for the given
    ''' TimestampFormatter.
    ''' </summary>
    Friend Shared Function HasValueMatch(ByVal data As Object, ByVal formatter As Object) As Boolean
        Return DirectCast(data, Global.App.Data2.CallSiteHelpers).BuildCardStatement(DirectCast(formatter, Global.App.Formatting.TimestampFormatter))
    End Function
    Friend Shared Function ConstantTrue27() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse27() As Boolean
        Return False
    End Function
    Friend Shared Function CheckReadiness(ByVal helper As Object) As Boolean
        Return DirectCast(helper, CompatHelpers).ll()
    End Function
    ''' <summary>
    ''' SetProjectError loads the exception into the VB Err object, so Err.Number and
    ''' Err.Description describe it until Err.Clear runs. The other SetProjectError wrappers below
    ''' do the same.
    ''' </summary>
    Friend Shared Sub SetProjectErrorState(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, Exception))
    End Sub
    ''' <summary>
    ''' The source goes through untyped. Only the exception is cast before the call to
    ''' AppServices.adi.
    ''' </summary>
    Friend Shared Sub LogException(ByVal source As Object, ByVal ex As Object, ByVal flag As Boolean)
        Global.aj.AppServices.adi(source, DirectCast(ex, Exception), flag)
    End Sub
    ''' <summary>
    ''' Err.Clear sets Err.Number back to 0 and empties Description and Source. It is the reset for
    ''' state recorded by the SetProjectError wrappers.
    ''' </summary>
    Friend Shared Sub ClearProjectErrorState()
        Err.Clear()
    End Sub
    Friend Shared Function ConstantTrue28() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse28() As Boolean
        Return False
    End Function
    Friend Shared Function MeasureStringLength(ByVal text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function
    ''' <summary>
    ''' The value from AppServices.adl is returned untouched. FetchDefaultValue, FetchDefaultObject
    ''' and FetchDefaultPlaceholder make the same call.
    ''' </summary>
    Friend Shared Function GetDefaultValue() As Object
        Return Global.aj.AppServices.adl()
    End Function
    ''' <summary>
    ''' The VB &amp; operator treats Nothing as "", so ("a", Nothing) yields "a" rather than
    ''' throwing. The other concatenation wrappers behave the same way.
    ''' </summary>
    Friend Shared Function ConcatTwoStrings(ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String)
    End Function
    Friend Shared Function ConcatThreeStrings2(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String)
    End Function
    Friend Shared Function ConstantTrue29() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse29() As Boolean
        Return False
    End Function
    Friend Shared Function CheckFileExists(ByVal path As Object) As Boolean
        Return System.IO.File.Exists(DirectCast(path, String))
    End Function
    Friend Shared Function FetchDefaultValue() As Object
        Return Global.aj.AppServices.adl()
    End Function
    Friend Shared Function ConcatPair(ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String)
    End Function
    Friend Shared Function GetTextLength(ByVal text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function
    ''' <summary>
    ''' Only the last extension is removed, so "C:\x\report.tar.gz" gives "report.tar". Nothing
    ''' gives Nothing.
    ''' </summary>
    Friend Shared Function GetFileStem(ByVal path As Object) As Object
        Return System.IO.Path.GetFileNameWithoutExtension(DirectCast(path, String))
    End Function
    ''' <summary>
    ''' Keeps every extension, so "C:\x\report.tar.gz" gives "report.tar.gz". A path that ends in a
    ''' separator gives "".
    ''' </summary>
    Friend Shared Function GetFileNameOnly(ByVal path As Object) As Object
        Return System.IO.Path.GetFileName(DirectCast(path, String))
    End Function
    Friend Shared Function ConcatTriple(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String)
    End Function
    Friend Shared Function CompareTextWithMode(ByVal left As Object, ByVal right As Object, ByVal textCompare As Boolean) As Integer
        Return StrComp(DirectCast(left, String), DirectCast(right, String), If(textCompare, CompareMethod.Text, CompareMethod.Binary))
    End Function
    ''' <summary>
    ''' Each call returns a new random GUID. GenerateGuid below is the same call.
    ''' </summary>
    Friend Shared Function CreateNewGuid() As Guid
        Return System.Guid.NewGuid
    End Function
    ''' <summary>
    ''' The result includes the leading dot: "report.tar.gz" gives ".gz", and a name with no
    ''' extension gives "".
    ''' </summary>
    Friend Shared Function GetFileExtension(ByVal path As Object) As Object
        Return System.IO.Path.GetExtension(DirectCast(path, String))
    End Function
    ''' <summary>
    ''' ToLower uses the current culture, so results can differ between machines. Under a Turkish
    ''' culture, "I" lowers to a dotless i.
    ''' </summary>
    Friend Shared Function ToLowerText(ByVal text As Object) As Object
        Return DirectCast(text, String).ToLower
    End Function
    ''' <summary>
    ''' Returns False for a path that names a file, and for Nothing, rather than throwing.
    ''' </summary>
    Friend Shared Function DirectoryExists(ByVal path As Object) As Boolean
        Return System.IO.Directory.Exists(DirectCast(path, String))
    End Function
    ''' <summary>
    ''' Creates every missing parent directory and does nothing if the directory already exists. It
    ''' returns a DirectoryInfo for the path, and throws IOException if a file already occupies that
    ''' path.
    ''' </summary>
    Friend Shared Function CreateDirectoryAt(ByVal path As Object) As Object
        Return System.IO.Directory.CreateDirectory(DirectCast(path, String))
    End Function
    Friend Shared Sub RemoveFile2(ByVal path As Object)
        System.IO.File.Delete(DirectCast(path, String))
    End Sub
    ''' <summary>
    ''' With overwrite False, an existing destination raises IOException. With True, the destination
    ''' is replaced. Either way the destination's directory must already exist.
    ''' </summary>
    Friend Shared Sub CopyFile(ByVal source As Object, ByVal destination As Object, ByVal overwrite As Boolean)
        System.IO.File.Copy(DirectCast(source, String), DirectCast(destination, String), overwrite)
    End Sub
    Friend Shared Sub MarkProjectError(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, Exception))
    End Sub
    ''' <summary>
    ''' Only the exception is forwarded to AppServices.ade. ReportExceptionQuietly and
    ''' ReportExceptionDetailed make the identical call.
    ''' </summary>
    Friend Shared Sub NotifyException(ByVal ex As Object)
        Global.aj.AppServices.ade(DirectCast(ex, Exception))
    End Sub
    Friend Shared Function ConstantTrue30() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse30() As Boolean
        Return False
    End Function
    Friend Shared Function FileExistsCheck(ByVal path As Object) As Boolean
        Return System.IO.File.Exists(DirectCast(path, String))
    End Function
    Friend Shared Function FetchDefaultObject() As Object
        Return Global.aj.AppServices.adl()
    End Function
    Friend Shared Function JoinTwoStrings(ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String)
    End Function
    Friend Shared Function GetFileSuffix(ByVal path As Object) As Object
        Return System.IO.Path.GetExtension(DirectCast(path, String))
    End Function
    Friend Shared Function ToLowerCase(ByVal text As Object) As Object
        Return DirectCast(text, String).ToLower
    End Function
    Friend Shared Function CompareStringsOrdinal(ByVal left As Object, ByVal right As Object, ByVal textCompare As Boolean) As Integer
        Return StrComp(DirectCast(left, String), DirectCast(right, String), If(textCompare, CompareMethod.Text, CompareMethod.Binary))
    End Function
    Friend Shared Function GenerateGuid() As Guid
        Return System.Guid.NewGuid
    End Function
    Friend Shared Function GetBaseFileName(ByVal path As Object) As Object
        Return System.IO.Path.GetFileNameWithoutExtension(DirectCast(path, String))
    End Function
    Friend Shared Function JoinThreeStrings(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String)
    End Function
    Friend Shared Function DirectoryExistsCheck(ByVal path As Object) As Boolean
        Return System.IO.Directory.Exists(DirectCast(path, String))
    End Function
    Friend Shared Function CreateDirectoryChecked(ByVal path As Object) As Object
        Return System.IO.Directory.CreateDirectory(DirectCast(path, String))
    End Function
    Friend Shared Sub RemoveFileChecked(ByVal path As Object)
        System.IO.File.Delete(DirectCast(path, String))
    End Sub
    ''' <summary>
    ''' Pairs with SaveImageAs when a caller wants JPEG output.
    ''' </summary>
    Friend Shared Function GetJpegFormat() As Object
        Return System.Drawing.Imaging.ImageFormat.Jpeg
    End Function
    ''' <summary>
    ''' Save replaces an existing file at the path. GDI+ reports failures such as a missing
    ''' directory or a locked file as an ExternalException.
    ''' </summary>
    Friend Shared Sub SaveImageAs(ByVal picture As Object, ByVal path As Object, ByVal format As Object)
        DirectCast(picture, Image).Save(DirectCast(path, String), DirectCast(format, System.Drawing.Imaging.ImageFormat))
    End Sub
    Friend Shared Sub SetProjectErrorFlag(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, Exception))
    End Sub
    ''' <summary>
    ''' Forwards the exception and flag, in that order, to AppServices.adf.
    ''' </summary>
    Friend Shared Sub LogExceptionWithFlag(ByVal ex As Object, ByVal flag As Boolean)
        Global.aj.AppServices.adf(DirectCast(ex, Exception), flag)
    End Sub
    Friend Shared Sub CopyFileChecked(ByVal source As Object, ByVal destination As Object, ByVal overwrite As Boolean)
        System.IO.File.Copy(DirectCast(source, String), DirectCast(destination, String), overwrite)
    End Sub
    Friend Shared Sub ClearProjectErrorFlag()
        Err.Clear()
    End Sub
    Friend Shared Function ConstantTrue31() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse31() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Width and Height are the control's outer size in pixels, borders included.
    ''' </summary>
    Friend Shared Function GetControlWidth(ByVal target As Object) As Integer
        Return DirectCast(target, Control).Width
    End Function
    Friend Shared Function GetControlHeight(ByVal target As Object) As Integer
        Return DirectCast(target, Control).Height
    End Function
    Friend Shared Function ConstantTrue32() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse32() As Boolean
        Return False
    End Function
    Friend Shared Function ConstantTrue33() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse33() As Boolean
        Return False
    End Function
    Friend Shared Function CountTextChars(ByVal text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function
    Friend Shared Function CallNamedMethod(ByVal helper As Object, ByVal name As Object) As Object
        Return DirectCast(helper, CompatHelpers).ln(DirectCast(name, String))
    End Function
    Friend Shared Function FileExistsProbe(ByVal path As Object) As Boolean
        Return System.IO.File.Exists(DirectCast(path, String))
    End Function
    ''' <summary>
    ''' The path is cast to String and passed with the target size to LoadResizedImage on the
    ''' helper. FetchUnitRange below is the same call.
    ''' </summary>
    Friend Shared Function ReadUnitRange(ByVal helper As Object, ByVal path As Object, ByVal width As Integer, ByVal height As Integer) As Object
        Return DirectCast(helper, CompatHelpers).LoadResizedImage(DirectCast(path, String), width, height)
    End Function
    ''' <summary>
    ''' Setting PictureBox.Image does not dispose the image being replaced. That image remains the
    ''' caller's to dispose.
    ''' </summary>
    Friend Shared Sub SetPictureImage(ByVal box As Object, ByVal picture As Object)
        DirectCast(box, PictureBox).Image = DirectCast(picture, Image)
    End Sub
    ''' <summary>
    ''' Tag accepts any object, so the value is stored without a cast.
    ''' </summary>
    Friend Shared Sub SetControlTag(ByVal target As Object, ByVal tag As Object)
        DirectCast(target, Control).Tag = tag
    End Sub
    Friend Shared Function ConstantTrue34() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse34() As Boolean
        Return False
    End Function
    Friend Shared Function CountStringChars(ByVal text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function
    Friend Shared Function FileExistsVerify(ByVal path As Object) As Boolean
        Return System.IO.File.Exists(DirectCast(path, String))
    End Function
    ''' <summary>
    ''' The working area excludes the taskbar and docked toolbars and is given in screen
    ''' coordinates. It can therefore start at a non-zero X or Y.
    ''' </summary>
    Friend Shared Function GetPrimaryScreen() As Object
        Return Screen.PrimaryScreen
    End Function
    Friend Shared Function GetWorkingArea(ByVal display As Object) As Rectangle
        Return DirectCast(display, Screen).WorkingArea
    End Function
    ''' <summary>
    ''' Math.Round on a Double rounds midpoints to the even neighbour, so 2.5 gives 2 and 3.5 gives
    ''' 4. RoundToNearest below behaves the same way.
    ''' </summary>
    Friend Shared Function RoundValue(ByVal value As Double) As Double
        Return Math.Round(value)
    End Function
    Friend Shared Function FetchUnitRange(ByVal helper As Object, ByVal path As Object, ByVal width As Integer, ByVal height As Integer) As Object
        Return DirectCast(helper, CompatHelpers).LoadResizedImage(DirectCast(path, String), width, height)
    End Function
    Friend Shared Function ConstantTrue35() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse35() As Boolean
        Return False
    End Function
    Friend Shared Function FileExistsConfirm(ByVal path As Object) As Boolean
        Return System.IO.File.Exists(DirectCast(path, String))
    End Function
    ''' <summary>
    ''' The source must be a Bitmap, not just an Image, or the cast fails. FetchBitmapRegion below
    ''' is the same call to FitBitmap.
    ''' </summary>
    Friend Shared Function ReadBitmapRegion(ByVal helper As Object, ByVal source As Object, ByVal width As Integer, ByVal height As Integer) As Object
        Return DirectCast(helper, CompatHelpers).FitBitmap(DirectCast(source, Bitmap), width, height)
    End Function
    Friend Shared Sub AssignPictureImage(ByVal box As Object, ByVal picture As Object)
        DirectCast(box, PictureBox).Image = DirectCast(picture, Image)
    End Sub
    ''' <summary>
    ''' Returns Nothing when the PictureBox has no image.
    ''' </summary>
    Friend Shared Function GetPictureImage(ByVal box As Object) As Object
        Return DirectCast(box, PictureBox).Image
    End Function
    Friend Shared Sub SetProjectErrorMark(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, Exception))
    End Sub
    Friend Shared Sub ReportExceptionQuietly(ByVal ex As Object)
        Global.aj.AppServices.ade(DirectCast(ex, Exception))
    End Sub
    Friend Shared Function ConstantTrue36() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse36() As Boolean
        Return False
    End Function
    Friend Shared Function FetchBitmapRegion(ByVal helper As Object, ByVal source As Object, ByVal width As Integer, ByVal height As Integer) As Object
        Return DirectCast(helper, CompatHelpers).FitBitmap(DirectCast(source, Bitmap), width, height)
    End Function
    Friend Shared Sub SetPictureBitmap(ByVal box As Object, ByVal picture As Object)
        DirectCast(box, PictureBox).Image = DirectCast(picture, Image)
    End Sub
    Friend Shared Function FetchPictureImage(ByVal box As Object) As Object
        Return DirectCast(box, PictureBox).Image
    End Function
    Friend Shared Sub SetProjectErrorRecord(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, Exception))
    End Sub
    Friend Shared Sub ReportExceptionDetailed(ByVal ex As Object)
        Global.aj.AppServices.ade(DirectCast(ex, Exception))
    End Sub
    Friend Shared Function ConstantTrue37() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse37() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The size is in pixels. GetImageWidth and GetImageHeight return its two parts separately.
    ''' </summary>
    Friend Shared Function GetImageSize(ByVal picture As Object) As Size
        Return DirectCast(picture, Image).Size
    End Function
    Friend Shared Function RoundToNearest(ByVal value As Double) As Double
        Return Math.Round(value)
    End Function
    Friend Shared Function GetImageWidth(ByVal picture As Object) As Integer
        Return DirectCast(picture, Image).Width
    End Function
    Friend Shared Function GetImageHeight(ByVal picture As Object) As Integer
        Return DirectCast(picture, Image).Height
    End Function
    ''' <summary>
    ''' Rounds toward positive infinity, so 2.1 gives 3 and -2.1 gives -2.
    ''' </summary>
    Friend Shared Function CeilingValue(ByVal value As Double) As Double
        Return Math.Ceiling(value)
    End Function
    ''' <summary>
    ''' The returned Graphics must be disposed by the caller, for example through DisposeObject2.
    ''' Graphics.FromImage throws for images with an indexed pixel format.
    ''' </summary>
    Friend Shared Function CreateGraphicsFromImage(ByVal picture As Object) As Object
        Return Graphics.FromImage(DirectCast(picture, Image))
    End Function
    ''' <summary>
    ''' The source rectangle is scaled to fill the destination. With source 0,0,200,100, destination
    ''' 0,0,100,50 and GraphicsUnit.Pixel, the drawn image is halved in both directions.
    ''' </summary>
    Friend Shared Sub DrawImageInRect(ByVal canvas As Object, ByVal picture As Object, ByVal destination As Rectangle, ByVal source As Rectangle, ByVal unit As GraphicsUnit)
        DirectCast(canvas, Graphics).DrawImage(DirectCast(picture, Image), destination, source, unit)
    End Sub
    Friend Shared Function ConstantTrue38() As Boolean
        Return True
    End Function
    Friend Shared Function ConstantFalse38() As Boolean
        Return False
    End Function
    Friend Shared Function FetchDefaultPlaceholder() As Object
        Return Global.aj.AppServices.adl()
    End Function
    Friend Shared Function AppendStrings(ByVal first As Object, ByVal second As Object) As Object
        Return DirectCast(first, String) & DirectCast(second, String)
    End Function
    ''' <summary>
    ''' Searches only the top level of the directory and returns full paths in no guaranteed order.
    ''' A pattern with a three-character extension such as "*.xls" also matches "book.xlsx", and a
    ''' missing directory raises DirectoryNotFoundException.
    ''' </summary>
    Friend Shared Function GetFilesInDirectory(ByVal path As Object, ByVal pattern As Object) As Object
        Return System.IO.Directory.GetFiles(DirectCast(path, String), DirectCast(pattern, String))
    End Function
End Class
End Namespace
