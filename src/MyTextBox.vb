' A text control that paints line numbers beside its inner textArea. OnPaint draws a border and a
' divider, then one number for each line of textArea, spaced by the font height plus Interval.
' Every text change invalidates the control so that the numbers are drawn again.
Imports System.Drawing
Imports System.Windows.Forms
''' <summary>
''' Paints a numbered gutter, 30 pixels wide, left of the text area.
''' </summary>
Public Class MyTextBox

    Private mInterval As Integer
    Public Property Interval() As Integer
        Get
            Return mInterval
        End Get

        Set(ByVal Value As Integer)
            mInterval = Value
        End Set
    End Property
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As System.Drawing.Graphics
        Dim gutterWidth As Integer

        Dim linePen As System.Drawing.Pen
        Dim wholeRect As Rectangle
        Dim lineArea As Rectangle
        ' All sizes come from the clip rectangle, so a partial repaint lays the border and gutter
        ' out inside the clipped part.
        wholeRect = e.ClipRectangle
        gutterWidth = 30
        g = e.Graphics

        lineArea = New Drawing.Rectangle(wholeRect.X, wholeRect.Y, gutterWidth, wholeRect.Height)

        DrawBorder(g, wholeRect, 2)
        linePen = New Drawing.Pen(Color.Peru)
        ' The divider sits at x 30 and runs from the gutter's top down to a y equal to its height.
        g.DrawLine(linePen, New Point(lineArea.Width, lineArea.Top), New Point(lineArea.Width, lineArea.Height))
        linePen.Dispose()
        DrawLineNum(g, lineArea, Me.textArea.Lines.Length)


    End Sub
    Private Sub TextAreaTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textArea.TextChanged
        ' Invalidate queues a repaint, so OnPaint counts the lines again.
        Me.Invalidate()
    End Sub
    Private Sub DrawBorder(ByVal g As Graphics, ByVal rect As Rectangle, ByVal borderWidth As Integer)
        Dim borderPen As Pen
        borderPen = New Pen(System.Drawing.Color.Black, borderWidth)

        g.DrawRectangle(borderPen, rect)
        borderPen.Dispose()
    End Sub
    Public Sub DrawText(ByVal g As Graphics, ByVal rect As Rectangle, ByVal text As String)

        Dim y As Long

        y = 0
        ' The text always goes one row down, at the same y as line number 1.
        y = y + Me.Font.Height + Interval
        DrawStringLine(g, text, rect.Left, y)

    End Sub
    ''' <summary>
    ''' Draws length numbers, 1 through length. Row i sits at y = i * (Font.Height + Interval).
    ''' With height 12 and Interval 2, that is 14, 28, 42.
    ''' </summary>
    Public Sub DrawLineNum(ByVal g As Graphics, ByVal rect As Rectangle, ByVal length As Long)
        Dim y As Long
        Dim lineNumber As Integer
        y = 0
        For lineNumber = 1 To CInt(length)
            y = y + Me.Font.Height + Interval
            DrawStringLine(g, lineNumber.ToString, rect.Left, y)
        Next
    End Sub
    Private Sub DrawStringLine(ByVal g As Graphics, ByVal str As String, ByVal x As Single, ByVal y As Single)
        Dim sb As SolidBrush
        sb = New SolidBrush(Me.ForeColor)
        ' A new brush in the current ForeColor is made and disposed for each string.
        g.DrawString(str, Me.Font, sb, x, y)
        sb.Dispose()
    End Sub
End Class
