''' <summary>
''' Keeps a list of line numbers beside the ExTextBox.
''' </summary>
Public Class NumberTextBox

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private bShowLineNumber As Boolean
    Private lineFrom As Integer
    Private lineTo As Integer
    Public ReadOnly Property TextArea() As ExTextBox
        Get
            Return textBox
        End Get
    End Property
    Public Property ShowLineNumber() As Boolean
        Get
            Return bShowLineNumber
        End Get

        Set(ByVal Value As Boolean)
            bShowLineNumber = False
        End Set
    End Property

    ''' <summary>
    ''' Keeps one list item per text line. Empty text still counts as one line. Example: 5 items and
    ''' 3 lines removes items 5 and 4.
    ''' </summary>
    Private Sub textBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textBox.TextChanged
        Dim textLines As Integer
        Dim numberLines As Integer
        Dim i As Integer
        numberLines = lstbLineNumber.Items.Count
        textLines = textBox.Lines.Length
        If textLines <= 0 Then
            textLines = 1
        End If
        ' Appends a trace line to TextBox1 on every change.
        TextBox1.AppendText("Numbers:" + numberLines.ToString + "| Lines:" + textLines.ToString + ControlChars.CrLf)
        If numberLines < textLines Then
            For i = numberLines + 1 To textLines

                lstbLineNumber.Items.Add(i.ToString)
            Next
        Else

            ' Removes from the end so the remaining indices stay valid.
            For i = numberLines To textLines + 1 Step -1
                lstbLineNumber.Items.RemoveAt(i - 1)
            Next
        End If


    End Sub
    Private Function SelectLine(ByVal lineNumberFrom As Integer, ByVal lineNumberTo As Integer)

    End Function
    Private Sub lstbLineNumber_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstbLineNumber.MouseDown
        ' SelectedIndex is zero-based, so +1 gives a line number. With no selection, -1 gives 0.
        lineFrom = lstbLineNumber.SelectedIndex + 1
    End Sub

    Private Sub lstbLineNumber_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstbLineNumber.MouseMove
        SelectLine(lineFrom, lineTo)

    End Sub

    Private Sub lstbLineNumber_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstbLineNumber.MouseUp
        lineTo = lstbLineNumber.SelectedIndex + 1
    End Sub
End Class
