' A control that draws an optional image centred on a plain background, with a pressed look while
' the mouse is held down. Each paint is drawn into an off-screen bitmap the size of the client
' area, and that bitmap is then copied to the screen in one step. Mouse down and mouse up flip the
' shared pressed flag and invalidate the control. While pressed, the fill is light gray, the image
' moves one pixel right and down, and a black outline is drawn. Setting Image also forces a
' repaint. The colour of the image's top-left pixel is drawn as transparent.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace ImageButtons
Partial Public Class ImageButton
    Inherits Control

    Private _Image As Image
    Private mDown As Boolean
    Private buffer As Bitmap

    Public Sub New()
        InitializeButton(Me)
        Me.mDown = False
        Me.mDown = False
        Me.Size = New Size(21, 21)
    End Sub


    ''' <summary>
    ''' Left empty because OnPaint fills the whole client area itself, so no separate background
    ''' erase is needed.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( _
    ByVal e As PaintEventArgs)
        'Nothing
    End Sub


    Public Property Image() As Image
        Get
            Return Me._Image
        End Get
        Set(ByVal Value As Image)
            Me._Image = Value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        ' The buffer is made at the client size and made again whenever the client size
        ' changes.
        If buffer Is Nothing OrElse buffer.Size <> ClientSize Then
            If buffer IsNot Nothing Then buffer.Dispose()
            buffer = New Bitmap(ClientSize.Width, _
            ClientSize.Height)
        End If
        Dim g As Graphics = Graphics.FromImage(buffer)
        g.Clear(Me.BackColor)

        Dim BSolid As Brush
        If Me.mDown Then
            BSolid = New SolidBrush(Color.LightGray)
        Else
            ' When not pressed, the fill takes the parent's back colour, so the control must have
            ' a parent while it paints.
            BSolid = New SolidBrush(Me.Parent.BackColor)
        End If
        g.FillRectangle(BSolid, Me.ClientRectangle)
        BSolid.Dispose()

        If Me._Image IsNot Nothing Then

            ' For a width of 21 and an image width of 16, (21 - 16) / 2 is 2.5, and CInt rounds
            ' that to even, giving 2.
            Dim ImgCntL As Integer = CInt((Me.Width - Me._Image.Width) / 2)
            Dim ImgCntT As Integer = CInt((Me.Height - Me._Image.Height) / 2)
            Dim rct As Rectangle

            If Me.mDown Then
                rct = New Rectangle(ImgCntL + 1, ImgCntT + 1, _
                Me._Image.Width, Me._Image.Height)
            Else
                rct = New Rectangle(ImgCntL, ImgCntT, _
                Me._Image.Width, Me._Image.Height)
            End If

            Dim imageAttributes2 As New ImageAttributes()
            ' The low and high keys are the same colour, so only pixels exactly matching the
            ' top-left pixel become transparent.
            imageAttributes2.SetColorKey(Me.GetCornerColor(Me._Image), Me.GetCornerColor(Me._Image))

            g.DrawImage(_Image, rct, 0, 0, _
            _Image.Width, _Image.Height, GraphicsUnit.Pixel, _
            imageAttributes2)
            imageAttributes2.Dispose()
        End If

        If Me.mDown Then
            Dim rcBounds As Rectangle = Me.ClientRectangle
            ' Shrinking by one keeps the right and bottom edges of the outline inside the client
            ' area.
            rcBounds.Width -= 1
            rcBounds.Height -= 1
            Dim blackPen As New Pen(Color.Black)
            g.DrawRectangle(blackPen, rcBounds)
            blackPen.Dispose()
        End If

        g.Dispose()
        e.Graphics.DrawImage(buffer, 0, 0)
        MyBase.OnPaint(e)

    End Sub

    ''' <summary>
    ''' Copies the whole image into a new bitmap on each call and reads pixel (0, 0). OnPaint calls
    ''' it twice per paint.
    ''' </summary>
    Private Function GetCornerColor(ByVal img As Image) As Color
        Using mBitmap As New Bitmap(img)
            Return mBitmap.GetPixel(0, 0)
        End Using
    End Function

    Protected Overrides Sub OnMouseDown( _
    ByVal e As MouseEventArgs)
        Me.mDown = True
        Me.Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp( _
    ByVal e As MouseEventArgs)
        Me.mDown = False
        Me.Invalidate()
        MyBase.OnMouseUp(e)
    End Sub
End Class
End Namespace
