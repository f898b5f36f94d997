Partial Class ColorSetter
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            ' Cleared, so WndProc draws no more while the handle is destroyed.
            If Not g Is Nothing Then g.Dispose()
            g = Nothing
            lightPen.Dispose()
            shadowPen.Dispose()
            penColor.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog
        ColorDialog.SolidColorOnly = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "ColorSetter"
        Me.Size = New System.Drawing.Size(168, 72)

    End Sub

End Class
