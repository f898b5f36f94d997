''' <summary>
''' A host for the library's controls: one form made in code, with each visual control, a button
''' each for the input and progress dialogs, and two chat controls to start as server and client.
''' </summary>
Module Program
    ''' <summary>
    ''' The one window that every control and button is added to. Place and AddButton both add to
    ''' it, and Main finally runs it.
    ''' </summary>
    Private form As New Form With {.Text = "ControlsLib example", .Width = 940, .Height = 900}

    ''' <summary>
    ''' A width or height of 0, the default, keeps the control's own size on that side, so only
    ''' values above zero override it.
    ''' </summary>
    Private Sub Place(ByVal control As Control, ByVal x As Integer, ByVal y As Integer, Optional ByVal width As Integer = 0, Optional ByVal height As Integer = 0)
        control.Location = New Point(x, y)
        If width > 0 Then control.Width = width
        If height > 0 Then control.Height = height
        form.Controls.Add(control)
    End Sub

    ''' <summary>
    ''' Every button gets a fixed 120-pixel width and the given click handler before Place adds it
    ''' to the form.
    ''' </summary>
    Private Function AddButton(ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByVal click As EventHandler) As Button
        Dim button As New Button With {.Text = text, .Width = 120}
        AddHandler button.Click, click
        Place(button, x, y)
        Return button
    End Function

    Sub Main()
        Place(New ColorSetter, 10, 10, 64, 24)
        Place(New ColorComboBox, 90, 10, 150)
        ' Each item pairs a shown name with a lowercase value; the tests expect SetItem to look
        ' items up by that name, ignoring case.
        Dim combo As New ExComboBox
        For Each name As String In {"Apple", "Banana", "Cherry"}
            combo.Items.Add(New ExComboBoxItem(name, name.ToLower))
        Next
        Place(combo, 250, 10, 120)

        Dim table As New DataTable
        table.Columns.Add("id")
        table.Columns.Add("name")
        table.Columns.Add("city")
        table.Rows.Add(1, "Ann", "Paris")
        table.Rows.Add(2, "Bob", DBNull.Value)
        table.Rows.Add(3, "Cy", "Oslo")
        ' DataSource is set first, because SetColumns and RefreshData work from the table. As in
        ' the tests, passing 2 is expected to show the name and city columns but not id, and Bob's
        ' DBNull city to show as empty text.
        Dim list As New ExListView With {.View = View.Details, .DataSource = table}
        list.SetColumns(2, {80, 80})
        list.RefreshData(2)
        Place(list, 10, 45, 200, 120)

        Dim links As New LinkList
        links.AddNew("First link", 10)
        links.AddNew("Second link", 20L)
        Place(links, 220, 45, 150, 120)

        Place(New ExTextBox With {.Text = "ExTextBox: Ctrl+F finds"}, 380, 10, 220, 155)
        Place(New NumberTextBox, 10, 175, 560, 370)
        Place(New MyTextBox, 580, 175, 336, 168)

        Dim tree As New TreeView
        ' The counts given to each CateNode (1 sub-category and 1 note for Root, 0 and 1 for Work)
        ' match the children added below and appear in the node text, for example "Root(1,1)".
        Dim root As New CateNode("Root", 1, 0, Now, Now, 1, 1, Color.Black)
        Dim work As New CateNode("Work", 2, 1, Now, Now, 0, 1, Color.Black)
        root.Nodes.Add(New NoteNode("readme", 3, 1, Now, Now, "*.txt", 10, Color.Blue))
        root.Nodes.Add(work)
        work.Nodes.Add(New NoteNode("page", 4, 2, Now, Now, "*.html", 20, Color.Blue))
        tree.Nodes.Add(root)
        ' Expanding only after the whole tree is built opens every level, so the nested "page"
        ' note is visible.
        root.ExpandAll()
        Place(tree, 580, 350, 336, 195)

        ' InputResult is checked for Nothing before isOk is read, and the three entered values are
        ' joined by commas only when the dialog ended with OK.
        AddButton("Input dialog", 610, 10, Sub()
                                                Dim dlg As New DlgInputBox("Your name", "Ann") With {.InputAmount = 3, .InfoList = {"Your name", "City", "Age"}}
                                                dlg.ShowDialog()
                                                If dlg.InputResult IsNot Nothing AndAlso dlg.InputResult.isOk Then
                                                    MsgBox(String.Join(", ", dlg.InputResult.InputList))
                                                End If
                                            End Sub)
        ' The loop blocks the UI thread, so DoEvents lets the modeless dialog repaint after each
        ' step, before the half-second pause.
        AddButton("Progress dialog", 610, 40, Sub()
                                                   Dim dlg As New DlgProgress("Copying", 4, 0, 1)
                                                   dlg.Show()
                                                   For Each item As String In {"a.txt", "b.txt", "c.txt", "d.txt"}
                                                       dlg.PerformStep(item)
                                                       Application.DoEvents()
                                                       Threading.Thread.Sleep(500)
                                                   Next
                                                   dlg.Close()
                                               End Sub)

        ' Both chat controls sit on one form. The server must be started before the client, since
        ' the client connects to a listening peer.
        Dim server As New Chater With {.RunAs = Chater.RunType.RunAsServer}
        Dim client As New Chater With {.RunAs = Chater.RunType.RunAsClient}
        Place(server, 10, 550, 284, 300)
        Place(client, 300, 550, 284, 300)
        AddButton("Start server", 610, 70, Sub() server.Start())
        AddButton("Start client", 610, 100, Sub() client.Start())
        ' Runs the message loop until the form is closed; every handler above runs on this thread.
        Application.Run(form)
    End Sub
End Module
