Partial Class NumberTextBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents textBox As ControlsLib.ExTextBox
    Friend WithEvents lstbLineNumber As System.Windows.Forms.ListBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.textBox = New ControlsLib.ExTextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lstbLineNumber = New System.Windows.Forms.ListBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'textBox
        '
        Me.textBox.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.textBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textBox.Location = New System.Drawing.Point(56, 0)
        Me.textBox.Multiline = True
        Me.textBox.Name = "textBox"
        Me.textBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.textBox.Size = New System.Drawing.Size(260, 332)
        Me.textBox.TabIndex = 0
        Me.textBox.Text = "TextBox1"
        '
        'Panel1
        '
        Me.Panel1.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.textBox)
        Me.Panel1.Controls.Add(Me.lstbLineNumber)
        Me.Panel1.Location = New System.Drawing.Point(228, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(316, 336)
        Me.Panel1.TabIndex = 1
        '
        'lstbLineNumber
        '
        Me.lstbLineNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstbLineNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstbLineNumber.Cursor = System.Windows.Forms.Cursors.PanNE
        Me.lstbLineNumber.ItemHeight = 12
        Me.lstbLineNumber.Location = New System.Drawing.Point(0, 0)
        Me.lstbLineNumber.Name = "lstbLineNumber"
        Me.lstbLineNumber.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstbLineNumber.Size = New System.Drawing.Size(76, 326)
        Me.lstbLineNumber.TabIndex = 1
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(16, 12)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(192, 324)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = "TextBox1"
        '
        'ExTextBox
        '
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ExTextBox"
        Me.Size = New System.Drawing.Size(556, 368)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
