' Wraps MessageBox.Show in shared functions that fix the button set and icon for each kind of
' message, so callers pass only the text, the title and sometimes a default button. Each function
' returns the DialogResult of the modal box for the caller to branch on.
Namespace App.Dialogs
Public Class MessageBoxes

    Public Shared Function ShowInformation(_message As String, _title As String, Optional _defaultButton As Windows.Forms.MessageBoxDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button1) As System.Windows.Forms.DialogResult
        Return MessageBox.Show(_message, _title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Function

    Public Shared Function ShowWarning(_message As String, _title As String) As System.Windows.Forms.DialogResult
        Return MessageBox.Show(_message, _title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
    End Function

    Public Shared Function ShowError(_message As String, _title As String, Optional _defaultButton As Windows.Forms.MessageBoxDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button1) As System.Windows.Forms.DialogResult
        ' This box offers Yes and No rather than OK, so callers get DialogResult.Yes or
        ' DialogResult.No back. Yes is preselected unless the caller passes another default
        ' button.
        Return MessageBox.Show(_message, _title, MessageBoxButtons.YesNo, MessageBoxIcon.Hand, _defaultButton)
    End Function

    Public Shared Function ConfirmOkCancel(_message As String, _title As String, Optional _defaultButton As Windows.Forms.MessageBoxDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button2) As System.Windows.Forms.DialogResult
        ' The default is Button2, which is Cancel, so pressing Enter without choosing leaves the
        ' action undone.
        Return MessageBox.Show(_message, _title, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, _defaultButton)
    End Function

    Public Shared Function ConfirmYesNo(_message As String, _title As String, Optional _defaultButton As Windows.Forms.MessageBoxDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button2) As System.Windows.Forms.DialogResult
        ' The default is Button2, which is No, so a reflexive Enter declines.
        Return MessageBox.Show(_message, _title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _defaultButton)
    End Function

    Public Shared Function ConfirmYesNoAlternate(_message As String, _title As String, Optional _defaultButton As Windows.Forms.MessageBoxDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button2) As System.Windows.Forms.DialogResult
        ' This builds the same Yes/No question box as ConfirmYesNo, with the same default.
        Return MessageBox.Show(_message, _title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _defaultButton)
    End Function

End Class
End Namespace
