Partial Class MyTextBox
    Inherits System.Windows.Forms.UserControl

    Private WithEvents textArea As System.Windows.Forms.TextBox

    Public Sub InitializeComponent()
        Me.textArea = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        Me.textArea.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right
        Me.textArea.Location = New System.Drawing.Point(80, 4)
        Me.textArea.Multiline = True
        Me.textArea.Name = "textArea"
        Me.textArea.Size = New System.Drawing.Size(252, 160)
        Me.textArea.TabIndex = 0
        Me.textArea.Text = "textBox"
        Me.AutoScroll = True
        Me.Controls.Add(Me.textArea)
        Me.Name = "MyTextBox"
        Me.Size = New System.Drawing.Size(336, 168)
        Me.ResumeLayout(False)
    End Sub
End Class
