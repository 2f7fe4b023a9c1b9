' Shared error reporting and startup helpers. Every LogError overload forwards to the
' four-parameter LogError. That method builds a text report of the exception, appends it to a log
' file in the assembly's directory when LogLevel is above zero, and can show a warning dialog.
' CreateProgramShortcut writes a text file into the Start menu Programs folder, guarded by a
' marker file in the same directory that GetAppDirectory returns. The settings-table helpers check
' and set one row of a two-column table obtained from the data object.
Imports System.Text
Imports System.IO
Imports System.Reflection
Imports CompatHelpers = Interop.DataOperations
Imports MessageBoxes = Common.MessageDialogs

Namespace ErrorHandling2
Partial Public Class ErrorReporter

    ''' <summary>
    ''' Shared fields are set once, when the class is first used; their text comes from
    ''' Utilities.DecodeBase64Text.
    ''' </summary>
    Public Shared ApplicationTitle As String = Utilities.DecodeBase64Text("TQBlAG0AbwBTAHQAZQBwADYA")

    ''' <summary>
    ''' Any value above zero enables writing to the log file; zero or less skips the file, but the
    ''' dialog can still appear.
    ''' </summary>
    Public Shared LogLevel As Integer = 1

    Public Shared SettingText As String = Utilities.DecodeBase64Text("")
    Public Shared DataName As String = Utilities.DecodeBase64Text("RABhAHQAYQBfAE0AbwBiAGkAbABlAC4AcwBkAGYA")

    Public Shared MachineText As String = Utilities.DecodeBase64Text("")

    Public Shared UsePrimaryColor As Boolean = True

    Private Shared PrimaryColor As Color = Color.FromArgb(83, 98, 147)

    Public Shared SecondaryColor As Color = Color.FromArgb(170, 183, 217)

    ''' <summary>
    ''' Returns PrimaryColor while UsePrimaryColor is True, otherwise SecondaryColor; PrimaryColor
    ''' is private, so callers reach it only through this property.
    ''' </summary>
    Public Shared ReadOnly Property CurrentColor() As Color
        Get
            If UsePrimaryColor Then
                Return PrimaryColor
            End If
            Return SecondaryColor
        End Get
    End Property

#Region "Error Logging Methods"

    Friend Shared Function GetTimestamp() As String
        ' Eleven slots, indices 0 to 10, alternate between formatted date or time numbers and
        ' separator text; String.Concat joins them in index order.
        Dim pts(10) As String

        pts(0) = Now.Month.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        pts(1) = Utilities.DecodeBase64Text("LwA=")
        pts(2) = Now.Day.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        pts(3) = Utilities.DecodeBase64Text("LwA=")
        pts(4) = Now.Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA="))
        pts(5) = Utilities.DecodeBase64Text("IAA=")
        pts(6) = Now.Hour.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        pts(7) = Utilities.DecodeBase64Text("OgA=")
        pts(8) = Now.Minute.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        pts(9) = Utilities.DecodeBase64Text("OgA=")
        pts(10) = Now.Second.ToString(Utilities.DecodeBase64Text("MAAwAA=="))

        Return String.Concat(pts)
    End Function
    ''' <summary>
    ''' Overloads without a showMessage argument and without a sender default to no dialog.
    ''' </summary>
    Public Shared Sub LogError(ByVal ex As Exception)
        LogError(Nothing, ex, "", False)
    End Sub
    Public Shared Sub LogError(ByVal ex As Exception, ByVal showMessage As Boolean)
        LogError(Nothing, ex, "", showMessage)
    End Sub
    Public Shared Sub LogError(ByVal ex As Exception, ByVal message As String)
        LogError(Nothing, ex, message, False)
    End Sub
    ''' <summary>
    ''' Passes an empty message to the three-argument overload, which passes showMessage True, so
    ''' LogError(sender, ex) shows a dialog while LogError(ex) does not.
    ''' </summary>
    Public Shared Sub LogError(ByVal sender As Object, ByVal ex As Exception)
        LogError(sender, ex, "")
    End Sub
    Public Shared Sub LogError(ByVal sender As Object, ByVal ex As Exception, ByVal showMessage As Boolean)
        ' Nothing as the message drops the message section entirely, whereas an empty string keeps
        ' its heading with no text after it.
        LogError(sender, ex, Nothing, showMessage)
    End Sub
    Public Shared Sub LogError(ByVal sender As Object, ByVal ex As Exception, ByVal message As String)
        LogError(sender, ex, message, True) ' true as a default for backward compatibility with prior code
    End Sub

    ' main method. Most internal calls lead to here. If necessary, just modify this 1 method to customize code for all calls
    Public Shared Sub LogError(ByVal sender As Object, ByVal ex As Exception, ByVal message As String, ByVal showMessage As Boolean)

        Dim sb As StringBuilder
        Dim time As String
        Dim exceptionType, senderType As Type
        Dim extraText, warningText As String
        Dim hk As DateTime

        hk = Now
        ' The time is read once and formatted with DateTime.ToString(), so its layout follows the
        ' current culture.
        time = hk.ToString()

        sb = New StringBuilder(Utilities.DecodeBase64Text(""))

        Cursor.Current = Cursors.Default
        Cursor.Hide()

        sb.Append(Utilities.DecodeBase64Text("OgANAAoA"))
        sb.Append(time & Utilities.DecodeBase64Text("DQAKAA=="))
        sb.Append(Utilities.DecodeBase64Text(""))
        sb.Append(Utilities.DecodeBase64Text("OgANAAoA"))
        ' ex must not be Nothing; reading ex.Message would throw before anything is logged.
        ' Message and StackTrace are appended with no separator between them.
        sb.Append(ex.Message)
        sb.Append(ex.StackTrace)

        ' Only the first inner exception's message is included; deeper inner exceptions and the
        ' inner stack trace are not.
        If ex.InnerException IsNot Nothing Then
            sb.Append(Utilities.DecodeBase64Text("DQAKAA0ACgBJAG4AbgBlAHIAZQB4AGMAZQBwAHQAaQBvAG4A"))
            sb.Append(Utilities.DecodeBase64Text("OgANAAoA"))
            sb.Append(ex.InnerException.Message)
        End If

        If message IsNot Nothing Then
            sb.Append(Utilities.DecodeBase64Text("DQAKAA0ACgBaAHUAcwDkAHQAegBsAGkAYwBoAGUAIABNAGUAbABkAHUAbgBnAA=="))
            sb.Append(Utilities.DecodeBase64Text("OgANAAoA"))
            sb.Append(message)
        End If

        exceptionType = ex.GetType()
        sb.Append(Utilities.DecodeBase64Text(""))
        sb.Append(Utilities.DecodeBase64Text("OgANAAoA"))
        sb.Append(exceptionType.FullName.ToString())

        ' The sender's type is added only when a sender was passed.
        If sender IsNot Nothing Then
            senderType = sender.GetType()
            sb.Append(Utilities.DecodeBase64Text("DQAKAA0ACgBBAHUAZgByAHUAZgBlAHIAdAB5AHAAZQA="))
            sb.Append(Utilities.DecodeBase64Text("OgANAAoA"))
            sb.Append(senderType.FullName.ToString())
        End If

        If LogLevel > 0 Then
            Dim assemblyName As String, logDir As String
            assemblyName = ""
            logDir = ""
            extraText = Utilities.DecodeBase64Text("")
            ' The outer Try swallows failures in the name and directory lookups and the inner Try
            ' swallows open and write failures, so logging never throws to the caller, and the
            ' dialog step still runs.
            Try

                assemblyName = Assembly.GetExecutingAssembly().GetName().Name

                logDir = GetAppDirectory()

                Dim writer As StreamWriter = Nothing
                Try
                    ' File.AppendText creates the file if it is missing and appends otherwise, so
                    ' reports accumulate across runs.
                    writer = File.AppendText(Path.Combine(logDir, assemblyName & Utilities.DecodeBase64Text("")))

                    writer.WriteLine(sb.ToString() & Utilities.DecodeBase64Text("DQAKAA==") & extraText & Utilities.DecodeBase64Text("DQAKAA=="))
                    writer.Flush()
                Catch ex2 As Exception

                Finally
                    ' writer stays Nothing if AppendText threw, so it is closed only when it was
                    ' actually opened.
                    If Not (writer Is Nothing) Then
                        writer.Close()
                    End If
                End Try

            Catch ex0 As Exception

            End Try

        End If

        If showMessage = True Then
            ' The dialog shows only the outer and inner messages, never the stack trace or type
            ' names.
            warningText = ex.Message
            If ex.InnerException IsNot Nothing Then
                warningText = warningText & Utilities.DecodeBase64Text("DQAKAA==") & ex.InnerException.Message
            End If
            MessageBoxes.ShowWarning(warningText, Utilities.DecodeBase64Text(""))
        End If

    End Sub

#End Region

    ' returns the directory of the executing assembly
    Public Shared Function GetAppDirectory() As String
        Dim cb As String
        Dim cd As String

        cb = Assembly.GetExecutingAssembly().GetName().CodeBase
        cd = Path.GetDirectoryName(New Uri(cb).LocalPath)

        Return cd
    End Function

    Friend Shared Sub CreateProgramShortcut(ByVal db As CompatHelpers)

        Dim appName As String
        Dim fileName As String
        Dim targetDirectory As String

        appName = Utilities.DecodeBase64Text("TQBlAG0AbwBTAHQAZQBwADYA")
        fileName = ""
        targetDirectory = ""

        Try

            ' Both the file path and the target directory are built from the user's Start menu
            ' Programs folder.
            fileName = Environment.GetFolderPath(Environment.SpecialFolder.Programs) & Utilities.DecodeBase64Text("XAA=") & appName & Utilities.DecodeBase64Text("LgBsAG4AawA=")
            targetDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Programs)

            If fileName.Length <> 0 Then
                If Directory.Exists(targetDirectory) Then

                    ' The file is written only if the folder exists, neither the target file nor a
                    ' file named just appName exists there, and the marker file is missing.
                    If Not File.Exists(fileName) Then
                        If Not File.Exists(targetDirectory & Utilities.DecodeBase64Text("XAA=") & appName) Then
                            If MarkerFileMissing() Then

                                Dim new_fileName As String = Utilities.DecodeBase64Text("IgA=") & Assembly.GetExecutingAssembly().GetName().CodeBase & Utilities.DecodeBase64Text("IgA=")

                                ' File.CreateText creates or overwrites the file; if it throws,
                                ' the outer Catch swallows the error and nothing is closed.
                                Dim outFileStream As StreamWriter = File.CreateText(fileName)

                                Try
                                    ' The line holds the length of the quoted text, a separator,
                                    ' and then the text; for example, a 40-character value is
                                    ' written as 40, the separator, and the value.
                                    outFileStream.WriteLine(new_fileName.Length.ToString() & Utilities.DecodeBase64Text("IwA=") & new_fileName)
                                Catch ex1 As Exception

                                Finally
                                    outFileStream.Close()
                                End Try

                            End If
                        End If
                    End If
                End If

            End If

        Catch ex As Exception

        End Try

        ' The marker is written whether or not the file was created, so later calls see
        ' MarkerFileMissing return False and skip creation.
        WriteMarkerFile()
    End Sub

    ''' <summary>
    ''' Returns True when the table is missing, does not have exactly two columns, or an exception
    ''' occurs. Returns False for fewer than three rows or no matching row. Otherwise it returns
    ''' whether the matching row's value is below 1: 0 gives True and 1 gives False.
    ''' </summary>
    Private Shared Function CheckStartEntry(ByVal db As CompatHelpers) As Boolean
        Try

            Dim ba As DataTable = Nothing

            ba = db.GetSettingsTable()

            If ba Is Nothing Then
                Return True
            End If

            If ba.Columns.Count <> 2 Then
                Return True
            End If

            If ba.Rows.Count < 3 Then
                Return False
            End If

            Dim im As Integer

            For im = 0 To ba.Rows.Count - 1

                ' The first matching row decides the result; later rows are not examined.
                If ba.Rows(im)(Utilities.DecodeBase64Text("")) = Utilities.DecodeBase64Text("RgBpAHIAcwB0AFMAdABhAHIAdAA=") Then
                    Return CInt(ba.Rows(im)(Utilities.DecodeBase64Text(""))) < 1
                End If

            Next im

            Return False
        Catch ex As Exception

            Return True

        End Try
    End Function

    ''' <summary>
    ''' Applies the same checks as CheckStartEntry, but every failure returns False. The matching
    ''' row is set to 1, and db.InitializeDataSet is called only when the value actually changed.
    ''' Any found row returns True, after which CheckStartEntry returns False.
    ''' </summary>
    Private Shared Function UpdateStartEntry(ByVal db As CompatHelpers) As Boolean
        Try

            Dim table As DataTable = Nothing

            table = db.GetSettingsTable()

            Dim im As Integer
            If table Is Nothing Then
                Return False
            End If

            If table.Columns.Count <> 2 Then
                Return False
            End If

            If table.Rows.Count < 3 Then
                Return False
            End If

            For im = 0 To table.Rows.Count - 1

                If table.Rows(im)(Utilities.DecodeBase64Text("")) = Utilities.DecodeBase64Text("RgBpAHIAcwB0AFMAdABhAHIAdAA=") Then
                    If table.Rows(im)(Utilities.DecodeBase64Text("")) <> 1 Then
                        table.Rows(im)(Utilities.DecodeBase64Text("")) = 1
                        db.InitializeDataSet()
                    End If
                    Return True
                End If

            Next im

            Return False

        Catch ex As Exception

            Return False

        End Try
    End Function

    ''' <summary>
    ''' Appends a line to the marker file in the application directory and returns True only when
    ''' the open, write and flush succeed; the Return inside Try still runs Finally, which closes
    ''' the writer.
    ''' </summary>
    Private Shared Function WriteMarkerFile() As Boolean
        Dim logDir As String

        Try

            logDir = GetAppDirectory()

            Dim writer As StreamWriter = Nothing
            Try
                writer = File.AppendText(Path.Combine(logDir, Utilities.DecodeBase64Text("")))

                writer.WriteLine(Utilities.DecodeBase64Text(""))
                writer.Flush()
                Return True
            Catch ex0 As Exception

            Finally
                If Not (writer Is Nothing) Then
                    writer.Close()
                End If
            End Try

        Catch ex As Exception

        End Try

        Return False
    End Function

    Private Shared Function MarkerFileMissing() As Boolean
        Dim logDir As String

        Try

            logDir = GetAppDirectory()

            ' Uses the same path as WriteMarkerFile, so a successful write makes this return
            ' False.
            Return Not (File.Exists(Path.Combine(logDir, Utilities.DecodeBase64Text(""))))

        Catch ex As Exception

            ' Any failure counts as missing, which lets CreateProgramShortcut go ahead with
            ' writing the file.
            Return True

        End Try
    End Function

End Class
End Namespace
