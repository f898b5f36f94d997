''' <summary>
''' Raises a control's own protected event methods, as a user's mouse or key would, and waits on
''' work done by the controls' threads.
''' </summary>
Module Helpers
    Public Sub Fire(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {args})
    End Sub

    Public Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(10)
        Do Until Now > deadline
            If condition() Then Return True
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return False
    End Function
End Module

''' <summary>
''' Closes each message box with the given title as it opens, on whatever thread shows it, and
''' counts them. A box that the library shows without a title has the library's name.
''' </summary>
Public Class BoxCloser
    Implements IDisposable
    Public Shown As Integer
    Private ReadOnly timer As New Timer With {.Interval = 100}

    Public Sub New(Optional ByVal title As String = "ControlsLib")
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Text = title And f.Visible).ToArray()
                                       Shown += 1
                                       box.Invoke(Sub() box.Close())
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
