Imports System.Data.SqlServerCe
Imports System.IO

Namespace Persistence
''' <summary>
''' The program's database: the file that the settings name (the data file beside the program),
''' opened through SqlServerCe. A missing file is created and given the tables of Schema.sql,
''' which ships beside the program.
''' </summary>
Public Class Database

    Private ReadOnly _connection As SqlCeConnection
    Private _sessionMode As Boolean
    Private _sessionSetQuery As String = ""
    Private _sessionEndQuery As String = ""

    Public Sub New()
        Me.New(Path.Combine(ErrorHandling2.ErrorReporter.GetAppDirectory(), ErrorHandling2.ErrorReporter.DataName))
    End Sub

    Public Sub New(ByVal fileName As String)
        Dim connectionString As String = "Data Source=" & fileName
        Dim schema() As String = Nothing
        If Not File.Exists(fileName) Then
            schema = File.ReadAllText(Path.Combine(ErrorHandling2.ErrorReporter.GetAppDirectory(), "Schema.sql")).Split(";"c).Where(Function(s) s.Trim().Length > 0).ToArray()
            Call New SqlCeEngine(connectionString).CreateDatabase()
        End If
        _connection = New SqlCeConnection(connectionString)
        _connection.Open()
        If schema IsNot Nothing Then ExecuteInTransaction(schema)
    End Sub

#Region "Session"
    ' While the session mode is set, each read runs the session's set statement before it and its
    ' end statement after it, on the same connection. Callers set the mode before a read and reset
    ' it (with empty statements) after it.
    Friend Sub SetSessionMode(ByVal sessionMode As Boolean)
        _sessionMode = sessionMode
    End Sub

    Friend Sub SetSessionQuery(ByVal setQuery As String)
        _sessionSetQuery = If(setQuery, "")
    End Sub

    Friend Sub SetSessionEndQuery(ByVal endQuery As String)
        _sessionEndQuery = If(endQuery, "")
    End Sub
#End Region

#Region "Reads"
    ''' <summary>Runs a query and returns its rows.</summary>
    Friend Function getDataTByQuery(ByVal sql As String) As DataTable
        Dim table As New DataTable()
        If _sessionMode AndAlso _sessionSetQuery.Trim().Length > 0 Then ExecuteNonQuery(_sessionSetQuery)
        Try
            Using command As New SqlCeCommand(sql, _connection), adapter As New SqlCeDataAdapter(command)
                adapter.Fill(table)
            End Using
        Finally
            If _sessionMode AndAlso _sessionEndQuery.Trim().Length > 0 Then ExecuteNonQuery(_sessionEndQuery)
        End Try
        Return table
    End Function

    ''' <summary>Runs a counting query and returns its single value.</summary>
    Friend Function GetCount(ByVal sql As String) As Integer
        Using command As New SqlCeCommand(sql, _connection)
            Dim value As Object = command.ExecuteScalar()
            If value Is Nothing OrElse IsDBNull(value) Then Return 0
            Return CInt(value)
        End Using
    End Function

    ''' <summary>Runs counting queries and returns the sum of their values.</summary>
    Friend Function GetCountSum(ByVal sqls() As String) As Integer
        Dim total As Integer = 0
        For Each sql As String In sqls
            total += GetCount(sql)
        Next
        Return total
    End Function
#End Region

#Region "Writes"
    ''' <summary>Runs a statement and returns the number of rows it changed.</summary>
    Friend Function ExecuteNonQuery(ByVal sql As String) As Integer
        Return ExecuteNonQuery(sql, Nothing)
    End Function

    ''' <summary>Runs a statement with named values (text, numbers, byte arrays) and returns the number of rows it changed.</summary>
    Friend Function ExecuteNonQuery(ByVal sql As String, ByVal parameters As Dictionary(Of String, Object)) As Integer
        Return ExecuteNonQuery(sql, parameters, Nothing)
    End Function

    ''' <summary>Runs statements in one transaction and returns how many ran; on an error none stays done.</summary>
    Friend Function ExecuteInTransaction(ByVal sqls() As String) As Integer
        Dim count As Integer = 0
        RunInTransaction(Sub(transaction)
                             For Each sql As String In sqls
                                 ExecuteNonQuery(sql, Nothing, transaction)
                                 count += 1
                             Next
                         End Sub)
        Return count
    End Function

    ''' <summary>Runs statements, each with its own named values, in one transaction and returns the rows they changed.</summary>
    Friend Function ExecuteNonQueryBatch(ByVal sqls() As String, ByVal parameters() As Dictionary(Of String, Object)) As Integer
        Dim total As Integer = 0
        RunInTransaction(Sub(transaction)
                             For i As Integer = 0 To sqls.Length - 1
                                 total += ExecuteNonQuery(sqls(i), If(parameters Is Nothing, Nothing, parameters(i)), transaction)
                             Next
                         End Sub)
        Return total
    End Function

    Private Function ExecuteNonQuery(ByVal sql As String, ByVal parameters As Dictionary(Of String, Object), ByVal transaction As SqlCeTransaction) As Integer
        Using command As New SqlCeCommand(sql, _connection)
            command.Transaction = transaction
            If parameters IsNot Nothing Then
                For Each parameter As KeyValuePair(Of String, Object) In parameters
                    command.Parameters.AddWithValue(parameter.Key, parameter.Value)
                Next
            End If
            Return command.ExecuteNonQuery()
        End Using
    End Function

    Private Sub RunInTransaction(ByVal work As Action(Of SqlCeTransaction))
        Using transaction As SqlCeTransaction = _connection.BeginTransaction()
            Try
                work(transaction)
                transaction.Commit()
            Catch
                transaction.Rollback()
                Throw
            End Try
        End Using
    End Sub
#End Region

End Class
End Namespace
