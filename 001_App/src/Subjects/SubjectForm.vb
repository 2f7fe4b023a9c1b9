' A Windows CE form class for working with subjects: it declares its buttons, panels, combo boxes,
' text boxes, soft input panel and menu as WithEvents fields, plus private state for data access,
' sorting, hardware buttons, busy and loading flags, and saved sizes. The constructor builds the
' form in a fixed order: designer controls first, then ApplyLayout, then WireEvents.
Imports Microsoft.WindowsCE.Forms
Imports System.Data.SqlServerCe


Namespace Subjects
Partial Public Class SubjectForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdGotoNewLesson As System.Windows.Forms.Button

    Friend WithEvents cmdBack As System.Windows.Forms.Button

    Friend WithEvents cmdShowNewSubject As System.Windows.Forms.Button
    Friend WithEvents cmdShowDeleteSubject As System.Windows.Forms.Button
    Friend WithEvents cmdShowRenameSubject As System.Windows.Forms.Button
    Friend WithEvents gbNewSubject As System.Windows.Forms.Panel
    Friend WithEvents cmdNewSubject As System.Windows.Forms.Button
    Friend WithEvents txtNewSubject As System.Windows.Forms.TextBox
    Friend WithEvents lblDeskNew As System.Windows.Forms.Label
    Friend WithEvents gbDeleteSubject As System.Windows.Forms.Panel
    Friend WithEvents cboDeleteSubject As System.Windows.Forms.ComboBox
    Friend WithEvents lblDescDelete As System.Windows.Forms.Label
    Friend WithEvents cmdDeleteSubject As System.Windows.Forms.Button
    Friend WithEvents gbRenameSubject As System.Windows.Forms.Panel
    Friend WithEvents cboRenameSubject As System.Windows.Forms.ComboBox
    Friend WithEvents lblDescSelectRenameSubject As System.Windows.Forms.Label
    Friend WithEvents cmdRenameSubject As System.Windows.Forms.Button
    Friend WithEvents lblDescRenameSubject As System.Windows.Forms.Label
    Friend WithEvents txtRenameSubject As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The Windows CE soft input panel, the on-screen keyboard.
    ''' </summary>
    Friend WithEvents ipSubject As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miBack As System.Windows.Forms.MenuItem
    Friend WithEvents miGotoNewLesson As System.Windows.Forms.MenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label

#Region "Old Implements"
    Private _dataSource As Interop.DataOperations
    Private _result As Sorting.SortOrder
    Private _subjects As SortedList(Of String, Queries.Subject)
    Private _firstHardwareButton As HardwareButton
    Private _hardwareButtonSecond As HardwareButton
#End Region

    Private _isBusy As Boolean = False
    Private _formLoaded As Boolean = False
    Private _isReady As Boolean = False

    Private _savedButtonWidth As Integer = 0
    Private _savedPanelHeight As Integer = 0
    ''' <summary>
    ''' This field is separate from the private _isBusy flag, so setting one does not change the
    ''' other.
    ''' </summary>
    Friend IsBusy As Boolean

    ''' <summary>
    ''' ApplyLayout and WireEvents run only after InitializeComponent has created the controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ApplyLayout()
        WireEvents()
    End Sub


    ''' <summary>
    ''' Passes disposing straight to the base Form, which disposes the form and its child controls.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
