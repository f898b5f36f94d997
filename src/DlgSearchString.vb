''' <summary>
''' A single shared find dialog searches the text of whichever TextBox was last passed to
''' GetInstance and selects each match there in turn. Search builds a pattern from the typed word
''' and the option boxes, collects every match at once, selects the first, and keeps the match list
''' and next index in fields. Next walks on from that index. When the user closes the form it is
''' only hidden, so these fields outlive each showing. Label texts come from public string fields,
''' applied each time the form is activated.
''' </summary>
Public Class DlgSearchString

    Private Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Created once when the class is first used; the constructor is private, so GetInstance is the
    ''' only way to reach the form.
    ''' </summary>
    Private Shared dlgSearchStringSingleton As New DlgSearchString

    Private matchRegEx As Text.RegularExpressions.Regex
    Private matchStrings As Text.RegularExpressions.MatchCollection
    Private regexOptions As Text.RegularExpressions.RegexOptions
    Private txtMatchText As TextBox
    ''' <summary>
    ''' Index into matchStrings of the match Next will select; Search sets it to 1 after selecting
    ''' match 0.
    ''' </summary>
    Private curMatchedIndex As Integer = 1

    ''' <summary>
    ''' Each call replaces the target box, while the stored matches and index stay as they are until
    ''' the next Search.
    ''' </summary>
    Public Shared Function GetInstance(ByVal textBox As TextBox) As DlgSearchString
        dlgSearchStringSingleton.txtMatchText = textBox
        Return dlgSearchStringSingleton
    End Function

    Private Sub DlgSearchString_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtMatchWord.Focus()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMatchWord As String = txtMatchWord.Text

        regexOptions = System.Text.RegularExpressions.RegexOptions.None
        ' Case is ignored unless the Case Sensitive box is checked.
        If ckbCaseSensi.Checked = False Then
            regexOptions = regexOptions Or System.Text.RegularExpressions.RegexOptions.IgnoreCase
        End If
        ' Without the Regular expression box, the typed text goes through UnRegEx before it is
        ' used as a pattern.
        If ckbRegEx.Checked = False Then
            strMatchWord = ToolKits.TextTools.TextFormater.UnRegEx(strMatchWord)
        End If
        If ckbWholeWord.Checked = True Then
            ' Each side of the word must be white space or the start or end of the text; the
            ' selection holds the word alone.
            strMatchWord = "(?<!\S)" + strMatchWord + "(?!\S)"
        End If

        ' The empty test reads the box itself, not the built pattern, so an empty entry does
        ' nothing and keeps the previous matches.
        If Not txtMatchWord.Text = "" Then
            If rdbCurDoc.Checked Then
                curMatchedIndex = 0
                Try
                    matchRegEx = New Text.RegularExpressions.Regex(strMatchWord, regexOptions)
                    matchStrings = matchRegEx.Matches(txtMatchText.Text)
                Catch
                    ' A bad pattern leaves no matches, so Next does nothing until a new Search.
                    matchStrings = Nothing
                    MsgBox(SEARCH_COMPLETE, MsgBoxStyle.OkOnly, SEARCH_DIALOG_TITLE)
                End Try

                If Not matchStrings Is Nothing AndAlso matchStrings.Count > 0 Then
                    ' The first match is selected here, so the index ends at 1 and Next continues
                    ' from the second.
                    txtMatchText.Select(matchStrings(curMatchedIndex).Index, matchStrings(curMatchedIndex).Length)
                    txtMatchText.ScrollToCaret()
                    txtMatchText.Focus()
                    curMatchedIndex += 1
                End If
            ElseIf rdbAllDoc.Checked Then
                MsgBox(SEARCH_COMPLETE, MsgBoxStyle.OkOnly, SEARCH_DIALOG_TITLE)
            End If
        End If
    End Sub

    Private Sub btnFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindNext.Click
        If Not matchStrings Is Nothing Then
            ' With three matches, Search selects match 0 and Next then selects 1 and 2. The third
            ' Next finds index 3 past the end and shows the completion message.
            If curMatchedIndex <= matchStrings.Count - 1 Then
                txtMatchText.Select(matchStrings(curMatchedIndex).Index, matchStrings(curMatchedIndex).Length)
                txtMatchText.ScrollToCaret()
                txtMatchText.Focus()
            Else
                MsgBox(SEARCH_COMPLETE, MsgBoxStyle.OkOnly, SEARCH_DIALOG_TITLE)
            End If
            ' The index grows even past the end, so every further Next shows the message again
            ' until a new Search resets it.
            curMatchedIndex += 1
        End If
    End Sub

    Private Sub DlgSearchString_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing in any way only hides the shared form, as the Close button does.
        If e.CloseReason = CloseReason.UserClosing Then
            ' Cancelling keeps the shared instance alive for later GetInstance calls; closes for
            ' any other reason are not cancelled.
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

    Private Sub txtMatchWord_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMatchWord.KeyUp
        ' Enter in the search box runs the same search as the button.
        If e.KeyValue = Keys.Enter Then
            btnSearch_Click(sender, New System.EventArgs)
        End If
    End Sub

    Private Sub DlgSearchString_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        ' Moving the dialog hands focus back to the searched box.
        txtMatchText.Focus()
    End Sub

#Region "Localizable Part"

    ''' <summary>
    ''' Public so a caller can swap in translated text; this title goes on each message box the
    ''' dialog shows.
    ''' </summary>
    Public SEARCH_DIALOG_TITLE As String = "No string matched"

    Public SEARCH_COMPLETE As String = "Search complete"
    Public SEARCH_FAILED As String = "No string matched!"

    Public SEARCH_LABEL_SEARCH As String = "Search"
    Public SEARCH_LABEL_CASE_SENSITIVE As String = "Case Sensitive"
    Public SEARCH_LABEL_WHOLE_WORLD As String = "Whole word only"
    Public SEARCH_LABEL_REG_EXP As String = "Regular expression"
    Public SEARCH_LABEL_CUR_DOC As String = "Current document"
    Public SEARCH_LABEL_ALL_DOC As String = "All opend document"

    Public SEARCH_BTN_SEARCH As String = "Search"
    Public SEARCH_BTN_NEXT As String = "Next"
    Public SEARCH_BTN_CLOASE As String = "Close"

    ''' <summary>
    ''' Runs on every activation, so text changed in these fields takes effect the next time the
    ''' dialog is shown or focused.
    ''' </summary>
    Private Sub DlgSearchString_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        lblSearch.Text = SEARCH_LABEL_SEARCH
        GroupBox1.Text = SEARCH_LABEL_SEARCH
        ckbCaseSensi.Text = SEARCH_LABEL_CASE_SENSITIVE
        ckbWholeWord.Text = SEARCH_LABEL_WHOLE_WORLD
        ckbRegEx.Text = SEARCH_LABEL_REG_EXP
        rdbCurDoc.Text = SEARCH_LABEL_CUR_DOC
        rdbAllDoc.Text = SEARCH_LABEL_ALL_DOC

        btnSearch.Text = SEARCH_BTN_SEARCH
        btnFindNext.Text = SEARCH_BTN_NEXT
        btnClose.Text = SEARCH_BTN_CLOASE
    End Sub

#End Region

End Class
