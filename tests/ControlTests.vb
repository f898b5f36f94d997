Imports ControlsLib

Public Class ControlTests
    <Fact>
    Public Sub ColorSetterSwatchFollowsSizeAndBorderWidth()
        Dim setter As New ColorSetter
        ' The setter goes on a shown form so that it has a window handle before its private
        ' drawing fields are read.
        Dim form As New Form
        form.Controls.Add(setter)
        form.Show()
        ' Reads private fields by name through reflection, so renaming rectColor or g in
        ' ColorSetter breaks this test.
        Dim field = Function(name As String) GetType(ColorSetter).GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(setter)
        setter.Size = New Size(120, 40)
        setter.BorderWidth = 8
        ' The expected swatch starts just inside the 8-pixel border. Its 102 and 22 are 120 and 40
        ' minus twice the border, minus 2 more.
        Assert.Equal(New Rectangle(8, 8, 102, 22), field("rectColor"))
        ' The private Graphics must cover the new 120 × 40 size, so it has to follow resizing
        ' rather than keep the size it was made with.
        Assert.Equal(New RectangleF(0, 0, 120, 40), CType(field("g"), Graphics).VisibleClipBounds)
        form.Close()
    End Sub

    <Fact>
    Public Sub ColorComboBoxListsHexColours()
        Dim box As New ColorComboBox
        ' 512 is 8 × 8 × 8. The two checks below agree with red, green and blue weighing 64, 8 and
        ' 1 in the index, with steps of 32: 73 = 64 + 8 + 1 gives 32 in each channel.
        Assert.Equal(512, box.Items.Count)
        Assert.Equal("#000020", CType(box.Items(1), ColorComboItem).Text)
        box.SelectedIndex = 73
        Assert.Equal(Color.FromArgb(32, 32, 32), CType(box.SelectedItem, ColorComboItem).Color)
    End Sub

    <Fact>
    Public Sub ExComboBoxSetsItemByName()
        Dim box As New ExComboBox
        box.Items.Add(New ExComboBoxItem("Red", "r"))
        box.Items.Add(New ExComboBoxItem("Blue", "b"))
        ' Before any item is selected, GetText gives empty text.
        Assert.Equal("", box.GetText())
        ' SetItem matches the item's name, not its value "b", and ignores case. An unknown name
        ' such as "Green" leaves the current selection.
        box.SetItem("bLUE")
        Assert.Equal("Blue", box.GetText())
        box.SetItem("Green")
        Assert.Equal("Blue", box.GetText())
    End Sub

    <Fact>
    Public Sub ExListViewShowsDataTable()
        Dim table As New DataTable
        table.Columns.Add("id", GetType(Integer))
        table.Columns.Add("name")
        table.Columns.Add("note")
        table.Rows.Add(1, "a", DBNull.Value)
        table.Rows.Add(2, "b", "x")
        table.Rows.Add(3, DBNull.Value, "y")
        Dim view As New ExListView
        view.DataSource = table
        ' With 2, the view shows name and note but not id, and DBNull cells in any column appear
        ' as empty text.
        view.SetColumns(2, {50, 60})
        view.RefreshData(2)
        Assert.Equal({"name", "note"}, view.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).ToArray())
        Assert.Equal(3, view.Items.Count)
        Assert.Equal("", view.Items(2).Text)
        Assert.Equal("a", view.Items(0).Text)
        Assert.Equal("", view.Items(0).SubItems(1).Text)
        Assert.Equal("x", view.Items(1).SubItems(1).Text)
        ' Row colours alternate, starting with ItemBackColorB for the first row.
        Assert.Equal(view.ItemBackColorB, view.Items(0).BackColor)
        Assert.Equal(view.ItemBackColorA, view.Items(1).BackColor)
    End Sub

    <Fact>
    Public Sub LinkListKeepsValueBesideTitle()
        Dim list As New LinkList
        list.AddNew("a", 1)
        list.AddNew("b", 2L)
        ' Remove reports a bad index with False instead of throwing. After "a" is removed, index 0
        ' holds "b".
        Assert.False(list.Remove(-1))
        Assert.True(list.Remove(0))
        list.SelectedIndex = 0
        Assert.Equal("b", list.Text)
        ' The value comes back as the Long it was added as, kept beside its title.
        Assert.Equal(2L, list.GetCurrentItemValue())
        Assert.True(list.Clear())
        ' Clear must empty both Items and List.
        Assert.Equal(0, list.Items.Count + list.List.Count)
    End Sub

    <Fact>
    Public Sub DlgProgressShowsDetailAndPercent()
        Dim dlg As New DlgProgress("Copy", 4, 0, 1)
        dlg.PerformStep("one")
        dlg.PerformStep("two")
        dlg.PerformStep("three")
        ' After three steps the detail label holds the last step's text, and the percent label is
        ' expected to read "50%".
        Assert.Equal("three", dlg.lblDetail.Text)
        Assert.Equal("50%", dlg.lblPercent.Text)
        dlg.Minimun = 1
        ' Reset puts the bar back at Minimun, which is set to 1 here.
        dlg.Reset()
        Assert.Equal(1, dlg.progressBar.Value)
        Dim painted As Boolean = False
        AddHandler dlg.Paint, Sub(sender, e) painted = True
        dlg.Show()
        dlg.Refresh()
        Assert.True(painted)
        dlg.Close()
    End Sub

    <Fact>
    Public Sub SRegCreatesAndReadsKeys()
        ' HKCU\software is created first, and its handle is closed at once, so the SReg calls have
        ' a parent key to work under.
        Registry.CurrentUser.CreateSubKey("software").Close()
        Try
            Assert.Equal("\software\ControlsLibTests", SReg.RegisterSoftwareName("ControlsLibTests"))
            ' Without the second argument, a missing key gives Nothing. With True or False, the
            ' key is expected to be created, so afterwards "a" holds just "b".
            Assert.Null(SReg.OpenSubKey("software\ControlsLibTests\a"))
            Assert.Null(SReg.OpenSubKey("software\ControlsLibTests\a\b"))
            Assert.NotNull(SReg.OpenSubKey("software\ControlsLibTests\a\b", True))
            Assert.NotNull(SReg.OpenSubKey("software\ControlsLibTests\c\d", False))
            Assert.Equal({"b"}, SReg.OpenSubKey("software\ControlsLibTests\a").GetSubKeyNames())
        Finally
            ' Deleting the whole tree in Finally removes every key the test made, even when an
            ' assertion fails.
            Registry.CurrentUser.OpenSubKey("software", True).DeleteSubKeyTree("ControlsLibTests")
        End Try
    End Sub
End Class
