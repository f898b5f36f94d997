' A small control that shows a color swatch and lets the user pick a new color. A click opens
' ColorDialog on the current color and keeps the user's choice. WndProc paints through a Graphics
' taken from the window handle, using three rectangles that the Resize handler recomputes from
' ClientSize and the border width. FullOpen and AnyColor pass straight through to the dialog.
Option Explicit On 

Imports System.Drawing
Imports System.Windows.Forms
Public Class ColorSetter

    Public Sub New()
        MyBase.New()

        ' this statement cannot be changed to any other place, other wise there will be a error 
        ' when you use the control from inside.
        lightFrame = New Rectangle(g.VisibleClipBounds.X, g.VisibleClipBounds.Y, g.VisibleClipBounds.Width, _
            g.VisibleClipBounds.Height)
        ' The shadow frame is the light frame moved up and left by one pen width.
        shadowFrame = New Rectangle(g.VisibleClipBounds.X - penWidth, g.VisibleClipBounds.Y - penWidth, g.VisibleClipBounds.Width, _
            g.VisibleClipBounds.Height)
        rectColor = New Rectangle(g.VisibleClipBounds.X + mBorderWidth, g.VisibleClipBounds.Y + mBorderWidth, g.VisibleClipBounds.Width - _
            2 * (mBorderWidth + penWidth), g.VisibleClipBounds.Height - 2 * (mBorderWidth + penWidth))

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private currentColor As Color = Color.White
    Private mBorderWidth As Integer = 4
    Private penWidth As Integer = 1
    ''' <summary>
    ''' Field initializers run before the constructor body, so g already exists when the first
    ''' rectangles are laid out.
    ''' </summary>
    Private g As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(Me.Handle)

    Private lightPen As New Pen(Color.White, penWidth)
    Private shadowPen As New Pen(Color.Black, penWidth)
    Private penColor As New Pen(Color.Black, penWidth)
    Private lightFrame As Rectangle
    Private shadowFrame As Rectangle
    Private rectColor As Rectangle

    Public Property Color() As System.Drawing.Color
        Get
            Return currentColor
        End Get

        Set(ByVal Value As System.Drawing.Color)
            currentColor = Value

        End Set
    End Property
    Public Property BorderWidth() As Integer
        Get
            Return mBorderWidth
        End Get

        Set(ByVal Value As Integer)
            mBorderWidth = Value
            ' Recomputes the swatch rectangle so that the new border width takes effect.
            ColorSetter_Resize(Me, EventArgs.Empty)
        End Set
    End Property
    Public Property FullOpen() As Boolean
        Get
            Return ColorDialog.FullOpen
        End Get

        Set(ByVal Value As Boolean)
            ColorDialog.FullOpen = Value
        End Set
    End Property

    Public Property AnyColor() As Boolean
        Get
            Return ColorDialog.AnyColor
        End Get

        Set(ByVal Value As Boolean)

            ColorDialog.AnyColor = Value
        End Set
    End Property
    ''' <summary>
    ''' Lays the rectangles out again for the new size or border width. g is taken again too, as it
    ''' keeps the bounds the window had when it was made. g is Nothing while the handle is being made
    ''' and after Dispose.
    ''' </summary>
    Private Sub ColorSetter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If g Is Nothing Then Return
        g.Dispose()
        g = System.Drawing.Graphics.FromHwnd(Me.Handle)
        ' With a 64 by 24 client area, border 4 and pen 1, the swatch sits at (4,4) and measures
        ' 54 by 14.
        lightFrame = New Rectangle(0, 0, ClientSize.Width, ClientSize.Height)
        shadowFrame = New Rectangle(-penWidth, -penWidth, ClientSize.Width, ClientSize.Height)
        rectColor = New Rectangle(mBorderWidth, mBorderWidth, ClientSize.Width - 2 * (mBorderWidth + penWidth), _
            ClientSize.Height - 2 * (mBorderWidth + penWidth))
    End Sub
    Private Sub ColorSetter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting the size here raises Resize, which lays the rectangles out for 64 by 24.
        Me.Size = New System.Drawing.Size(64, 24)

    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Drawing after the base has handled each message places the frames and the swatch over
        ' whatever the base painted.
        MyBase.WndProc(m)
        If Not g Is Nothing Then
            g.DrawRectangle(lightPen, lightFrame)
            g.DrawRectangle(shadowPen, shadowFrame)
            Using brush As New SolidBrush(currentColor)
                g.FillRectangle(brush, rectColor)
            End Using
            g.DrawRectangle(penColor, rectColor)
        End If

    End Sub

    Private Sub ColorSetter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Dim result As DialogResult
        ' Seeding the dialog makes it open on the current color. Only OK keeps the new color, and
        ' Refresh then repaints the swatch.
        ColorDialog.Color = currentColor
        result = ColorDialog.ShowDialog()
        If result = DialogResult.OK Then
            currentColor = ColorDialog.Color

            Me.Refresh()
        ElseIf result = DialogResult.Cancel Then
            'do nothing
        End If

    End Sub
End Class
