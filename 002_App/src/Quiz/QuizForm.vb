' Declares the controls and private state of a Windows Forms window that shows a question and its
' answers. The window has a free-text answer box, eight numbered check box and text box pairs,
' several timers, a picture box and a finish panel. The Dispose override releases the designer's
' component container before the base form cleans up. The fields hold card text, a level, flags,
' counters, screen points and a Windows Media Player object.
Imports WMPLib

Namespace Quiz
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class QuizForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Uses the older MainMenu and MenuItem menu classes rather than a MenuStrip.
    ''' </summary>
    Friend WithEvents miMenue As System.Windows.Forms.MenuItem
    Friend WithEvents miCancel As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents txtAnswer As System.Windows.Forms.TextBox
    Friend WithEvents txtQuestion As System.Windows.Forms.TextBox
    Friend WithEvents lblLevel As System.Windows.Forms.Label
    Friend WithEvents lblAnswer As System.Windows.Forms.Label
    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so their handlers can change controls
    ''' without marshalling.
    ''' </summary>
    Friend WithEvents timSlideShow As System.Windows.Forms.Timer
    Friend WithEvents timFinish As System.Windows.Forms.Timer
    Friend WithEvents timLevel As System.Windows.Forms.Timer
    Friend WithEvents panFinish As System.Windows.Forms.Panel
    Friend WithEvents lblFinishTitle As System.Windows.Forms.Label
    Friend WithEvents lblFinish As System.Windows.Forms.Label
    Friend WithEvents lblNumOfCardsToDo As System.Windows.Forms.Label
    Friend WithEvents timLearnDuration As System.Windows.Forms.Timer
    Friend WithEvents picInput As System.Windows.Forms.PictureBox
    Friend WithEvents timImplodePicture As System.Windows.Forms.Timer
    Friend WithEvents timExplodePicture As System.Windows.Forms.Timer
    Friend WithEvents timPicDelay As System.Windows.Forms.Timer
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' The answer rows come in matched pairs that share a number suffix, one check box and one text
    ''' box each, numbered 1 to 8.
    ''' </summary>
    Friend WithEvents txtAnswer5 As System.Windows.Forms.TextBox
    Friend WithEvents chkAnswer5 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer4 As System.Windows.Forms.TextBox
    Friend WithEvents chkAnswer4 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer3 As System.Windows.Forms.TextBox
    Friend WithEvents chkAnswer3 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer2 As System.Windows.Forms.TextBox
    Friend WithEvents chkAnswer2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer1 As System.Windows.Forms.TextBox
    Friend WithEvents chkAnswer1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer6 As System.Windows.Forms.TextBox
    Friend WithEvents chkAnswer6 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer8 As System.Windows.Forms.TextBox
    Friend WithEvents chkAnswer8 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer7 As System.Windows.Forms.TextBox
    Friend WithEvents chkAnswer7 As System.Windows.Forms.CheckBox
    Friend WithEvents lblSlideTime As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

    ''' <summary>
    ''' The debugger steps over this method instead of stopping inside it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed objects are released only on an explicit Dispose call; during finalization,
        ' disposing is False and the container is left alone.
        If disposing Then
            ' The container is Nothing when no designer component was ever added to it, so it is
            ' checked before use.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' Runs on both paths, so the base form still frees its own handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region " Fields "

    Private _campaign As App.Data.CompatHelpers
    Private _quizSession As Utility.Access
    Private _hasPendingChanges As Boolean
    Private _answerChecker As Catalog.UserSettings
    Private _cardState As CardState
    Private _questionText As String
    Private _answerText As String
    ''' <summary>
    ''' Int32 fields start at 0 until assigned.
    ''' </summary>
    Private _currentLevel As Int32
    Private _isCompact As Boolean
    Private _isFinishing As Boolean
    Private _isPictureExploding As Boolean
    Private _learnProgress As AnswerTracker
    Private _isPictureVisible As Boolean
    Private _slideIndex As Int32
    Private _picDelayCount As Int32
    Private _isAnswerChecked As Boolean
    ''' <summary>
    ''' A COM automation object from the imported WMPLib library, held outside the designer's
    ''' component container.
    ''' </summary>
    Private _mediaPlayer As WMPLib.WindowsMediaPlayer
    Private _isFrozen As Boolean
    ''' <summary>
    ''' Point is a value type, so assigning one of these fields copies the coordinates rather than
    ''' sharing a reference.
    ''' </summary>
    Private _startPoint As System.Drawing.Point
    Private _endPoint As System.Drawing.Point
    Private _bottomAnchor As System.Drawing.Point
    Private _explodeEndPoint As System.Drawing.Point
    Private _footerAnchor As System.Drawing.Point
    Private _implodeEndPoint As System.Drawing.Point
    Private _pictureOrigin As System.Drawing.Point
    Private _pictureTarget As System.Drawing.Point

#End Region

End Class
End Namespace
