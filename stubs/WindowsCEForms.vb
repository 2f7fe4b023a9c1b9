' Stand-in for Microsoft.WindowsCE.Forms (the .NET Compact Framework device library), which is not
' to be had off the device. Only the members the program calls: hardware buttons that never fire,
' a soft input panel that stays hidden, and a screen that stays upright.
Namespace Microsoft.WindowsCE.Forms

    Public Enum HardwareKeys
        ApplicationKey1 = 193
        ApplicationKey2 = 194
    End Enum

    Public Enum ScreenOrientation
        Angle0 = 0
        Angle90 = 90
        Angle270 = 270
    End Enum

    Public Class HardwareButton
        Inherits System.ComponentModel.Component

        Public Property AssociatedControl As System.Windows.Forms.Control
        Public Property HardwareKey As HardwareKeys
    End Class

    Public Class InputPanel
        Inherits System.ComponentModel.Component

        Private _enabled As Boolean

        Public Event EnabledChanged As EventHandler

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                If value <> _enabled Then
                    _enabled = value
                    RaiseEvent EnabledChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        ' The panel has no size while it is hidden; shown, it takes the lower part of the screen.
        Public ReadOnly Property Bounds As Rectangle
            Get
                If Not _enabled Then Return Rectangle.Empty
                Dim screen As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
                Return New Rectangle(0, screen.Height - 80, screen.Width, 80)
            End Get
        End Property
    End Class

    Public NotInheritable Class SystemSettings
        Public Shared ReadOnly Property ScreenOrientation As ScreenOrientation
            Get
                Return Global.Microsoft.WindowsCE.Forms.ScreenOrientation.Angle0
            End Get
        End Property
    End Class

End Namespace
