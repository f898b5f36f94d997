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

	Private Const EM_LINEFROMCHAR As Integer = &HC9
	Private Const EM_LINEINDEX As Integer = &HBB
	Private Const EM_LINELENGTH As Integer = &HC1
	Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer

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
		Dim startline As Long

		Dim args As CursorPosChangedEventArgs
		Dim curPos As Long = Me.SelectionStart + 1

		' EM_LINEFROMCHAR returns the zero-based line holding the character index; +1 makes it
		' 1-based.
		Dim Line As Long = SendMessage(Me.Handle.ToInt32, EM_LINEFROMCHAR, Me.SelectionStart, 0) + 1
		startline = SendMessage(Me.Handle.ToInt32, EM_LINELENGTH, curPos - 1, 0)


		' EM_LINEINDEX gives the first character index of that line, so Column is 1-based: in "ab"
		' CrLf "cd" with the caret after "c", curPos 6 minus line start 4 gives column 2.
		Dim LineStartIndex As Long = SendMessage(Me.Handle.ToInt32, EM_LINEINDEX, Line - 1, 0)

		Dim Column As Long = curPos - LineStartIndex
		args = New CursorPosChangedEventArgs(Line, Column)
		' raise event with arguments
		RaiseEvent CursorPosChanged(Me, args)
	End Sub

	Private Sub MyTextBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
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
			Select Case e.KeyValue
				Case System.Windows.Forms.Keys.A ' Select All
					Me.SelectAll()
				Case System.Windows.Forms.Keys.F ' Search/Replace
					If Not dlgSearchString Is Nothing Then
						dlgSearchString.Show()
					Else
						MsgBox("Search dialog init failed!")
					End If
			End Select
		End If

	End Sub

	Private Sub MyTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
		OnCursorPosChanged()
	End Sub

	Private Sub MyTextBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
		OnCursorPosChanged()
	End Sub

	Private Sub MyTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		RaiseEvent KeyPress(sender, e)

		If e.KeyChar = vbCr Then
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
