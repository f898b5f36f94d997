Imports ControlsLib

Public Class ControlTests
    <Fact>
    Public Sub ColorComboBoxListsHexColours()
        Dim box As New ColorComboBox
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
        Dim view As New ExListView
        view.DataSource = table
        view.SetColumns(2, {50, 60})
        view.RefreshData(2)
        Assert.Equal({"name", "note"}, view.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).ToArray())
        Assert.Equal(2, view.Items.Count)
        Assert.Equal("a", view.Items(0).Text)
        Assert.Equal("", view.Items(0).SubItems(1).Text)
        Assert.Equal("x", view.Items(1).SubItems(1).Text)
        Assert.Equal(view.ItemBackColorB, view.Items(0).BackColor)
        Assert.Equal(view.ItemBackColorA, view.Items(1).BackColor)
    End Sub

    <Fact>
    Public Sub LinkListKeepsValueBesideTitle()
        Dim list As New LinkList
        list.AddNew("a", 1)
        list.AddNew("b", 2L)
        Assert.False(list.Remove(-1))
        Assert.True(list.Remove(0))
        list.SelectedIndex = 0
        Assert.Equal("b", list.Text)
        Assert.Equal(2L, list.GetCurrentItemValue())
        Assert.True(list.Clear())
        Assert.Equal(0, list.Items.Count + list.List.Count)
    End Sub

    <Fact>
    Public Sub DlgProgressShowsDetailAndPercent()
        Dim dlg As New DlgProgress("Copy", 4, 0, 1)
        dlg.PerformStep("one")
        dlg.PerformStep("two")
        dlg.PerformStep("three")
        Assert.Equal("three", dlg.lblDetail.Text)
        Assert.Equal("50%", dlg.lblPercent.Text)
    End Sub

    <Fact>
    Public Sub SRegCreatesAndReadsKeys()
        Registry.CurrentUser.CreateSubKey("software").Close()
        Try
            Assert.Equal("\software\ControlsLibTests", SReg.RegisterSoftwareName("ControlsLibTests"))
            Assert.Null(SReg.OpenSubKey("software\ControlsLibTests\a"))
            Assert.NotNull(SReg.OpenSubKey("software\ControlsLibTests\a\b", True))
            Assert.Equal({"b"}, SReg.OpenSubKey("software\ControlsLibTests\a").GetSubKeyNames())
        Finally
            Registry.CurrentUser.OpenSubKey("software", True).DeleteSubKeyTree("ControlsLibTests")
        End Try
    End Sub
End Class
