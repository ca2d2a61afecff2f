' Stand-in for DmitryBrant.CustomControls.SevenSegmentArray (outside code, not to be had here):
' draws what Value holds as ArrayCount digit cells, lit in ColorLight on ColorBackground,
' each unused cell dark in ColorDark.
Namespace DmitryBrant.CustomControls
    Public Class SevenSegmentArray
        Inherits Panel

        Private _value As String
        Public Property ArrayCount As Integer = 4
        Public Property ColorBackground As Color = Color.Black
        Public Property ColorDark As Color = Color.DimGray
        Public Property ColorLight As Color = Color.Red
        Public Property DecimalShow As Boolean = True
        Public Property ElementPadding As Padding
        Public Property ElementWidth As Integer = 10
        Public Property ItalicFactor As Single

        Public Sub New()
            DoubleBuffered = True
        End Sub

        Public Property Value As String
            Get
                Return _value
            End Get
            Set(value As String)
                _value = value
                Invalidate()
            End Set
        End Property

        ' One cell a character; with DecimalShow a "." joins the cell before it.
        Private Function Cells() As List(Of String)
            Dim list As New List(Of String)
            For Each c As Char In If(_value, "")
                If c = "."c AndAlso DecimalShow AndAlso list.Count > 0 Then
                    list(list.Count - 1) &= c
                Else
                    list.Add(c)
                End If
            Next
            If list.Count > ArrayCount Then list.RemoveRange(0, list.Count - ArrayCount)
            Return list
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(ColorBackground)
            If ArrayCount < 1 Then Return
            Dim shown As List(Of String) = Cells()
            Dim width As Single = CSng(ClientSize.Width / ArrayCount)
            ' This stub draws each digit as bold monospace text sized from the cell height and
            ' never reads ElementWidth, ElementPadding or ItalicFactor, unlike the real control,
            ' which builds each digit from seven segment shapes shaped by those settings.
            Using font As New Font(FontFamily.GenericMonospace, Math.Max(1.0F, ClientSize.Height * 0.6F), FontStyle.Bold, GraphicsUnit.Pixel),
                  dark As New SolidBrush(ColorDark), light As New SolidBrush(ColorLight),
                  format As New StringFormat(StringFormatFlags.NoWrap) With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                For i As Integer = 0 To ArrayCount - 1
                    Dim cell As New RectangleF(i * width, 0, width, ClientSize.Height)
                    Dim index As Integer = i - (ArrayCount - shown.Count)
                    If index >= 0 Then
                        e.Graphics.DrawString(shown(index), font, light, cell, format)
                    Else
                        e.Graphics.DrawString("8", font, dark, cell, format)
                    End If
                Next
            End Using
        End Sub
    End Class
End Namespace
