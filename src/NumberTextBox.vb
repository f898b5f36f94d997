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

    Private bShowLineNumber As Boolean = True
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
            bShowLineNumber = Value
            lstbLineNumber.Visible = Value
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
    ''' <summary>
    ''' Selects the text from the first character of one numbered line to the end of the other,
    ''' in either order. A number of 0 (no line under the mouse) selects nothing.
    ''' </summary>
    Private Function SelectLine(ByVal lineNumberFrom As Integer, ByVal lineNumberTo As Integer)
        Dim lines As String() = textBox.Text.Split(ControlChars.Lf)
        Dim first As Integer = Math.Min(lineNumberFrom, lineNumberTo)
        Dim last As Integer = Math.Max(lineNumberFrom, lineNumberTo)
        If first < 1 Then
            Return False
        End If
        ' Each line before counts its line feed; the last line ends before its carriage return.
        Dim selStart As Integer = lines.Take(first - 1).Sum(Function(l) l.Length + 1)
        Dim selEnd As Integer = lines.Take(last - 1).Sum(Function(l) l.Length + 1) + lines(last - 1).TrimEnd(ControlChars.Cr).Length
        textBox.Select(selStart, selEnd - selStart)
        Return True
    End Function
    Private Sub lstbLineNumber_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstbLineNumber.MouseDown
        ' The index under the mouse is zero-based, so +1 gives a line number. Below the last, -1 gives 0.
        lineFrom = lstbLineNumber.IndexFromPoint(e.Location) + 1
    End Sub

    Private Sub lstbLineNumber_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstbLineNumber.MouseMove
        If e.Button = MouseButtons.Left Then
            lineTo = lstbLineNumber.IndexFromPoint(e.Location) + 1
            SelectLine(lineFrom, lineTo)
        End If
    End Sub

    Private Sub lstbLineNumber_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstbLineNumber.MouseUp
        lineTo = lstbLineNumber.IndexFromPoint(e.Location) + 1
        SelectLine(lineFrom, lineTo)
        textBox.Focus()
    End Sub
End Class
