' Tree nodes for a tree of categories and notes. MyNode keeps the plain name, ids and dates beside
' the displayed Text, and finds child nodes by name or by backslash path. CateNode shows its
' counts in its title and sorts its children, while NoteNode chooses its icon from a type pattern.
' Lookups compare Text and consider only children with isCate set. A path is walked from the
' TreeView's first root node, so the node must already belong to a TreeView.
Imports System
Imports System.Collections
Imports System.Text.RegularExpressions

#Region "Class Sample Data"
Public Class MyNode
    Inherits System.Windows.Forms.TreeNode
    ''' <summary>
    ''' The plain name is kept apart from Text so that a CateNode can rebuild its title, with
    ''' counts, from it.
    ''' </summary>
    Public nName As String
    Public nid As Long
    Public nPid As Long
    Public nAddDate As Date
    Public nLastDate As Date
    Public isCate As Boolean
    ''' <summary>
    ''' This form leaves nPid and both dates at their defaults.
    ''' </summary>
    Sub New(ByVal name As String, ByVal id As Long, ByVal imageIndex As Integer, ByVal selectImageIndex As Integer)
        MyBase.New(name, imageIndex, selectImageIndex)
        nName = name
        nid = id
        Text = name
    End Sub
    Sub New(ByVal name As String, ByVal id As Long, ByVal pid As Long, ByVal addDate As Date, ByVal lastDate As Date)
        MyBase.New(name)
        nName = name
        nid = id
        nPid = pid

        nAddDate = addDate
        nLastDate = lastDate
        Text = name
    End Sub
    Sub New(ByVal name As String, ByVal id As Long, ByVal pid As Long, ByVal addDate As Date, ByVal lastDate As Date, _
    ByVal imageIndex As Integer, ByVal selectImageIndex As Integer)
        MyBase.New(name, imageIndex, selectImageIndex)
        nName = name
        nid = id
        nPid = pid

        nAddDate = addDate
        nLastDate = lastDate
        Text = name
    End Sub
    ' Get the sub node according to the name give
    Public Function GetSubNode(ByVal name As String) As MyNode
        Dim iter As IEnumerator
        iter = Nodes.GetEnumerator
        Do While iter.MoveNext
            ' Only category children match, and the test is on Text, so a CateNode name must
            ' include its count suffix, as in Work(3,7).
            If CType(iter.Current, MyNode).isCate Then
                If CType(iter.Current, MyNode).Text = name Then
                    Return CType(iter.Current, MyNode)
                End If
            End If
        Loop

        Return Nothing
    End Function
    ' Get the sub node according to the tree path give
    Public Function GetSubNodeViaPath(ByVal treePath As String) As MyNode
        Dim i As Integer
        ' Each run of non-backslash characters is one path part, and empty parts are dropped.
        Dim r As System.Text.RegularExpressions.Regex = New Regex("[^\\]+")
        Dim m As MatchCollection
        Dim parentNode As MyNode
        Dim subNode As MyNode
        If treePath <> "" Then
            m = r.Matches(treePath)
            ' The first part names the root, which is not looked up; matching starts at the second
            ' part.
            parentNode = CType(TreeView.Nodes(0), MyNode)
            subNode = parentNode
            ' For Root\A\B the loop finds A under the root, then B under A, and selects each one
            ' found. If B is missing, A is returned.
            For i = 1 To m.Count - 1
                parentNode = subNode
                subNode = parentNode.GetSubNode(m(i).Value)
                If subNode Is Nothing Then
                    Exit For
                End If
                subNode.TreeView.SelectedNode = subNode
            Next
            ' Every part found: the path names the last of them. Else the deepest one found is taken.
            If Not subNode Is Nothing Then parentNode = subNode

            If parentNode.isCate Then
                parentNode.Expand()
            End If
            Return parentNode
        Else
            Return Nothing
        End If
    End Function
    Public Function GetCurTreePath() As String
        Dim path As String
        Dim currentNode As CateNode
        ' The path is built upward, so B under A under Root gives Root\A\B. The walk stops at the
        ' first parent that is not a CateNode.
        path = Me.Text
        currentNode = CType(Parent(), CateNode)
        Do Until currentNode Is Nothing
            path = currentNode.Text + "\" + path
            currentNode = TryCast(currentNode.Parent, CateNode)
        Loop
        Return path
    End Function
End Class
#End Region
Public Class CateNode
    Inherits MyNode
    Public nSubCates As Integer 'sub categories number
    Public nNotes As Integer 'the notes number
    Public isVisited As Boolean
    ''' <summary>
    ''' This form does not call SetTitle, so Text stays the bare name and both counts stay zero.
    ''' </summary>
    Sub New(ByVal name As String, ByVal id As Long, ByVal foreColor As Color)
        MyBase.New(name, id, 0, 1)
        isCate = True
        Me.ForeColor = System.Drawing.Color.Black
    End Sub
    Sub New(ByVal name As String, ByVal id As Long, ByVal pid As Long, ByVal addDate As Date, ByVal lastDate As Date, _
    ByVal subCates As Integer, ByVal notes As Integer, ByVal foreColor As Color)
        MyBase.New(name, id, pid, addDate, lastDate, 1, 2)
        nSubCates = subCates
        nNotes = notes
        isCate = True
        isVisited = False
        Me.ForeColor = System.Drawing.Color.Black
        SetTitle()
    End Sub
    Public Sub SetTitle()
        ' A category named Work with 3 sub-categories and 7 notes shows Work(3,7). Call this again
        ' after changing either count.
        Text = nName + "(" + nSubCates.ToString + "," + nNotes.ToString + ")"
    End Sub
    ''' <summary>
    ''' Moves every child into a category list or a note list and sorts each list with
    ''' NodeNameComparer, which compares Text under the zh-CN culture. The children are then added
    ''' back with all categories before all notes.
    ''' </summary>
    Public Sub SortByAlpha()
        Dim cateNodes As New ArrayList
        Dim firstNode As MyNode
        Dim index1 As Integer
        Dim index2 As Integer
        Dim nameComparer As NodeNameComparer
        Dim noteNodes As New ArrayList
        ' Nodes(0) is removed on every pass, so the loop ends when the collection is empty.
        Do While Nodes.Count > 0
            firstNode = CType(Nodes(0), MyNode)
            If firstNode.isCate Then
                Console.WriteLine(Nodes(0).Text + " is cate ;" + firstNode.GetType.ToString)
                cateNodes.Add(Nodes(0))
                Nodes(0).Remove()
            Else
                Console.WriteLine(Nodes(0).Text + " is note ;" + firstNode.GetType.ToString)
                noteNodes.Add(Nodes(0))
                Nodes(0).Remove()
            End If
        Loop
        nameComparer = New NodeNameComparer
        cateNodes.Sort(nameComparer)
        noteNodes.Sort(nameComparer)
        For index1 = 0 To cateNodes.Count - 1
            ' Here each item must be a CateNode, and in the next loop a NoteNode, or the cast
            ' throws.
            Nodes.Add(CType(cateNodes(index1), CateNode))
        Next
        For index2 = 0 To noteNodes.Count - 1
            Nodes.Add(CType(noteNodes(index2), NoteNode))
        Next

    End Sub
End Class
Public Class NoteNode
    Inherits MyNode
    Public Const TEXTIMAGEINDEX As Integer = 3
    Public Const RICHTEXTIMAGEINDEX As Integer = 4
    Public Const HTMLIMAGEINDEX As Integer = 5

    Public nType As String
    Public nLength As Long
    Sub New(ByVal name As String, ByVal id As Long, ByVal pid As Long, ByVal addDate As Date, ByVal lastDate As Date, _
    ByVal type As String, ByVal length As Integer, ByVal foreColor As Color)
        MyBase.New(name, id, pid, addDate, lastDate)
        nType = type
        ' The match ignores case, so *.HTML becomes *.html and gets index 5. A type that is not
        ' listed gets the text icon, index 3.
        Select Case type.ToLower()
            Case "*.txt"
                ImageIndex = TEXTIMAGEINDEX
                SelectedImageIndex = TEXTIMAGEINDEX
            Case "*.htm", "*.html", "*.xml"
                ImageIndex = HTMLIMAGEINDEX
                SelectedImageIndex = HTMLIMAGEINDEX
            Case Else
                ImageIndex = TEXTIMAGEINDEX
                SelectedImageIndex = TEXTIMAGEINDEX
        End Select

        nLength = length
        isCate = False
        Me.ForeColor = System.Drawing.Color.Blue
    End Sub

End Class
