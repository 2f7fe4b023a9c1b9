Namespace Common
Public Partial Class MessageDialogs
    ''' <summary>
    ''' Instances run the base constructor and then Initialize, while every dialog helper below is
    ''' Shared and needs no instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Initialize gets this object only after MyBase.New has finished, so base state is in
        ' place when it runs.
        Initialize(Me)
    End Sub

    ''' <summary>
    ''' The dialog shows a single OK button, so the caller can only read back OK from the result.
    ''' </summary>
    Public Shared Function ShowInfo(ByVal message_text As String, ByVal caption As String, Optional ByVal default_button As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        Return MessageBox.Show(message_text, caption, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Exclamation gives the warning icon, and with one OK button the default-button choice has
    ''' nothing else to pick.
    ''' </summary>
    Public Shared Function ShowWarning(ByVal message_text As String, ByVal caption As String) As DialogResult
        Return MessageBox.Show(message_text, caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Hand shows the error icon; focus stays on Yes unless the caller passes another default.
    ''' </summary>
    Public Shared Function AskYesNoError(ByVal message_text As String, ByVal caption As String, Optional ByVal default_button As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        ' A YesNo box offers no Cancel, so the result is DialogResult.Yes or DialogResult.No.
        Return MessageBox.Show(message_text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Hand, default_button)
    End Function

    ''' <summary>
    ''' Focus defaults to Button2, so pressing Enter picks Cancel unless the caller passes Button1.
    ''' </summary>
    Public Shared Function AskOkCancel(ByVal message_text As String, ByVal caption As String, Optional ByVal default_button As MessageBoxDefaultButton = MessageBoxDefaultButton.Button2) As DialogResult
        ' Pressing Escape or closing the box returns Cancel, the same as clicking it.
        Return MessageBox.Show(message_text, caption, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, default_button)
    End Function

    ''' <summary>
    ''' Defaults to No; AskYesNoConfirm shows the same dialog.
    ''' </summary>
    Public Shared Function AskYesNoQuestion(ByVal message_text As String, ByVal caption As String, Optional ByVal default_button As MessageBoxDefaultButton = MessageBoxDefaultButton.Button2) As DialogResult
        Return MessageBox.Show(message_text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, default_button)
    End Function

    ''' <summary>
    ''' Button2 is No in a YesNo box, so pressing Enter alone answers No.
    ''' </summary>
    Public Shared Function AskYesNoConfirm(ByVal message_text As String, ByVal caption As String, Optional ByVal default_button As MessageBoxDefaultButton = MessageBoxDefaultButton.Button2) As DialogResult
        Return MessageBox.Show(message_text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, default_button)
    End Function
End Class
End Namespace
