' Declares the designer half of the quiz form: a menu, labels and timers wired WithEvents, plus
' quiz and slide-show state fields with starting values. Disposal releases the component container
' before the base form cleans up.
Namespace Flashcards
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class QuizForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose; on the finalizer path, managed
        ' objects are left alone.
        If disposing Then
            ' The container may be Nothing, so it is checked first.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs on both paths, after the container is handled.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents lblAnswer As System.Windows.Forms.Label
    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    Friend WithEvents timFinish As System.Windows.Forms.Timer
    Friend WithEvents lblFinishTitle As System.Windows.Forms.Label
    Friend WithEvents lblFinish As System.Windows.Forms.Label
    Friend WithEvents lblNumOfCardsToDo As System.Windows.Forms.Label
    Friend WithEvents timLearnDuration As System.Windows.Forms.Timer
    Friend WithEvents timImplodePicture As System.Windows.Forms.Timer
    Friend WithEvents timExplodePicture As System.Windows.Forms.Timer
    Friend WithEvents lblSlideTime As System.Windows.Forms.Label

    Private _card As App.Data.CompatHelpers
    Private _session As u.Access
    Private _isReady As Boolean
    Private _cards As Catalog.UserSettings
    Private _levelState As DisplayMode
    Private _currentQuestion As String
    Private _currentAnswer As String
    Private _pictureStep As Integer = 2
    Private _answerRevealed As Boolean = False
    Private _isPaused As Boolean = False
    Private _isAnswerChecked As Boolean = False
    ''' <summary>
    ''' Each form instance starts with its own new tracker.
    ''' </summary>
    Private _deck As bj.AnswerTracker = New bj.AnswerTracker()
    Private _isSlideShowRunning As Boolean = False
    Private _currentSlide As Integer = 0
    ''' <summary>
    ''' Slide delay starts at 1500 milliseconds, that is, 1.5 seconds.
    ''' </summary>
    Private _slideDelayMs As Integer = 1500
    Private _isLoaded As Boolean = False

    Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class
End Namespace
