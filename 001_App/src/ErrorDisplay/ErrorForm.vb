' Shows an error message on a Windows CE form tinted with the error reporter's current colour, and
' closes it from a menu item or either of two hardware buttons. Callers store the text with
' SetErrorText before the form loads, because Load copies it into txtError once. Load also binds
' the two buttons, and KeyUp recomputes the same key codes to recognise them.
Imports Microsoft.WindowsCE.Forms

Namespace ErrorDisplay
Public Class ErrorForm


    Private m_sName As String = ""
    Dim m_sHome As HardwareButton
    Dim m_sStart As HardwareButton
    Private m_bFlag As Boolean = False


    Public Function GetErrorText() As String
        Return m_sName
    End Function

    Public Sub SetErrorText(ByVal Value As String)
        m_sName = Value
    End Sub

    Private Sub frmError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = ErrorHandling2.ErrorReporter.CurrentColor
        Me.txtError.Text = m_sName
        setApplicationButtons()
    End Sub
    Private Sub setApplicationButtons()

        ' Lets the form's KeyUp see button presses even while txtError or another child control
        ' has focus.
        Me.KeyPreview = True

        m_sHome = New HardwareButton
        m_sStart = New HardwareButton

        Try
            m_sHome.AssociatedControl = Me
            m_sStart.AssociatedControl = Me

            m_sHome.HardwareKey = HardwareKeys.ApplicationKey1
            m_sStart.HardwareKey = HardwareKeys.ApplicationKey2
            ' The key code is 192 plus the version number, so a major version of 1 gives code 193.
            ' KeyUp must compute the same value.
            m_sHome.HardwareKey = CType(192 + Licensing.ProductConfig.GetMajorVersion(), HardwareKeys)
            m_sStart.HardwareKey = CType(192 + Licensing.ProductConfig.GetMinorVersion(), HardwareKeys)

        Catch ex As Exception
            ' catch any exception.
            ' This can occur if you use a Pocket PC device emulator; for example,
            ' the Pocket PC 2003 SDK uses an emulator in which the hard keys do not exist
        End Try
    End Sub
    Private Sub Form1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            Dim hKeys As HardwareKeys = e.KeyCode
            Select Case hKeys
                ' Any key code other than the two computed values falls through both Select blocks
                ' and does nothing.
                Case CType(192 + Licensing.ProductConfig.GetMajorVersion(), HardwareKeys)
                    miClose_Click(Nothing, Nothing)
                    Return
            End Select


            Select Case hKeys
                Case CType(192 + Licensing.ProductConfig.GetMinorVersion(), HardwareKeys)
                    miClose_Click(Nothing, Nothing)
                    Return
            End Select


        Catch ex As Exception

        End Try
    End Sub

    Private Sub miClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miClose.Click
        ' Clearing the text first means GetErrorText returns an empty string after closing, even
        ' if the menu teardown below throws.
        m_sName = ""
        Try
            Me.MainMenu1.MenuItems.Clear()
            Me.MainMenu1 = Nothing

            Me.Menu = Nothing


        Catch ex As Exception
            ErrorHandling2.ErrorReporter.LogError(ex, True)
        End Try
        Me.Close()
    End Sub
End Class
End Namespace
