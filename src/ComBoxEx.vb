' A list-only combo box that shows ExComboBoxItem names, while each item also carries a value
' string. OnDrawItem paints the name of each entry, SetItem selects an entry by name, and GetText
' reads the selected name back.
Imports System.Windows.Forms
Imports System.Drawing

Public Class ExComboBoxItem
	Public name As String
	Public value As String

	Public Sub New(ByVal name As String, ByVal value As String)
		Me.name = name
		Me.value = value
	End Sub
End Class

Public Class ExComboBox

	Private Const TEXT_LEN As Integer = 50
	Private Const DISTANCE_TOTEXT As Integer = 2
	Private Const BORDER_WIDTH As Integer = 0
	Private Const CONTROL_NAME As String = "ExComboBox"

	Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
		'Add any initialization after the InitializeComponent() call.
		Me.DropDownStyle = ComboBoxStyle.DropDownList
		Me.DrawMode = DrawMode.OwnerDrawFixed ' All items are same height

		Me.Width = 100
		Me.Text = CONTROL_NAME

	End Sub

	Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)

		e.DrawBackground() ' User color contrast maybe

		e.DrawFocusRectangle()

		If e.Index >= 0 Then
			' Every entry in Items must be an ExComboBoxItem, or this conversion fails.
			Dim Token As ExComboBoxItem = Items(e.Index)

			Using brush As New SolidBrush(e.ForeColor)
				e.Graphics.DrawString(Token.name, Me.Font, _
				brush, BORDER_WIDTH, e.Bounds.Y)
			End Using
		Else
			' A negative index means nothing is drawn, so the first item is selected instead, if
			' the list has any.
			If Items.Count <> 0 Then
				SelectedItem = Items(0)
			End If
		End If

		MyBase.OnDrawItem(e)

	End Sub

	''' <summary>
	''' Names are compared lower-cased, so "Red" matches "red". The first match is selected, and
	''' with no match the selection stays as it was.
	''' </summary>
	Public Sub SetItem(ByVal ItemName As String)
		For Each Item As ExComboBoxItem In Items
			If Item.name.ToLower = ItemName.ToLower Then
				SelectedItem = Item
				Return
			End If
		Next
	End Sub

	Public Function GetText() As String
		If Not SelectedItem Is Nothing Then
			Return CType(SelectedItem, ExComboBoxItem).name
		Else
			Return ""
		End If
	End Function

End Class
