Imports System.Collections
Imports System.Globalization

Public Class NodeNameComparer
    Implements IComparer
    ''' <summary>
    ''' Both arguments must be MyNode, or CType throws. Ordering follows zh-CN culture rules on
    ''' Text, whatever the thread culture is.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim nodeX As MyNode
        Dim nodeY As MyNode
        nodeX = CType(x, MyNode)
        nodeY = CType(y, MyNode)
        ' the "x" and "y" objects are the nodes you will use for the comparison
        Dim name1 As String = nodeX.Text
        Dim name2 As String = nodeY.Text
        Dim culture As New CultureInfo("zh-CN")
        Dim compInfo As CompareInfo = culture.CompareInfo

        Return compInfo.Compare(name1, name2)
    End Function
End Class
