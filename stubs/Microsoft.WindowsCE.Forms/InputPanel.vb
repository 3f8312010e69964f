' Stand-in for the device's on-screen keyboard (the soft input panel of Microsoft.WindowsCE.Forms),
' which these machines lack. Only what the program calls: Enabled raises EnabledChanged when it
' changes, and Bounds gives the keyboard's rectangle at the bottom of the screen.
Imports System.Drawing
Imports System.Windows.Forms

Public Class InputPanel
    ' The device's keyboard is 80 pixels high at this screen size.
    Private Const nKeyboardHeight As Integer = 80
    Private bEnabled As Boolean

    Public Event EnabledChanged As EventHandler

    Public Property Enabled() As Boolean
        Get
            Return bEnabled
        End Get
        Set(ByVal value As Boolean)
            If bEnabled <> value Then
                bEnabled = value
                RaiseEvent EnabledChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public ReadOnly Property Bounds() As Rectangle
        Get
            Dim rcScreen As Rectangle = Screen.PrimaryScreen.Bounds
            Return New Rectangle(0, rcScreen.Height - nKeyboardHeight, rcScreen.Width, nKeyboardHeight)
        End Get
    End Property
End Class
