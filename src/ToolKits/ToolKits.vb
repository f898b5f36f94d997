Namespace ToolKits

    Public Class MathTools
        ''' <summary>
        ''' Value as a whole percent of maximum, as text: 2 of 4 gives "50%".
        ''' </summary>
        Public Shared Function CalcPercent(ByVal value As Integer, ByVal maximum As Integer) As String
            Return CInt(value * 100 / maximum).ToString + "%"
        End Function
    End Class

    Public Class DrawTools
        ''' <summary>
        ''' Draws a frame of the given width just inside the whole visible area of g.
        ''' </summary>
        Public Shared Sub DrawBorder(ByVal g As Graphics, ByVal color As Color, ByVal width As Integer)
            Dim area As RectangleF = g.VisibleClipBounds
            Using borderPen As New Pen(color, width)
                g.DrawRectangle(borderPen, area.X + width / 2.0F, area.Y + width / 2.0F, area.Width - width, area.Height - width)
            End Using
        End Sub
    End Class

    Namespace TextTools
        Public Class TextFormater
            ''' <summary>
            ''' Escapes the pattern characters, so the text matches itself literally.
            ''' </summary>
            Public Shared Function UnRegEx(ByVal text As String) As String
                Return System.Text.RegularExpressions.Regex.Escape(text)
            End Function
        End Class
    End Namespace

End Namespace
