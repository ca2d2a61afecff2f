' Stand-in for the Led.Lamp indicator control (outside code, not to be had here):
' a small panel that shows lit or dark.
Namespace Led
    Public Class Lamp
        Inherits Panel

        Public Sub New()
            SetOff()
        End Sub

        Public Sub SetOn()
            BackColor = Color.Lime
        End Sub

        Public Sub SetOff()
            BackColor = Color.DarkGreen
        End Sub
    End Class
End Namespace
