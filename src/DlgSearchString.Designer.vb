<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgSearchString
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMatchWord As System.Windows.Forms.TextBox
    Friend WithEvents btnFindNext As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents rdbAllDoc As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCurDoc As System.Windows.Forms.RadioButton
    Friend WithEvents ckbCaseSensi As System.Windows.Forms.CheckBox
    Friend WithEvents ckbWholeWord As System.Windows.Forms.CheckBox
    Friend WithEvents ckbRegEx As System.Windows.Forms.CheckBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lblSearch As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtMatchWord = New System.Windows.Forms.TextBox
        Me.btnFindNext = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdbAllDoc = New System.Windows.Forms.RadioButton
        Me.rdbCurDoc = New System.Windows.Forms.RadioButton
        Me.ckbCaseSensi = New System.Windows.Forms.CheckBox
        Me.ckbWholeWord = New System.Windows.Forms.CheckBox
        Me.ckbRegEx = New System.Windows.Forms.CheckBox
        Me.lblSearch = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMatchWord
        '
        Me.txtMatchWord.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMatchWord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMatchWord.Location = New System.Drawing.Point(80, 12)
        Me.txtMatchWord.Name = "txtMatchWord"
        Me.txtMatchWord.Size = New System.Drawing.Size(304, 21)
        Me.txtMatchWord.TabIndex = 1
        Me.txtMatchWord.Text = ""
        '
        'btnFindNext
        '
        Me.btnFindNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFindNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFindNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFindNext.Location = New System.Drawing.Point(400, 52)
        Me.btnFindNext.Name = "btnFindNext"
        Me.btnFindNext.Size = New System.Drawing.Size(72, 24)
        Me.btnFindNext.TabIndex = 8
        Me.btnFindNext.Text = "Next"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Location = New System.Drawing.Point(400, 96)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "Close"
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearch.Location = New System.Drawing.Point(400, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(72, 24)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.Text = "Search"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdbAllDoc, Me.rdbCurDoc})
        Me.GroupBox1.Location = New System.Drawing.Point(172, 44)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(216, 80)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Search:"
        '
        'rdbAllDoc
        '
        Me.rdbAllDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbAllDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbAllDoc.Location = New System.Drawing.Point(16, 52)
        Me.rdbAllDoc.Name = "rdbAllDoc"
        Me.rdbAllDoc.Size = New System.Drawing.Size(192, 24)
        Me.rdbAllDoc.TabIndex = 6
        Me.rdbAllDoc.Text = "All Opened Docment"
        '
        'rdbCurDoc
        '
        Me.rdbCurDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbCurDoc.Checked = True
        Me.rdbCurDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbCurDoc.Location = New System.Drawing.Point(16, 24)
        Me.rdbCurDoc.Name = "rdbCurDoc"
        Me.rdbCurDoc.Size = New System.Drawing.Size(192, 24)
        Me.rdbCurDoc.TabIndex = 5
        Me.rdbCurDoc.TabStop = True
        Me.rdbCurDoc.Text = "Current Document"
        '
        'ckbCaseSensi
        '
        Me.ckbCaseSensi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ckbCaseSensi.Location = New System.Drawing.Point(8, 48)
        Me.ckbCaseSensi.Name = "ckbCaseSensi"
        Me.ckbCaseSensi.Size = New System.Drawing.Size(156, 24)
        Me.ckbCaseSensi.TabIndex = 2
        Me.ckbCaseSensi.Text = "Case Sensitive"
        '
        'ckbWholeWord
        '
        Me.ckbWholeWord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ckbWholeWord.Location = New System.Drawing.Point(8, 72)
        Me.ckbWholeWord.Name = "ckbWholeWord"
        Me.ckbWholeWord.Size = New System.Drawing.Size(156, 24)
        Me.ckbWholeWord.TabIndex = 3
        Me.ckbWholeWord.Text = "Whole word only"
        '
        'ckbRegEx
        '
        Me.ckbRegEx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ckbRegEx.Location = New System.Drawing.Point(8, 96)
        Me.ckbRegEx.Name = "ckbRegEx"
        Me.ckbRegEx.Size = New System.Drawing.Size(156, 24)
        Me.ckbRegEx.TabIndex = 4
        Me.ckbRegEx.Text = "Regular Expression"
        '
        'lblSearch
        '
        Me.lblSearch.Location = New System.Drawing.Point(12, 12)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(64, 23)
        Me.lblSearch.TabIndex = 12
        Me.lblSearch.Text = "Search:"
        '
        'DlgSearchString
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 14)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(486, 139)
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.ckbRegEx)
        Me.Controls.Add(Me.ckbWholeWord)
        Me.Controls.Add(Me.ckbCaseSensi)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnFindNext)
        Me.Controls.Add(Me.txtMatchWord)
        Me.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgSearchString"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
