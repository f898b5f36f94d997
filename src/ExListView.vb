' A list view filled from a DataTable. SetColumns builds the headers from the table's columns with
' the given widths. RefreshData clears and rebuilds the items, putting one cell in the item text
' and the later cells in subitems, and gives the rows the two back colours in turn. Both methods
' take a 1-based start column, and RefreshData needs DataSource to be set.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

Public Class ExListView

	' Fields
	Private mDataSource As DataTable
	Private itemStyleColorA As Color = Color.FromArgb(224, 244, 254)
	Private itemStyleColorB As Color = Color.Beige

	Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call.
		
	End Sub

	Public Property DataSource() As DataTable
		Get
			Return Me.mDataSource
		End Get
		Set(ByVal value As DataTable)
			Me.mDataSource = value
		End Set
	End Property

	Public Property ItemBackColorA() As Color
		Get
			Return itemStyleColorA
		End Get
		Set(ByVal value As Color)
			itemStyleColorA = value
		End Set
	End Property

	Public Property ItemBackColorB() As Color
		Get
			Return itemStyleColorB
		End Get
		Set(ByVal value As Color)
			itemStyleColorB = value
		End Set
	End Property

	Public Sub SetColumns(ByVal startFrom As Integer, ByVal lengths As Integer())

		Dim dataColumns As DataColumnCollection = Nothing
		startFrom -= 1

		If Not (Me.mDataSource Is Nothing) Then
			dataColumns = mDataSource.Columns
			Dim ncolumns As Integer = dataColumns.Count - startFrom

			Me.Columns.Clear()

			' Widths are read from lengths one index below the column. For example, startFrom 2 on
			' a four-column table with three widths caps the count at 3 and adds columns 1 to 3,
			' using widths lengths(0) to lengths(2).
			If dataColumns.Count > lengths.Length Then
				ncolumns = lengths.Length
			End If

			' I left an empty column as the first column which is hidden.
			Dim coli As Integer
			For coli = startFrom To ncolumns
				Me.Columns.Add(dataColumns(coli).ColumnName(), lengths(coli - 1), HorizontalAlignment.Left)
			Next coli

		End If
		
	End Sub

	Private Sub SetItemStyle(ByVal curItem As ListViewItem, ByVal index As Integer)

		If index Mod 2 = 0 Then
			curItem.BackColor = itemStyleColorA
		ElseIf index Mod 2 = 1 Then
			curItem.BackColor = itemStyleColorB
		End If
	End Sub

	Public Sub RefreshData(ByVal startFrom As Integer)

		startFrom -= 1

		Me.Items.Clear()

		Dim ni As Integer = 0
		Dim i As Integer
		For Each row As DataRow In Me.mDataSource.Rows
			' Counting from 1 gives the first row ItemBackColorB, the second ItemBackColorA, and
			' so on.
			ni = ni + 1
			Dim mainItem As New ListViewItem(If(row(startFrom) Is System.DBNull.Value, "", CStr(row(startFrom))))

			Dim colstr As String
			For i = startFrom + 1 To Me.mDataSource.Columns.Count - 1
				' DBNull cells are shown as empty text rather than converted.
				If row(i) Is System.DBNull.Value Then
					colstr = ""
				Else
					colstr = CStr(row(i))
				End If

				Dim subItem As New ListViewItem.ListViewSubItem(mainItem, colstr)
				mainItem.SubItems.Add(subItem)
			Next i

			SetItemStyle(mainItem, ni)

			Me.Items.Add(mainItem)

		Next

	End Sub

End Class
