' Stand-in for System.Data.SqlServerCe (SQL Server Compact, the device's embedded database), which
' is not to be had here. It hands everything on to SQLite through Mono.Data.Sqlite, so the database
' file is an SQLite file. Statements pass through as the program writes them; the few SQL Server
' Compact forms that SQLite reads otherwise are translated in SqlCeCommand.Translate.
' Only the types and members the program's database class calls.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    ''' <summary>The error of a failed statement or of a database that cannot be opened.</summary>
    Public Class SqlCeException
        Inherits DbException

        Friend Sub New(ByVal inner As Exception)
            MyBase.New(inner.Message, inner)
        End Sub
    End Class

    ''' <summary>Creates the (empty) database file.</summary>
    Public NotInheritable Class SqlCeEngine
        Private ReadOnly _connectionString As String

        Public Sub New(ByVal connectionString As String)
            _connectionString = connectionString
        End Sub

        Public Sub CreateDatabase()
            Try
                Using connection As New SqliteConnection(_connectionString)
                    connection.Open()
                End Using
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Sub
    End Class

    Public Class SqlCeConnection
        Implements IDisposable

        Friend ReadOnly Inner As SqliteConnection

        ' Like SQL Server Compact, opening does not create a missing file (SqlCeEngine does).
        Public Sub New(ByVal connectionString As String)
            Inner = New SqliteConnection(connectionString & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Try
                Inner.Open()
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Sub

        Public Function BeginTransaction() As SqlCeTransaction
            Return New SqlCeTransaction(Inner.BeginTransaction())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class SqlCeTransaction
        Implements IDisposable

        Friend ReadOnly Inner As SqliteTransaction

        Friend Sub New(ByVal inner As SqliteTransaction)
            Me.Inner = inner
        End Sub

        Public Sub Commit()
            Inner.Commit()
        End Sub

        Public Sub Rollback()
            Inner.Rollback()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class SqlCeCommand
        Implements IDisposable

        Friend ReadOnly Inner As SqliteCommand

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Inner = New SqliteCommand(Translate(commandText), connection.Inner)
        End Sub

        Public WriteOnly Property Transaction As SqlCeTransaction
            Set(ByVal value As SqlCeTransaction)
                Inner.Transaction = If(value Is Nothing, Nothing, value.Inner)
            End Set
        End Property

        Public ReadOnly Property Parameters As SqlCeParameterCollection
            Get
                Return New SqlCeParameterCollection(Inner.Parameters)
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Try
                Return Inner.ExecuteNonQuery()
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Function

        Public Function ExecuteScalar() As Object
            Try
                Return Inner.ExecuteScalar()
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub

        ' SQL Server Compact forms that SQLite reads otherwise. Date columns: SQL Server Compact
        ' reads a date text in the culture's form ('12/15/2026 01:38:11') as a datetime, SQLite
        ' compares text; such literals become sortable text ('2026-12-15 01:38:11').
        Friend Shared Function Translate(ByVal sql As String) As String
            If sql Is Nothing Then Return Nothing
            Return Regex.Replace(sql, "'((?:[^']|'')*)'", Function(m) If(IsDateText(m.Groups(1).Value), "'" & ToSortableDate(m.Groups(1).Value) & "'", m.Value))
        End Function

        Friend Shared Function IsDateText(ByVal text As String) As Boolean
            Dim value As Date
            Return Date.TryParseExact(text, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.GetAllDateTimePatterns("G"), Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, value)
        End Function

        Friend Shared Function ToSortableDate(ByVal value As Object) As String
            If TypeOf value Is String Then value = Date.ParseExact(CStr(value), Globalization.CultureInfo.CurrentCulture.DateTimeFormat.GetAllDateTimePatterns("G"), Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None)
            Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class SqlCeParameterCollection
        Private ReadOnly _inner As SqliteParameterCollection

        Friend Sub New(ByVal inner As SqliteParameterCollection)
            _inner = inner
        End Sub

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqlCeParameter
            If TypeOf value Is Date OrElse (TypeOf value Is String AndAlso SqlCeCommand.IsDateText(CStr(value))) Then value = SqlCeCommand.ToSortableDate(value)
            Dim parameter As New SqliteParameter(parameterName, If(value, DBNull.Value))
            _inner.Add(parameter)
            Return New SqlCeParameter(parameter)
        End Function
    End Class

    Public Class SqlCeParameter
        Friend ReadOnly Inner As SqliteParameter

        Friend Sub New(ByVal inner As SqliteParameter)
            Me.Inner = inner
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Implements IDisposable

        Private ReadOnly _inner As SqliteDataAdapter

        Public Sub New(ByVal selectCommand As SqlCeCommand)
            _inner = New SqliteDataAdapter(selectCommand.Inner)
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Try
                Return _inner.Fill(dataTable)
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _inner.Dispose()
        End Sub
    End Class

End Namespace
