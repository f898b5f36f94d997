Imports ControlsLib

Public Class TextBoxTests
    <Fact>
    Public Sub ExTextBoxReportsRowAndColumn()
        ' The text is "ab", CrLf, "cd". Position 5 lies after "c" on the second line, so the row
        ' and column, both counted from 1, are 2 and 2; position 0 gives 1 and 1.
        Dim box As New ExTextBox With {.Text = "ab" + ControlChars.CrLf + "cd"}
        Dim position As Integer() = Nothing
        AddHandler box.CursorPosChanged, Sub(sender, e) position = {e.row, e.column}
        box.SelectionStart = 5
        ' The position is reported on mouse-up, through the CursorPosChanged event.
        Fire(box, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal({2, 2}, position)
        box.SelectionStart = 0
        Fire(box, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal({1, 1}, position)
    End Sub

    <Fact>
    Public Sub KeyPressIsRaisedAndOnlySingleLineBoxesTakeEnter()
        ' The same checks run once for a single-line box and once for a multiline box.
        For Each multiline As Boolean In {False, True}
            Dim box As New ExTextBox With {.Multiline = multiline}
            Dim pressed As Char = Nothing
            AddHandler box.KeyPress, Sub(sender, e) pressed = e.KeyChar
            Dim enter As New KeyPressEventArgs(ControlChars.Cr)
            Fire(box, "OnKeyPress", enter)
            ' KeyPress is still raised for Enter in both cases.
            Assert.Equal(ControlChars.Cr, pressed)
            ' A multiline box keeps Enter for its new lines.
            Assert.Equal(Not multiline, enter.Handled)
        Next
    End Sub

    <Fact>
    Public Sub CtrlFShowsSearchDialogAimedAtThisBox()
        Dim first As New ExTextBox With {.Text = "one cat"}
        Dim second As New ExTextBox With {.Text = "cat"}
        ' Ctrl+F is handled on key-up and shows this box's search dialog.
        Fire(first, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.F))
        Dim dlg As DlgSearchString = first.dlgSearchString
        Assert.True(dlg.Visible)
        dlg.txtMatchWord.Text = "cat"
        dlg.ckbWholeWord.Checked = False
        dlg.ckbRegEx.Checked = False
        ' The second box also contains "cat", but the match is selected in the first box, the one
        ' that raised Ctrl+F.
        Fire(dlg.btnSearch, "OnClick", EventArgs.Empty)
        dlg.Hide()
        Assert.Equal("cat", first.SelectedText)
        ' Ctrl+A on key-up selects the whole text.
        Fire(first, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.A))
        Assert.Equal(first.Text, first.SelectedText)
    End Sub

    Private Shared Function ShownNumberTextBox() As NumberTextBox
        ' The box goes on a shown form so that item rectangles, focus and selection behave as they
        ' do on screen.
        Dim ntb As New NumberTextBox
        Dim form As New Form
        form.Controls.Add(ntb)
        form.Show()
        Return ntb
    End Function

    <Fact>
    Public Sub PressingAndReleasingOnNumbersSelectsLines()
        Dim ntb As NumberTextBox = ShownNumberTextBox()
        ntb.TextArea.Text = String.Join(ControlChars.CrLf, {"l1", "l2", "l3", "l4", "l5"})
        Dim list As ListBox = ntb.lstbLineNumber
        Dim two As Rectangle = list.GetItemRectangle(1)
        Dim four As Rectangle = list.GetItemRectangle(3)
        ' A real press moves the focus to the numbers; raising the event alone does not.
        Assert.True(list.Focus())
        Fire(list, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, two.X + 2, two.Y + 2, 0))
        Fire(list, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, four.X + 2, four.Y + 2, 0))
        Assert.Equal("l2" + ControlChars.CrLf + "l3" + ControlChars.CrLf + "l4", ntb.TextArea.SelectedText)
        ' The text area takes the focus, so the selection is seen.
        Assert.True(ntb.TextArea.Focused)
        ' Upwards to the last line, and below the last number nothing is selected.
        Fire(list, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, four.X + 2, four.Y + 2, 0))
        Fire(list, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, two.X + 2, list.GetItemRectangle(4).Y + 2, 0))
        Assert.Equal("l4" + ControlChars.CrLf + "l5", ntb.TextArea.SelectedText)
        ntb.FindForm().Close()
    End Sub

    <Fact>
    Public Sub ShowLineNumberHidesAndShowsTheNumbers()
        Dim ntb As NumberTextBox = ShownNumberTextBox()
        ' The numbers show by default, and setting the property hides or shows the number list.
        Assert.True(ntb.ShowLineNumber)
        ntb.ShowLineNumber = False
        Assert.False(ntb.ShowLineNumber)
        Assert.False(ntb.lstbLineNumber.Visible)
        ntb.ShowLineNumber = True
        Assert.True(ntb.lstbLineNumber.Visible)
        ntb.FindForm().Close()
    End Sub
End Class
