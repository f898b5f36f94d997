Imports ControlsLib

Public Class DialogTests
    ''' <summary>
    ''' Fills in the shared dialog for this box through GetInstance and clicks Search via Fire. Each
    ''' call therefore reuses the same dialog along with its earlier state.
    ''' </summary>
    Private Shared Function Search(ByVal box As TextBox, ByVal word As String, ByVal caseSensitive As Boolean, ByVal wholeWord As Boolean, ByVal regEx As Boolean) As DlgSearchString
        Dim dlg As DlgSearchString = DlgSearchString.GetInstance(box)
        dlg.txtMatchWord.Text = word
        dlg.ckbCaseSensi.Checked = caseSensitive
        dlg.ckbWholeWord.Checked = wholeWord
        dlg.ckbRegEx.Checked = regEx
        Fire(dlg.btnSearch, "OnClick", EventArgs.Empty)
        Return dlg
    End Function

    Private Shared Function Selected(ByVal box As TextBox) As Integer()
        Return {box.SelectionStart, box.SelectionLength}
    End Function

    <Fact>
    Public Sub SearchSelectsMatchesAndNextStepsOn()
        ' The text is 17 characters long. "cat" starts at 0 and 6, and as "Cat" at 14.
        Dim box As New TextBox With {.Text = "cat.* cat sat Cat"}
        ' With case sensitivity on, only 0 and 6 match, so Search selects the first match and Next
        ' the second.
        Dim dlg As DlgSearchString = Search(box, "cat", True, False, False)
        Assert.Equal({0, 3}, Selected(box))
        Fire(dlg.btnFindNext, "OnClick", EventArgs.Empty)
        Assert.Equal({6, 3}, Selected(box))
        ' This time the search ignores case; Search selects 0 again and Next moves on to 6.
        Search(box, "cat", False, False, False)
        Fire(dlg.btnFindNext, "OnClick", EventArgs.Empty)
        ' An empty search box keeps the previous matches for Next.
        Search(box, "", False, False, False)
        Assert.Equal({6, 3}, Selected(box))
        Fire(dlg.btnFindNext, "OnClick", EventArgs.Empty)
        ' Next then reaches "Cat" at 14, so the kept matches are the ones found ignoring case.
        Assert.Equal({14, 3}, Selected(box))
        ' Off, "Regular expression" matches the typed text literally.
        Search(box, "cat.*", False, False, False)
        ' Taken literally, "cat.*" is the first 5 characters. As a pattern, ".*" runs greedily to
        ' the end, giving all 17 characters.
        Assert.Equal({0, 5}, Selected(box))
        Search(box, "cat.*", False, False, True)
        Assert.Equal({0, 17}, Selected(box))
    End Sub

    <Fact>
    Public Sub WholeWordFindsWordsAtTextAndLineEnds()
        Dim box As New TextBox With {.Multiline = True, .Text = "cat sat on the cat" + ControlChars.CrLf + "cat concat"}
        Dim dlg As DlgSearchString = Search(box, "cat", False, True, False)
        Assert.Equal({0, 3}, Selected(box))
        Fire(dlg.btnFindNext, "OnClick", EventArgs.Empty)
        ' The "cat" ending the first line, at 15, counts as a whole word even though CrLf follows
        ' it.
        Assert.Equal({15, 3}, Selected(box))
        Fire(dlg.btnFindNext, "OnClick", EventArgs.Empty)
        ' The first line is 18 characters plus CrLf, so the second line's "cat" starts at 20.
        Assert.Equal({20, 3}, Selected(box))
    End Sub

    <Fact>
    Public Sub BadPatternShowsCompleteMessageAndKeepsSelection()
        Dim box As New TextBox With {.Text = "cat sat"}
        ' Selects "sat", so the test can see that a bad pattern leaves the selection alone.
        box.Select(4, 3)
        Dim dlg As DlgSearchString
        ' Closes the message box from inside its own modal loop.
        Using closer As New BoxCloser(DlgSearchString.GetInstance(box).SEARCH_DIALOG_TITLE)
            ' "c(a" is not a valid pattern, and exactly one message box with the dialog's title is
            ' expected.
            dlg = Search(box, "c(a", False, False, True)
            Assert.Equal(1, closer.Shown)
        End Using
        Assert.Equal({4, 3}, Selected(box))
        Fire(dlg.btnFindNext, "OnClick", EventArgs.Empty)
        ' Next after the failed search also leaves the selection unchanged.
        Assert.Equal({4, 3}, Selected(box))
    End Sub

    <Fact>
    Public Sub ClosingTheSharedDialogOnlyHidesIt()
        Dim box As New TextBox With {.Text = "cat"}
        Dim dlg As DlgSearchString = Search(box, "cat", True, False, False)
        dlg.Show()
        ' Close is expected only to hide the shared dialog. It stays undisposed, and GetInstance
        ' returns it with its checkbox settings intact.
        dlg.Close()
        Assert.False(dlg.IsDisposed)
        Assert.False(dlg.Visible)
        DlgSearchString.GetInstance(box).Show()
        Assert.True(dlg.ckbCaseSensi.Checked)
        dlg.Hide()
    End Sub

    Private Shared Function InputBox3() As DlgInputBox
        ' The first row's default "Ann" comes from the constructor; InfoList labels all three
        ' rows.
        Dim dlg As New DlgInputBox("Your name", "Ann")
        dlg.InputAmount = 3
        dlg.InfoList = {"Your name", "City", "Age"}
        dlg.Show()
        Return dlg
    End Function

    <Fact>
    Public Sub InputBoxLabelsAndReadsEveryRow()
        Dim dlg As DlgInputBox = InputBox3()
        ' Labels and boxes are paired by sorting on Top, so row order runs from top to bottom.
        Dim labels = dlg.Controls.OfType(Of Label).OrderBy(Function(c) c.Top).Select(Function(c) c.Text).ToArray()
        Dim boxes = dlg.Controls.OfType(Of TextBox).OrderBy(Function(c) c.Top).ToArray()
        Assert.Equal({"Your name", "City", "Age"}, labels)
        boxes(1).Text = "Paris"
        boxes(2).Text = "30"
        Fire(dlg.btnOk, "OnClick", EventArgs.Empty)
        Assert.True(dlg.InputResult.isOk)
        ' InputString holds the first row only, while InputList holds every row in order.
        Assert.Equal("Ann", dlg.InputResult.InputString)
        Assert.Equal({"Ann", "Paris", "30"}, dlg.InputResult.InputList)
    End Sub

    <Fact>
    Public Sub InputBoxCancel()
        Dim dlg As DlgInputBox = InputBox3()
        Fire(dlg.btnCancel, "OnClick", EventArgs.Empty)
        ' Cancel leaves an InputResult whose isOk is False, rather than Nothing.
        Assert.False(dlg.InputResult.isOk)
    End Sub
End Class
