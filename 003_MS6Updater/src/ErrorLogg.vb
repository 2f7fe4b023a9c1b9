' Appends exception details as a labelled text block to a log file in the shared application
' folder. When the log grows past 10,000,000 bytes it is rolled over to a single ".old" copy. Logg
' passes the fixed name "Error_Updater" and an empty extra-info string to LogTextFile. LogTextFile
' checks the size, builds and appends the block, then grants user rights when this call created
' the file. CreateErrorString builds a one-line, pipe-separated form of the same fields.
Imports System.IO

Public Class ErrorLogg
    ''' <summary>
    ''' Extra info is always empty here, so the "Zusatzinfo" line of each entry is blank.
    ''' </summary>
    Friend Shared Sub Logg(ByVal Except As Exception)
        Dim s As String = ""
        LogTextFile(Except, s, "Error_Updater")
    End Sub


    Private Shared Sub LogTextFile(ByVal Except As Exception, ByRef strInfo As String, ByVal fileName As String)
        Dim bFileExists As Boolean

        Dim strPath As String = GlobalData.SHARED_APP_FOLDER

        ' This stays True only if the log existed and was not rolled over, and it decides whether
        ' rights are added at the end.
        bFileExists = False
        If File.Exists(strPath & "\" & fileName & ".log") = True Then
            bFileExists = True
            Dim logFile As FileInfo = My.Computer.FileSystem.GetFileInfo(strPath & "\" & fileName & ".log")
            ' For example, a 10,000,001-byte log is moved to ".old", replacing any earlier one, so
            ' at most the current log and one old copy are kept.
            If logFile.Length > 10000000 Then
                If File.Exists(strPath & "\" & fileName & ".old") Then
                    ' File.Move throws when the target already exists, so the old copy is deleted
                    ' first.
                    File.Delete(strPath & "\" & fileName & ".old")
                End If
                File.Move(strPath & "\" & fileName & ".log", strPath & "\" & fileName & ".old")
                bFileExists = False
            End If
        End If

        Dim strFehlerString As String = ""
        Dim objStreamWriter As StreamWriter = Nothing
        Dim strExceptiontext As String = ""

        ' Any failure while building or writing, such as TargetSite being Nothing for an exception
        ' that was never thrown, is swallowed and that entry is lost.
        Try
            strFehlerString = strFehlerString & "Programm/Titel: " & Application.ProductName & System.Environment.NewLine
            strFehlerString = strFehlerString & "Datum/Zeit    : " & System.DateTime.Now.ToString & System.Environment.NewLine
            strFehlerString = strFehlerString & "Location      : " & Except.TargetSite.ReflectedType.Name & System.Environment.NewLine
            strFehlerString = strFehlerString & "Procedur      : " & Except.TargetSite.Name & System.Environment.NewLine
            strFehlerString = strFehlerString & "Message       : " & Except.Message & System.Environment.NewLine
            strFehlerString = strFehlerString & "Source        : " & Except.Source & System.Environment.NewLine
            strFehlerString = strFehlerString & "Text          : " & Except.ToString & System.Environment.NewLine
            If Not Except.InnerException Is Nothing Then
                If Not Except.InnerException.Message Is Nothing Then
                    strFehlerString = strFehlerString & "Innerexception: " & Except.InnerException.Message & System.Environment.NewLine
                End If
            End If
            strFehlerString = strFehlerString & "Zusatzinfo    : " & strInfo & System.Environment.NewLine
            ' True appends to an existing file, and Encoding.Default uses the system ANSI code
            ' page. Because the block already ends in a newline, WriteLine leaves a blank line
            ' between entries.
            objStreamWriter = New StreamWriter(strPath & "\" & fileName & ".log", True, System.Text.Encoding.Default)
            objStreamWriter.WriteLine(strFehlerString)

        Catch ex As Exception

        Finally
            ' Closing in Finally releases the file even after a failed write, before rights are
            ' changed below.
            If Not objStreamWriter Is Nothing Then
                objStreamWriter.Close()
                objStreamWriter.Dispose()
            End If
        End Try

        'Beim ersten Anlage des File den SolneTro User rechte für
        'Create und write Daten geben
        If bFileExists = False Then
            ' Only a log created by this call, new or after a rollover, gets the user rights. This
            ' runs after the writer is closed.
            GlobalData.AddUsersToFileSecurity(strPath & "\" & fileName & ".log")
        End If
    End Sub

    ''' <summary>
    ''' The version field comes after the product name, and an empty field stands in when there is
    ''' no inner exception. For example: "Name|1.0|date|Class|Proc|msg|src|text||info".
    ''' </summary>
    Private Shared Function CreateErrorString(ByVal Except As Exception, ByVal strInfo As String) As String
        Dim strFehlerString As String = ""
        Dim strSplitter As String = "|"
        Try
            strFehlerString = strFehlerString & Application.ProductName & strSplitter & Application.ProductVersion & strSplitter
            strFehlerString = strFehlerString & System.DateTime.Now.ToString & strSplitter
            strFehlerString = strFehlerString & Except.TargetSite.ReflectedType.Name & strSplitter
            strFehlerString = strFehlerString & Except.TargetSite.Name & strSplitter
            strFehlerString = strFehlerString & Except.Message & strSplitter
            strFehlerString = strFehlerString & Except.Source & strSplitter
            strFehlerString = strFehlerString & Except.ToString & strSplitter
            If Not Except.InnerException Is Nothing Then
                If Not Except.InnerException.Message Is Nothing Then
                    strFehlerString = strFehlerString & Except.InnerException.Message & strSplitter
                End If
            Else
                strFehlerString = strFehlerString & "" & strSplitter
            End If
            strFehlerString = strFehlerString & strInfo


        Catch ex As Exception

        End Try
        ' If building fails partway, the fields appended so far are returned.
        Return strFehlerString
    End Function
End Class
