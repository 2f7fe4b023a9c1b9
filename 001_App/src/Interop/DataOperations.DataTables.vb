' Shared helpers that each take untyped Object arguments, cast them with DirectCast to a
' System.Data type or String, and make one call. Together they cover building tables (add columns
' by type name, create, fill and add rows, add tables), saving and loading a DataSet as an XML
' file, reading rows and fields back, and string and number conversion. An argument of the wrong
' type throws InvalidCastException. A Nothing argument passes the cast, but the member call on it
' then throws NullReferenceException.
Imports Microsoft.VisualBasic.CompilerServices

Namespace Interop
Partial Friend Class DataOperations

    Friend Shared Function ParseDate(ByVal value As Object) As Date
        ' CDate parses with the current culture and throws InvalidCastException when the text is
        ' not a date.
        Return CDate(DirectCast(value, String))
    End Function

    Friend Shared Function AlwaysTrue23() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse23() As Boolean
        Return False
    End Function

    Friend Shared Function GetSharedState() As Object
        Return ErrorHandling2.ErrorReporter.GetAppDirectory()
    End Function

    Friend Shared Function ConcatStrings(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        ' VB treats a Nothing string as empty in &, so "a", Nothing, "c" yields "ac".
        Return DirectCast(first, String) & DirectCast(second, String) & DirectCast(third, String)
    End Function

    Friend Shared Function FileExists3(ByVal path As Object) As Boolean
        Return System.IO.File.Exists(DirectCast(path, String))
    End Function

    Friend Shared Function ReadDataSetXml(ByVal dataSet As Object, ByVal path As Object) As Data.XmlReadMode
        ' ReadXml returns the XmlReadMode it actually used for the file.
        Return DirectCast(dataSet, DataSet).ReadXml(DirectCast(path, String))
    End Function

    Friend Shared Function GetColumns(ByVal table As Object) As Object
        Return DirectCast(table, DataTable).Columns
    End Function

    Friend Shared Function GetTypeByName(ByVal typeName As Object) As Type
        ' Type.GetType returns Nothing for an unknown name, and types outside the calling assembly
        ' and mscorlib need an assembly-qualified name.
        Return Type.GetType(DirectCast(typeName, String))
    End Function

    Friend Shared Function AddColumn(ByVal columns As Object, ByVal columnName As Object, ByVal columnType As Type) As Object
        ' Add returns the new DataColumn, and a name already in the collection throws
        ' DuplicateNameException.
        Return DirectCast(columns, DataColumnCollection).Add(DirectCast(columnName, String), columnType)
    End Function

    Friend Shared Function CreateRow(ByVal table As Object) As Object
        ' NewRow gives a detached row with the table's current columns, so add columns first; the
        ' row belongs to the table only after AddRow.
        Return DirectCast(table, DataTable).NewRow()
    End Function

    Friend Shared Sub SetRowValue(ByVal row As Object, ByVal index As Integer, ByVal value As Object)
        ' index is the zero-based column ordinal.
        DirectCast(row, DataRow).Item(index) = value
    End Sub

    Friend Shared Function GetRows(ByVal table As Object) As Object
        Return DirectCast(table, DataTable).Rows
    End Function

    Friend Shared Sub AddRow(ByVal rows As Object, ByVal row As Object)
        DirectCast(rows, DataRowCollection).Add(DirectCast(row, DataRow))
    End Sub

    Friend Shared Function GetTables(ByVal dataSet As Object) As Object
        Return DirectCast(dataSet, DataSet).Tables
    End Function

    Friend Shared Sub AddTable(ByVal tables As Object, ByVal table As Object)
        DirectCast(tables, DataTableCollection).Add(DirectCast(table, DataTable))
    End Sub

    Friend Shared Sub WriteDataSetXml2(ByVal dataSet As Object, ByVal path As Object)
        ' WriteXml with only a path writes data without an inline schema, so reading it back
        ' infers the columns.
        DirectCast(dataSet, DataSet).WriteXml(DirectCast(path, String))
    End Sub

    Friend Shared Function GetCollectionCount(ByVal collection As Object) As Integer
        ' DataTableCollection, DataColumnCollection and DataRowCollection all derive from
        ' InternalDataCollectionBase, so this counts any of them.
        Return DirectCast(collection, InternalDataCollectionBase).Count
    End Function

    Friend Shared Function GetTableAt(ByVal tables As Object, ByVal index As Integer) As Object
        Return DirectCast(tables, DataTableCollection).Item(index)
    End Function

    Friend Shared Function GetWrappedValue(ByVal owner As Object) As Object
        Return DirectCast(owner, DataOperations).GetSettingsTable()
    End Function

    Friend Shared Function GetRowCount(ByVal rows As Object) As Integer
        Return DirectCast(rows, DataRowCollection).Count
    End Function

    Friend Shared Function GetRowAt2(ByVal rows As Object, ByVal index As Integer) As Object
        Return DirectCast(rows, DataRowCollection).Item(index)
    End Function

    Friend Shared Function GetRowField2(ByVal row As Object, ByVal columnName As Object) As Object
        ' An unknown column name throws ArgumentException.
        Return DirectCast(row, DataRow).Item(DirectCast(columnName, String))
    End Function

    Friend Shared Function CompareStrings(ByVal left As Object, ByVal right As Object, ByVal textCompare As Boolean) As Integer
        ' Returns negative, zero or positive; a True third argument ignores case, and Nothing
        ' compares equal to "".
        Return Operators.CompareString(DirectCast(left, String), DirectCast(right, String), textCompare)
    End Function

    Friend Shared Function ParseInteger(ByVal value As Object) As Integer
        ' CInt rounds half to even, so "2.5" gives 2 and "3.5" gives 4; non-numeric text throws
        ' InvalidCastException.
        Return CInt(DirectCast(value, String))
    End Function

    Friend Shared Sub SetRowField(ByVal row As Object, ByVal columnName As Object, ByVal value As Object)
        DirectCast(row, DataRow).Item(DirectCast(columnName, String)) = value
    End Sub

    Friend Shared Sub RecordProjectError2(ByVal exception As Object)
        ' Sets the VB Err object from the exception; ResetProjectError2 clears it again.
        ProjectData.SetProjectError(DirectCast(exception, Exception))
    End Sub

    Friend Shared Sub ResetProjectError2()
        ProjectData.ClearProjectError()
    End Sub

    Friend Shared Sub CloseWrapped(ByVal owner As Object)
        ' owner must be a DataOperations instance, and ReadConfiguration is run on it.
        DirectCast(owner, DataOperations).ReadConfiguration()
    End Sub

    Friend Shared Sub ReportError(ByVal source As Object, ByVal exception As Object)
        ' Passes source and the cast exception on to ErrorReporter.LogError.
        ErrorHandling2.ErrorReporter.LogError(source, DirectCast(exception, Exception))
    End Sub

    Friend Shared Function AlwaysTrueAlt() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalseAlt() As Boolean
        Return False
    End Function

End Class
End Namespace
