Namespace ErrorHandling2
''' <summary>
''' The names the screens, the data store and the licence store use for the members of this class.
''' </summary>
Partial Public Class ErrorReporter
    Friend Shared Function FormTitle() As String
        Return ApplicationTitle
    End Function

    Friend Shared Function DataInputFormTitle() As String
        Return ApplicationTitle
    End Function

    ' 002's SettingText carries no name, so the settings file beside the data gets its own.
    Friend Shared Function SettingsFileName() As String
        Return "Settings.xml"
    End Function

    ' Its one caller writes the settings data set, so it names the settings file, not the database.
    Friend Shared Function DataFileName() As String
        Return SettingsFileName()
    End Function

    Friend Shared Function GetFormBackColor() As Color
        Return CurrentColor
    End Function

    Friend Shared Function GetBackColor() As Color
        Return CurrentColor
    End Function

    Friend Shared Function npz() As String
        Return GetAppDirectory()
    End Function

    Friend Shared Sub npu(ByVal ex As Exception, ByVal message As String)
        LogError(ex, message)
    End Sub

    Friend Shared Sub Report(ByVal sender As Object, ByVal ex As Exception, ByVal showMessage As Boolean)
        LogError(sender, ex, showMessage)
    End Sub

    Friend Shared Sub ReportError(ByVal ex As Exception, ByVal showMessage As Boolean)
        LogError(ex, showMessage)
    End Sub

    Friend Shared Sub ReportErrorFromSender(ByVal sender As Object, ByVal ex As Exception)
        LogError(sender, ex)
    End Sub

    Friend Shared Sub HandleException(ByVal ex As Exception, ByVal showMessage As Boolean)
        LogError(ex, showMessage)
    End Sub

    Friend Shared Sub ShowError(ByVal ex As Exception, ByVal showMessage As Boolean)
        LogError(ex, showMessage)
    End Sub

    Friend Shared Sub Initialize(ByVal instance As Object)
    End Sub
End Class
End Namespace
