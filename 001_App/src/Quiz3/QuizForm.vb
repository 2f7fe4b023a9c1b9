' Shows a form whose two radio buttons hold a question-or-answer choice, and closes it from a menu
' item or from either of two hardware keys. Setting CurrentState checks the matching radio button.
' Closing writes the checked button back into the same field, so CurrentState read afterwards
' reports the choice. Both hardware keys end up in miClose_Click.
Namespace Quiz3
Public Class QuizForm
    Dim eSw As Microsoft.WindowsCE.Forms.HardwareButton
    Dim backSw As Microsoft.WindowsCE.Forms.HardwareButton
    Dim isFlipped As Boolean = False
    Dim isTabIndex1Last As Boolean = False
    Dim isTabIndex1GotFocus As Boolean = False
    Dim iState As Byte = 1

    Public Sub New()

        Call InitializeInstance(Me)

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Zero checks the question button and any other value checks the answer button, while the
    ''' getter returns the stored byte unchanged.
    ''' </summary>
    Friend Property CurrentState() As Byte
        Get
            Return iState
        End Get
        Set(ByVal value As Byte)
            iState = value
            If value = 0 Then
                rbQuestion.Checked = True
            Else
                rbAnswer.Checked = True
            End If
        End Set
    End Property

    Private Sub QuizForm_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = ErrorHandling2.ErrorReporter.DataInputFormTitle
        Me.BackColor = ErrorHandling2.ErrorReporter.GetFormBackColor()

        Label1.BackColor = Me.BackColor
        Label2.BackColor = Me.BackColor
        Label2.ForeColor = System.Drawing.Color.DarkOrange

        Me.ControlBox = False
        Me.MinimizeBox = False

        Call SetupEscapeButton()

        isTabIndex1Last = True

    End Sub

    Private Sub SetupEscapeButton()

        ' KeyPreview lets the form's KeyUp handler see keys even while a child control has focus.
        Me.KeyPreview = True

        eSw = New Microsoft.WindowsCE.Forms.HardwareButton
        backSw = New Microsoft.WindowsCE.Forms.HardwareButton

        Try
            eSw.AssociatedControl = CType(Me, System.Windows.Forms.Control)
            backSw.AssociatedControl = CType(Me, System.Windows.Forms.Control)

            eSw.HardwareKey = Microsoft.WindowsCE.Forms.HardwareKeys.ApplicationKey1
            backSw.HardwareKey = Microsoft.WindowsCE.Forms.HardwareKeys.ApplicationKey2

            ' These assignments replace the keys set just above, and they must match the codes
            ' computed in HardwareButton_Pressed for a press to close the form.
            eSw.HardwareKey = CType(192 + Licensing.ProductConfig.GetMajorVersion(), Microsoft.WindowsCE.Forms.HardwareKeys)
            backSw.HardwareKey = CType(192 + Licensing.ProductConfig.GetMinorVersion(), Microsoft.WindowsCE.Forms.HardwareKeys)

        Catch ex As Exception
        End Try

    End Sub

    Private Sub HardwareButton_Pressed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        Try
            Select Case CType(e.KeyCode, Microsoft.WindowsCE.Forms.HardwareKeys)

                ' Sender and event arguments are passed as Nothing because miClose_Click does not
                ' read them.
                Case CType(192 + Licensing.ProductConfig.GetMajorVersion(), Microsoft.WindowsCE.Forms.HardwareKeys)

                    Call miClose_Click(Nothing, Nothing)

                Case CType(192 + Licensing.ProductConfig.GetMinorVersion(), Microsoft.WindowsCE.Forms.HardwareKeys)

                    Call miClose_Click(Nothing, Nothing)

            End Select

        Catch ex As Exception
        End Try

    End Sub

    Private Sub miClose_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                    Handles miClose.Click

        ' Storing 0 or 1 here lets CurrentState report the choice once the form has closed.
        If rbQuestion.Checked = True Then
            iState = 0
        Else
            iState = 1
        End If

        ' A failure while detaching the menu is shown but does not stop the Close call below.
        Try
            MainMenu1.MenuItems.Clear()
            MainMenu1 = Nothing
            Me.Menu = Nothing

        Catch ex As Exception
            Call ErrorHandling2.ErrorReporter.ShowError(ex, True)
        End Try

        Me.Close()
    End Sub

End Class
End Namespace
