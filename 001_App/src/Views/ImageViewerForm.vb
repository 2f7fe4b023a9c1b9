' Holds the viewer form's constructor and a private helper that switches between a visible wait
' cursor and a hidden default cursor.
Namespace Views
Partial Public Class ImageViewerForm

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	''' <summary>
	''' True sets and shows the wait cursor; false restores the default cursor and also hides it,
	''' then the form repaints.
	''' </summary>
	Private Sub SetCursor(ByVal bShow As Boolean)
		If bShow Then
			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
			System.Windows.Forms.Cursor.Show()
		Else
			System.Windows.Forms.Cursor.Current = Cursors.Default
			System.Windows.Forms.Cursor.Hide()
		End If
		Me.Refresh()
	End Sub

End Class
End Namespace
