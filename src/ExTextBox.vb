''' <summary>
''' Multiline text box that raises CursorPosChanged with a 1-based row and column after text
''' changes, mouse-up and navigation key-up.
''' </summary>
Public Class ExTextBox

	Public Class CursorPosChangedEventArgs
		Inherits EventArgs
		Public ReadOnly row As Integer
		Public ReadOnly column As Integer
		Sub New(ByVal row As Integer, ByVal column As Integer)
			Me.row = row
			Me.column = column
		End Sub
	End Class
	Public Delegate Sub CursorPosChangedEventHandler(ByVal sender As Object, ByVal e As CursorPosChangedEventArgs)
	Public Event CursorPosChanged As CursorPosChangedEventHandler

	Public Delegate Sub KeyPressEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
	Public Event KeyPress As KeyPressEventHandler

	''' <summary>
	''' Field initialisers run before the constructor body; the value may be Nothing, which Ctrl+F
	''' checks.
	''' </summary>
	Public dlgSearchString As DlgSearchString = DlgSearchString.GetInstance(Me)

	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.AcceptsTab = True
		Me.Multiline = True
		Me.Location = New System.Drawing.Point(60, 60)
		Me.Size = New System.Drawing.Size(200, 100)

	End Sub
	' 6 dots, 1.5 zh
	Private Const LINE_NUMBER_WIDTH As Integer = 30

	Protected Sub OnCursorPosChanged()
		Dim args As CursorPosChangedEventArgs
		Dim beforeCaret As String = Me.Text.Substring(0, Me.SelectionStart)

		' The line feeds before the caret give the 1-based row, and the characters after the last
		' one the 1-based column: in "ab" CrLf "cd" with the caret after "c", "ab" CrLf "c" holds
		' one line feed, at 3, so row 2 and column 5 - 3 = 2.
		Dim Line As Long = beforeCaret.Split(ControlChars.Lf).Length
		Dim Column As Long = beforeCaret.Length - beforeCaret.LastIndexOf(ControlChars.Lf)
		args = New CursorPosChangedEventArgs(Line, Column)
		' raise event with arguments
		RaiseEvent CursorPosChanged(Me, args)
	End Sub

	Private Sub ExTextBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
		Select Case e.KeyValue
			' Only these keys report on key-up; other keys report only through TextChanged when
			' they edit text.
			Case System.Windows.Forms.Keys.Tab,
			System.Windows.Forms.Keys.Up,
			System.Windows.Forms.Keys.Down,
			System.Windows.Forms.Keys.Left,
			System.Windows.Forms.Keys.Right
				Me.OnCursorPosChanged()
		End Select

		If e.Control Then
			Select Case e.KeyCode
				Case System.Windows.Forms.Keys.A ' Select All
					Me.SelectAll()
				Case System.Windows.Forms.Keys.F ' Search/Replace
					If Not dlgSearchString Is Nothing Then
						DlgSearchString.GetInstance(Me).Show()
					Else
						MsgBox("Search dialog init failed!")
					End If
			End Select
		End If

	End Sub

	Private Sub ExTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
		OnCursorPosChanged()
	End Sub

	Private Sub ExTextBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
		OnCursorPosChanged()
	End Sub

	Private Sub ExTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		RaiseEvent KeyPress(sender, e)

		' A multiline box keeps Enter for its new lines.
		If e.KeyChar = vbCr And Not Multiline Then
			SendKeys.Send("{Tab}")
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Line number patch
	''' </summary>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		MyBase.OnPaint(e)

		Dim clipRect As Rectangle = e.ClipRectangle
		Dim g As Graphics = e.Graphics
		clipRect = New Rectangle(clipRect.X - LINE_NUMBER_WIDTH, clipRect.Y,
		clipRect.Width, clipRect.Height)
		g.Clip = New Region(clipRect)
	End Sub

End Class
