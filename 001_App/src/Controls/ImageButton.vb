' Draws a small flat button that shows an optional centered image and gives visual feedback while
' pressed. Mouse down and up set and clear a shared pressed flag and request a repaint. OnPaint
' reads that flag, together with Enabled, to pick the fill color, shift the image one pixel and
' add a frame. Each paint is built in a reused off-screen bitmap and then copied to the screen,
' with the image's top-left pixel color drawn as transparent.
Imports System.Drawing.Imaging

Namespace Controls
Public Class ImageButton
  Inherits Control

  ' Methods
  Public Sub New()
    mIsClick = False
    Me.Size = New Size(21, 21)
    ' Takes no focus on a click, as on the device, so the focused text box stays focused.
    Me.SetStyle(ControlStyles.Selectable, False)
  End Sub

  ''' <summary>
  ''' Left empty so the background is never erased separately; OnPaint covers the whole client area
  ''' from the buffer, which avoids flicker.
  ''' </summary>
  Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
  End Sub

  Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
    Dim fillBrush As Brush
    Dim gr As Graphics
    Dim destRect As Rectangle
    Dim imageAttr As ImageAttributes
    Dim x, y As Integer
    Dim frameRect As Rectangle
    ' The buffer is sized from the client area and reused until that size changes.
    If (mBmp Is Nothing) OrElse (mBmp.Width <> Me.ClientSize.Width) OrElse (mBmp.Height <> Me.ClientSize.Height) Then
      If (Not mBmp Is Nothing) Then mBmp.Dispose()
      mBmp = New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height)
    End If
    gr = Graphics.FromImage(mBmp)
    gr.Clear(Me.BackColor)
    ' When enabled and unpressed, the button blends into the parent's background; when pressed or
    ' disabled, it fills light gray.
    If ((Not Me.mIsClick) AndAlso MyBase.Enabled) Then
      fillBrush = New SolidBrush(Me.Parent.BackColor)
    Else
      fillBrush = New SolidBrush(Color.LightGray)
    End If
    gr.FillRectangle(fillBrush, Me.ClientRectangle)
    fillBrush.Dispose()
    If (Not mImage Is Nothing) Then
      ' Centers the image; CInt rounds halves to even, so a 16-pixel image in the 21-pixel button
      ' gives (21-16)/2 = 2.5, which becomes 2.
      x = CInt((Me.Width - Me.mImage.Width) / 2)
      y = CInt((Me.Height - Me.mImage.Height) / 2)
      If (Me.mIsClick) Then
        destRect = New Rectangle((x + 1), (y + 1), Me.mImage.Width, Me.mImage.Height)
      Else
        destRect = New Rectangle(x, y, Me.mImage.Width, Me.mImage.Height)
      End If
      imageAttr = New ImageAttributes()
      ' Both bounds are the top-left pixel color, so exactly that one color is left undrawn.
      imageAttr.SetColorKey(Me.GetColor(mImage), Me.GetColor(mImage))
      gr.DrawImage(mImage, destRect, 0, 0, mImage.Width, mImage.Height, GraphicsUnit.Pixel, imageAttr)
      imageAttr.Dispose()
    End If
    If (Me.mIsClick) Then
      frameRect = Me.ClientRectangle
      ' DrawRectangle covers Width+1 by Height+1 pixels, so shrinking by one keeps the right and
      ' bottom edges inside the bitmap.
      frameRect.Width -= 1
      frameRect.Height -= 1
      Using framePen As New Pen(Me.Parent.BackColor)
        gr.DrawRectangle(framePen, frameRect)
      End Using
    End If
    gr.Dispose()
    e.Graphics.DrawImage(Me.mBmp, 0, 0)
    MyBase.OnPaint(e)
  End Sub

  ''' <summary>
  ''' Copies the image into a Bitmap so GetPixel works for any Image, then returns its top-left
  ''' pixel; OnPaint calls it twice per paint.
  ''' </summary>
  Private Function GetColor(ByVal source As Image) As Color
    Using sampleBitmap As New Bitmap(source)
      Return sampleBitmap.GetPixel(0, 0)
    End Using
  End Function

  Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
    Me.mIsClick = True
    Me.Invalidate()
    MyBase.OnMouseDown(e)
  End Sub

  Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
    Me.mIsClick = False
    Me.Invalidate()
    MyBase.OnMouseUp(e)
  End Sub

  ''' <summary>
  ''' Returns the image fitted inside w by h, keeping its aspect ratio and never enlarging it; a
  ''' zero size is derived from the other side, and both zero keep the original size. For a 100x50
  ''' image with w=40 and h=40, the height step gives 80x40, the width step gives 40x20, and the
  ''' image is drawn 40x20 at offset 0,0.
  ''' </summary>
  Private Function GetScaledImage(ByVal newImage As Bitmap, ByVal h As Integer, ByVal w As Integer) As Bitmap
    Dim gr As Graphics
    Dim scaledImage As Bitmap
    Dim ratio As Double = 0
    Dim drawWidth As Double = 0
    Dim drawHeight As Double = 0
    Dim offsetX As Integer = 0
    Dim offsetY As Integer = 0
    Dim newHeight As Integer = h
    Dim newWidth As Integer = w
    Dim destRect As Rectangle
    Dim srcRect As Rectangle
    If (newImage Is Nothing) Then
      Return Nothing
    End If
    scaledImage = Nothing
    If ((w = 0) And (h = 0)) Then
      w = newImage.Size.Width
      h = newImage.Size.Height
    ElseIf (w = 0) Then
      w = CInt((h / newImage.Size.Height) * newImage.Size.Width)
    ElseIf (h = 0) Then
      h = CInt((w / newImage.Size.Width) * newImage.Size.Height)
    End If
    If (newImage.Size.Height > h) Then
      newHeight = h
      newWidth = CInt((newHeight / newImage.Size.Height) * newImage.Size.Width)
    Else
      newHeight = newImage.Size.Height
      newWidth = CInt((newHeight / newImage.Size.Height) * newImage.Size.Width)
    End If
    If (newWidth > w) Then
      newWidth = w
      newHeight = CInt((newWidth / newImage.Size.Width) * newImage.Size.Height)
    End If
    If (newWidth > newImage.Size.Width) Then
      newWidth = newImage.Size.Width
    End If
    If (newHeight > newImage.Size.Height) Then
      newHeight = newImage.Size.Height
    End If
    ' Takes the larger shrink factor so the drawn image fits both sides; the ceiling and the
    ' centering offsets absorb rounding.
    If ((newImage.Width / newWidth) > (newImage.Height / newHeight)) Then
      ratio = newImage.Width / newWidth
    Else
      ratio = newImage.Height / newHeight
    End If
    drawHeight = Math.Ceiling(newImage.Height / ratio)
    drawWidth = Math.Ceiling(newImage.Width / ratio)
    scaledImage = New Bitmap(newWidth, newHeight)
    offsetX = CInt((newWidth - CInt(drawWidth)) / 2)
    offsetY = CInt((newHeight - CInt(drawHeight)) / 2)
    gr = Graphics.FromImage(scaledImage)
    destRect = New Rectangle(offsetX, offsetY, CInt(drawWidth), CInt(drawHeight))
    srcRect = New Rectangle(0, 0, newImage.Width, newImage.Height)
    gr.DrawImage(newImage, destRect, srcRect, GraphicsUnit.Pixel)
    Return scaledImage
  End Function

  ' Properties
  Public Property Image() As Image
    Get
      Return Me.mImage
    End Get
    Set(ByVal Value As Image)
      Me.mImage = Value
      MyBase.Invalidate()
    End Set
  End Property

  ''' <summary>
  ''' Shadows Enabled to repaint on change, so the light gray disabled fill appears at once.
  ''' </summary>
  Public Shadows Property Enabled() As Boolean
    Get
      Return MyBase.Enabled
    End Get
    Set(ByVal Value As Boolean)
      MyBase.Enabled = Value
      MyBase.Invalidate()
    End Set
  End Property

  ' Fields
  Private mImage As Image = Nothing
  Private mIsClick As Boolean = False
  ''' <summary>
  ''' Off-screen paint buffer, rebuilt only when the client size changes.
  ''' </summary>
  Private mBmp As Bitmap
End Class
End Namespace
