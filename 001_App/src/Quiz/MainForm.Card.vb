Namespace Quiz
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the card the caller chose (its id is held by the data operations) and shows it:
    ''' texts, level, the multiple-choice answers, pictures and sounds. The lesson's cards are kept
    ''' for the duplicate check of CommitRecord.
    ''' </summary>
    Private Function LoadCard() As Boolean
        ' The card is read by the index that the data operations report as selected. When nothing
        ' comes back, the method returns False before touching any control.
        _activeItem = _store.LoadCard(_store.GetSelectedIndex())
        If _activeItem Is Nothing Then
            Return False
        End If
        _cardTable = _store.GetLessonCardTable()

        Me.txtQuestion.Text = _activeItem.Title
        Me.txtAnswer.Text = _activeItem.Label
        ' Retries feeds the status display, and ParseSegments fills the multiple-choice rows from
        ' the card's Label.
        ShowStatus(_activeItem.Retries)
        ParseSegments(_activeItem)

        ' Server holds the question picture and Address the answer picture; Domain and Path hold
        ' the two sound names. Pictures are shown only when their file exists, while sound paths
        ' are kept even when the file is missing.
        ShowStoredPicture(Me.picInputQ, _activeItem.Server)
        ShowStoredPicture(Me.picInput, _activeItem.Address)
        _questionSoundPath = StoredMediaPath(_activeItem.Domain)
        _answerSoundPath = StoredMediaPath(_activeItem.Path)

        Me.cmdShowPicture.Visible = Me.picInputQ.Image IsNot Nothing OrElse Me.picInput.Image IsNot Nothing
        ' Unlike the sound handlers, this tests only path length, not file existence.
        Me.cmdPlaySound.Visible = _questionSoundPath.Length > 0 OrElse _answerSoundPath.Length > 0

        RefreshControls()
        Return True
    End Function

    Private Function StoredMediaPath(ByVal storedName As String) As String
        ' Names that are Nothing or shorter than 32 characters yield an empty string, so callers
        ' can test Length and never get Nothing. For example, a 10-character name gives an empty
        ' string.
        If storedName Is Nothing OrElse storedName.Length < 32 Then
            Return ""
        End If
        Return _store.GetMediaPath(storedName)
    End Function

    Private Sub ShowStoredPicture(ByVal picture As System.Windows.Forms.PictureBox, ByVal storedName As String)
        Dim path As String = StoredMediaPath(storedName)
        ' When the path is empty or the file is missing, the picture box keeps its previous image
        ' and Tag.
        If path.Length > 0 AndAlso System.IO.File.Exists(path) Then
            ShowPicture(picture, path)
        End If
    End Sub

    ''' <summary>
    ''' The picture is copied out of its file so that the file stays free to be replaced or deleted.
    ''' The path goes into the Tag, where CommitRecord takes it from.
    ''' </summary>
    Private Shared Sub ShowPicture(ByVal picture As System.Windows.Forms.PictureBox, ByVal path As String)
        Using original As System.Drawing.Image = System.Drawing.Image.FromFile(path)
            picture.Image = New System.Drawing.Bitmap(original)
        End Using
        picture.Tag = path
    End Sub

    ''' <summary>
    ''' Puts a chosen picture on the focused side, question or answer.
    ''' </summary>
    Friend Sub InsertPicture(ByVal path As String)
        Dim picture As System.Windows.Forms.PictureBox
        ' The focused text box decides the side. With neither focused, a hint is shown, the menu
        ' is reassigned and nothing else changes.
        If Me.ActiveControl Is Me.txtQuestion Then
            picture = Me.picInputQ
        ElseIf Me.ActiveControl Is Me.txtAnswer Then
            picture = Me.picInput
        Else
            If IsControlVisible2(GetChoicePanel(Me)) Then
                ShowMessageBox(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAGYAZQBsAGQAIABzAGUAdAB6AGUAbgAuAA=="), TextHelpers.DecodeBase64Unicode(""))
            Else
                ShowMessageBox(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), TextHelpers.DecodeBase64Unicode(""))
            End If
            SetFormMenu3(Me, GetMainMenu2(Me))
            Return
        End If
        ShowPicture(picture, path)
        Me.cmdShowPicture.Visible = True
        Me.cmdShowPicture.Enabled = True
        Me.cmdRemovePicture.Enabled = True
        RefreshControls()
    End Sub

    Private Sub ChoosePicture()
        Try
            ' Playback stops before the dialog opens. A cancelled dialog or a file that no longer
            ' exists returns silently, while errors are reported and the menu is reassigned.
            StopPlayback()
            Dim path As String = ChoosePictureFile()
            If path.Length = 0 OrElse Not System.IO.File.Exists(path) Then
                Return
            End If
            InsertPicture(path)
        Catch ex As Exception
            ReportError2(Me, ex, True)
            SetFormMenu3(Me, GetMainMenu2(Me))
        End Try
    End Sub

    Private Shared Function ChoosePictureFile() As String
        Using dialog As New System.Windows.Forms.OpenFileDialog()
            ' The same pattern serves as both description and filter, so the dialog lists only
            ' these five extensions.
            dialog.Filter = "*.jpg;*.jpeg;*.bmp;*.gif;*.png|*.jpg;*.jpeg;*.bmp;*.gif;*.png"
            If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Return dialog.FileName
            End If
        End Using
        Return ""
    End Function

    Private Shared Function IsPublisherCard(ByVal card As Domain.Card) As Boolean
        ' True only for a card whose Version, once trimmed, is longer than 2 characters. For
        ' example, " 1.0 " trims to 3 characters and counts, while "v1" does not.
        Return card IsNot Nothing AndAlso card.Version IsNot Nothing AndAlso card.Version.Trim().Length > 2
    End Function

End Class
End Namespace
