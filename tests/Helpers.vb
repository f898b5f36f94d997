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
