' Declares the card browser form's menu items, labels and private state. Its constructor builds
' the form in a fixed order: InitializeComponent, then ApplyLayout, then WireEvents. The state
' fields hold sorted subject and lesson lists, a card table, a list of card indexes with a start
' and end position, and flags for loading, for subject changes and for held Ctrl and Shift keys.
Imports Microsoft.WindowsCE.Forms

Namespace Flashcards3
Partial Public Class CardBrowser

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' ApplyLayout runs after InitializeComponent, so the controls it can arrange already
        ' exist.
        ApplyLayout()
        ' Events are wired last, so handlers are attached only after the controls are created and
        ' laid out.
        WireEvents()
    End Sub

    Friend WithEvents lblDescSubject As System.Windows.Forms.Label
    Friend WithEvents miMove As System.Windows.Forms.MenuItem
    Friend WithEvents miLevel1 As System.Windows.Forms.MenuItem
    Friend WithEvents miLevel2 As System.Windows.Forms.MenuItem
    Friend WithEvents miLevel3 As System.Windows.Forms.MenuItem
    Friend WithEvents miLevel4 As System.Windows.Forms.MenuItem
    Friend WithEvents miLevel5 As System.Windows.Forms.MenuItem
    Friend WithEvents miEdit As System.Windows.Forms.MenuItem
    Friend WithEvents miDeleteCards As System.Windows.Forms.MenuItem
    Friend WithEvents miEditCard As System.Windows.Forms.MenuItem
    Friend WithEvents miSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents miUnselect As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents lblNumOfCards As System.Windows.Forms.Label
    Friend WithEvents miCancel As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miLevel0 As System.Windows.Forms.MenuItem
    Friend WithEvents miAddReverseCard As System.Windows.Forms.MenuItem
    Friend WithEvents miActivateCards As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend _components As System.ComponentModel.IContainer


#End Region

#Region " Declarations "
    Private _cardSet As Interop.DataOperations
    Private _result As Power.PowerState
    ''' <summary>
    ''' Keyed by string, so entries stay ordered by key, and adding a duplicate key throws.
    ''' </summary>
    Private _subjects As SortedList(Of String, Queries.Subject)
    Private _lessons As SortedList(Of String, App.Settings.AppOptions)
    Private _selectedLessonIndex As Integer

    ''' <summary>
    ''' A Dim at class level is private, the same as the Private fields below.
    ''' </summary>
    Dim _firstHardwareButton As Microsoft.WindowsCE.Forms.HardwareButton
    Dim _hardwareButton2 As Microsoft.WindowsCE.Forms.HardwareButton

    Dim _subjectChanging As Boolean = False
    Private _formLoaded As Boolean = False
    Private _loadingCards As Boolean = False
    Private _ctrlKeyDown As Boolean = False
    Private _shiftKeyDown As Boolean = False
    ''' <summary>
    ''' This list is created when declared, so it is never Nothing once the form is constructed.
    ''' </summary>
    Private _cardIndexes As ArrayList = New ArrayList()
    Private _rangeStart As Integer = 0
    Private _rangeEnd As Integer = 0
    Private _cardTable As DataTable = Nothing

#End Region

End Class
End Namespace
