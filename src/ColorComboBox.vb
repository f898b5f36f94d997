' Shows a drop-down list of colour swatches. The constructor fills the list with ColorComboItem
' entries for a grid of RGB values. OnDrawItem paints each entry as a filled rectangle with a
' black frame, then draws the item's upper-cased text over it in the inverse colour. Each item
' holds its colour and a display text, which is built from the colour when the item is created.
Imports System.Drawing
Imports System.Windows.Forms
Public Class ColorComboItem

	Private nItemColor As System.Drawing.Color
	Private nColorName As String
	Private nText As String = ""

	Public Sub New(ByVal Color As System.Drawing.Color)
		nItemColor = Color
		' A colour made by FromArgb has a hex ARGB Name, and dropping its first two characters
		' removes the alpha: FromArgb(32, 64, 96) gives "ff204060", then "204060", and the text
		' "#204060".
		nColorName = nItemColor.Name.Substring(2, nItemColor.Name.Length - 2)
		nText = "#" + nColorName
	End Sub

	Property Color() As Color
		Get
			Return nItemColor
		End Get
		Set(ByVal NewValue As System.Drawing.Color)
			nItemColor = NewValue
		End Set
	End Property

	Property Text() As String
		Get
			Return nText
		End Get
		Set(ByVal NewValue As String)
			nText = NewValue
		End Set
	End Property
End Class

Public Class ColorComboBox

	Private Const TEXT_LEN As Integer = 50
	Private Const DISTANCE_TOTEXT As Integer = 2
	Private Const BORDER_WIDTH As Double = 0.4


	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call.
		Me.DropDownStyle = ComboBoxStyle.DropDownList
		Me.DrawMode = DrawMode.OwnerDrawFixed ' All items are same height

		Dim iRed As Integer
		Dim iGreen As Integer
		Dim iBlue As Integer

		' Each channel takes the eight values 0, 32 and so on up to 224, so the list holds 8 x 8 x
		' 8 = 512 colours.
		For iRed = 0 To 255 Step 32
			For iGreen = 0 To 255 Step 32
				For iBlue = 0 To 255 Step 32
					Dim colorItem As New ColorComboItem(Color.FromArgb(iRed, iGreen, iBlue))
					Me.Items.Add(colorItem)
				Next
			Next
		Next


	End Sub

	Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)

		e.DrawBackground() ' User color contrast maybe

		e.DrawFocusRectangle()

		If e.Index >= 0 Then
			Dim curColorToken As ColorComboItem = Items(e.Index)

			Dim NewColorBoundToDraw As Rectangle
			NewColorBoundToDraw = New Rectangle(e.Bounds.X - BORDER_WIDTH, e.Bounds.Y - BORDER_WIDTH, e.Bounds.Width - BORDER_WIDTH - DISTANCE_TOTEXT, e.Bounds.Height - BORDER_WIDTH - BORDER_WIDTH)
			Dim FramePen As System.Drawing.Pen
			Dim ColoredBrush As SolidBrush

			FramePen = New Pen(Drawing.Color.Black)
			ColoredBrush = New SolidBrush(curColorToken.Color)


			e.Graphics.FillRectangle(ColoredBrush, NewColorBoundToDraw)
			e.Graphics.DrawRectangle(FramePen, NewColorBoundToDraw)

			Dim nRed, nGreen, nBlue As Integer
			' Inverting each channel keeps the label visible on its swatch, so the swatch (32, 64,
			' 96) gets text in (223, 191, 159).
			nRed = 255 - curColorToken.Color.R
			nGreen = 255 - curColorToken.Color.G
			nBlue = 255 - curColorToken.Color.B

			Dim textColor As Color = Color.FromArgb(nRed, nGreen, nBlue)
			Using textBrush As New SolidBrush(textColor)
				' The label starts at (Width - 50) / 2 so that a label about 50 pixels wide sits
				' centred; a width of 150 gives x = 50.
				e.Graphics.DrawString(curColorToken.Text.ToUpper, Me.Font, textBrush, (e.Bounds.Width - TEXT_LEN) / 2, e.Bounds.Y)
			End Using
			FramePen.Dispose()
			ColoredBrush.Dispose()
		Else
			SelectedItem = Items(0)
		End If

		MyBase.OnDrawItem(e)

	End Sub

End Class
