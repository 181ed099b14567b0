''' <summary>
''' Event data carrying one color: SelectedColor reads and writes the private field directly, with
''' no validation or change notification.
''' </summary>
Public Class ColorChangeEventArgs
    Inherits EventArgs

    Private myColor As Drawing.Color

    Public Property SelectedColor() As System.Drawing.Color
        Get
            Return myColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myColor = Value
        End Set
    End Property

End Class
