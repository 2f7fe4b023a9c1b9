' Declares the quiz form's answer text boxes, answer check boxes, template button, image list and
' picture box, and releases the form's component container when the form is disposed.
Imports System.Data.SqlServerCe

Imports System.Windows.Forms
Imports System.Data.SqlTypes

Namespace Quiz
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events.
    ''' </summary>
    Friend WithEvents txtAnswer5 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer4 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer3 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer1 As System.Windows.Forms.TextBox
    Friend WithEvents chkAnswer8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdMC_Template As Controls.ImageButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents picInputQ As System.Windows.Forms.PictureBox
    Friend WithEvents txtAnswer As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This field may be Nothing, so Dispose checks it before use.
    ''' </summary>
    Friend _components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose, when disposing is True, and only
        ' if it exists.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base call runs in every case, so the form's own resources are released even when the
        ' container is Nothing.
        MyBase.Dispose(disposing)
    End Sub
End Class

End Namespace
