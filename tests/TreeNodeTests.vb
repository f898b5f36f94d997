Imports ControlsLib

Public Class TreeNodeTests
    Private Shared Function Cate(ByVal name As String, ByVal subCates As Integer, ByVal notes As Integer) As CateNode
        ' A category shows its sub-category and note counts after its name, as in "Root(1,0)"; a
        ' note shows its name alone.
        Return New CateNode(name, 1, 0, Now, Now, subCates, notes, Color.Black)
    End Function

    Private Shared Function Note(ByVal name As String, ByVal type As String) As NoteNode
        Return New NoteNode(name, 2, 1, Now, Now, type, 10, Color.Blue)
    End Function

    <Fact>
    Public Sub PathsAndSubNodes()
        Dim tree As New TreeView
        Dim root As CateNode = Cate("Root", 1, 0)
        Dim work As CateNode = Cate("Work", 0, 1)
        Dim memo As NoteNode = Note("memo", "*.txt")
        tree.Nodes.Add(root)
        root.Nodes.Add(work)
        work.Nodes.Add(memo)
        ' The path joins node texts from the root down, separated by backslashes.
        Assert.Equal("Root(1,0)\Work(0,1)\memo", memo.GetCurTreePath())
        Assert.Same(work, root.GetSubNode("Work(0,1)"))
        ' The lookup is expected to give Nothing for a note, even though memo is a direct child
        ' with exactly that text.
        Assert.Null(work.GetSubNode("memo"))
        ' A note's path leads to its category, which is selected.
        Assert.Same(work, memo.GetSubNodeViaPath(memo.GetCurTreePath()))
        Assert.Same(work, tree.SelectedNode)
        ' A category's own path leads back to that category.
        Assert.Same(work, root.GetSubNodeViaPath(work.GetCurTreePath()))
    End Sub

    <Fact>
    Public Sub NoteIconFollowsType()
        ' The type is compared ignoring case, and any type other than HTML gets the text icon.
        Assert.Equal(NoteNode.HTMLIMAGEINDEX, Note("page", "*.HTML").ImageIndex)
        Assert.Equal(NoteNode.TEXTIMAGEINDEX, Note("text", "*.txt").ImageIndex)
        Assert.Equal(NoteNode.TEXTIMAGEINDEX, Note("other", "*.doc").ImageIndex)
    End Sub

    <Fact>
    Public Sub SortByAlphaPutsCategoriesFirstInNameOrder()
        Dim root As CateNode = Cate("Root", 3, 3)
        root.Nodes.Add(Note("z", "*.txt"))
        root.Nodes.Add(Cate("y", 0, 0))
        root.Nodes.Add(Note("c", "*.txt"))
        root.Nodes.Add(Cate("b", 0, 0))
        root.Nodes.Add(Note("a", "*.txt"))
        root.Nodes.Add(Cate("x", 0, 0))
        root.SortByAlpha()
        ' Categories come first, sorted by name, followed by notes, also sorted by name.
        Assert.Equal({"b(0,0)", "x(0,0)", "y(0,0)", "a", "c", "z"}, root.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
    End Sub
End Class
