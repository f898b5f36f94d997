Partial Class ExListView
	Inherits System.Windows.Forms.ListView

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		' 
		' ExListView
		' 
		Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		FullRowSelect = True
		GridLines = True
		HideSelection = False
		MultiSelect = False
	End Sub

End Class
