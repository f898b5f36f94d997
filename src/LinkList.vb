Partial Public Class LinkList

    ''' <summary>
    ''' Holds one value per item at the same index as Items. Every add, remove and clear touches
    ''' both, so the indexes stay aligned.
    ''' </summary>
    Public List As New ArrayList

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle


    End Sub

    ''' <summary>
    ''' List stays aligned with Items only while titles are appended at the end, so Sorted must stay
    ''' off.
    ''' </summary>
    Function AddNew(ByVal LinkTitle As String, ByVal LinkValue As Int32) As Int32
        'add a new item to the list box
        'linktitle is what is displayed in the list
        'linkvalue is what is put in the list next to linktitle
        Dim AddNewIndex As Int32
        AddNewIndex = Me.Items.Add(LinkTitle)
        Me.List.Add(LinkValue)
        Return AddNewIndex
    End Function

    ''' <summary>
    ''' The value keeps its boxed type. GetCurrentItemValue returns an Integer or a Long depending
    ''' on which overload added the item.
    ''' </summary>
    Function AddNew(ByVal LinkTitle As String, ByVal LinkValue As Int64) As Int32
        'this function behaves the same as the one above but supports the int64 data type
        Dim AddNewIndex As Int32
        AddNewIndex = Me.Items.Add(LinkTitle)
        Me.List.Add(LinkValue)
        Return AddNewIndex
    End Function

    ''' <summary>
    ''' A negative index returns False and changes nothing. An index past the end throws from
    ''' RemoveAt.
    ''' </summary>
    Function Remove(ByVal index As Int32)
        'remove the selected index in the listbox
        If index >= 0 Then
            List.RemoveAt(index)
            Me.Items.RemoveAt(index)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns False if either clear throws.
    ''' </summary>
    Function Clear()
        'clear everything in the listbox
        Try
            Me.Items.Clear()
            List.Clear()
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' With no selection, SelectedIndex is -1 and List.Item throws ArgumentOutOfRangeException.
    ''' </summary>
    Function GetCurrentItemValue()
        'return the value of the currently selected item in the listbox
        Return List.Item(Me.SelectedIndex)
    End Function

    Private Sub LinkList_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter

    End Sub

    Private Sub LinkList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown

    End Sub

    Private Sub LinkList_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

    End Sub
End Class
