' Main window code that receives key presses and check box changes.
Namespace App.Ui
    Public Class MainForm

        ''' <summary>
        ''' Each key is tested on its own, so a single press matches at most one of these checks,
        ''' and every branch is empty, so no key does anything yet.
        ''' </summary>
        Private Sub MainForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
            If e.KeyCode = Keys.F1 Then
            End If
            If e.KeyCode = Keys.F2 Then
            End If
            If e.KeyCode = Keys.Up Then
            End If
            If e.KeyCode = Keys.Down Then
            End If
            If e.KeyCode = Keys.Left Then
            End If
            If e.KeyCode = Keys.Right Then
            End If
            If e.KeyCode = Keys.Return Then
            End If
            ' D1 to D9 and D0 are the top-row digit keys; number-pad keys arrive with other key
            ' codes and match none of these checks.
            If e.KeyCode = Keys.D1 Then
            End If
            If e.KeyCode = Keys.D2 Then
            End If
            If e.KeyCode = Keys.D3 Then
            End If
            If e.KeyCode = Keys.D4 Then
            End If
            If e.KeyCode = Keys.D5 Then
            End If
            If e.KeyCode = Keys.D6 Then
            End If
            If e.KeyCode = Keys.D7 Then
            End If
            If e.KeyCode = Keys.D8 Then
            End If
            If e.KeyCode = Keys.D9 Then
            End If
            If e.KeyCode = Keys.F8 Then
            End If
            If e.KeyCode = Keys.D0 Then
            End If
            If e.KeyCode = Keys.F9 Then
            End If
        End Sub

        ''' <summary>
        ''' Runs whenever CheckBox1 changes state, including the indeterminate state, but its body
        ''' does nothing.
        ''' </summary>
        Private Sub CheckBox1_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged

        End Sub
    End Class
End Namespace
