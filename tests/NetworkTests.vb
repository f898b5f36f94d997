Imports ControlsLib
Imports System.Collections.Concurrent

Public Class NetworkTests
    ' Messenger: the port is always 12345; the address comes from this project's App.config.
    Private Shared Function Listen(ByVal peer As Messenger.Messenger) As ConcurrentQueue(Of String)
        ' Handlers may run on the messengers' own threads, so lines go into a concurrent queue
        ' that the waiting test thread reads.
        Dim lines As New ConcurrentQueue(Of String)
        AddHandler peer.MessageArrival, Sub(sender, e) lines.Enqueue(e.message)
        Return lines
    End Function

    Private Shared Function Count(ByVal lines As IEnumerable(Of String), ByVal line As String) As Integer
        ' Counts lines containing the text, so a line is found wherever it sits in the message.
        Return lines.Where(Function(l) l.Contains(line)).Count()
    End Function

    <Fact>
    Public Sub MessengerExchangesLinesAndTerminates()
        Dim server As New Messenger.Server
        Dim client As New Messenger.Client
        Dim serverLines = Listen(server)
        Dim clientLines = Listen(client)
        Try
            server.Start()
            ' Each step waits up to 10 seconds through WaitFor, because the sockets report on
            ' other threads.
            Assert.True(WaitFor(Function() Count(serverLines, "Waitting") = 1))
            client.Start()
            ' Both conditions must hold in one check: the client reports success and the server's
            ' isConnected turns True.
            Assert.True(WaitFor(Function() Count(clientLines, "Connection successed!") = 1 And server.isConnected))
            client.SendMessage("hello")
            Assert.True(WaitFor(Function() Count(serverLines, "hello") = 1))
            server.SendMessage("hi back")
            Assert.True(WaitFor(Function() Count(clientLines, "hi back") = 1))
            ' "TERMINATE" sent by the server ends the conversation, and the client says it was
            ' terminated by remote.
            server.SendMessage("TERMINATE")
            Assert.True(WaitFor(Function() Count(clientLines, "terminated by remote") = 1))
            ' The server reports the end and then goes back to waiting, so "Waitting" has now
            ' appeared twice.
            Assert.True(WaitFor(Function() Count(serverLines, "Connection terminate succeed!") = 1 And Count(serverLines, "Waitting") = 2))
        Finally
            ' Disconnect in Finally frees port 12345 for the other messenger tests, even when a
            ' step fails.
            server.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub DisconnectEndsAWaitingServer()
        Dim server As New Messenger.Server
        Dim lines = Listen(server)
        server.Start()
        Assert.True(WaitFor(Function() Count(lines, "Waitting") = 1))
        ' Disconnect must end a server that is still waiting for a client, which the new server
        ' below then proves by binding the same port.
        server.Disconnect()
        ' The pause gives the ended server time to release the port before a new one binds it.
        Threading.Thread.Sleep(300)
        Dim again As New Messenger.Server
        Dim client As New Messenger.Client
        Dim againLines = Listen(again)
        again.Start()
        Try
            Assert.True(WaitFor(Function() Count(againLines, "Waitting") = 1))
            client.Start()
            Assert.True(WaitFor(Function() Count(againLines, "Received a request") = 1))
        Finally
            client.Disconnect()
            again.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub SendingWhenThePeerHasGoneShowsNoConnection()
        Dim server As New Messenger.Server
        Dim client As New Messenger.Client
        Dim serverLines = Listen(server)
        ' Boxes shown without a title carry the library's name, which is BoxCloser's default
        ' title, so both boxes are closed and counted.
        Using closer As New BoxCloser
            Try
                server.Start()
                Assert.True(WaitFor(Function() Count(serverLines, "Waitting") = 1))
                client.Start()
                Assert.True(WaitFor(Function() server.isConnected))
                client.Disconnect()
                Assert.False(client.isConnected)
                ' Sending after Disconnect is expected to show the first box.
                client.SendMessage("lost")
                ' The server's read ends with the client's socket, and the server disconnects.
                Assert.True(WaitFor(Function() Not server.isConnected))
                server.SendMessage("lost")
                ' The server's send after its peer has gone shows the second box.
                Assert.Equal(2, closer.Shown)
            Finally
                server.Disconnect()
            End Try
        End Using
    End Sub

    ' Chater: two controls on one form, both at 127.0.0.1 and a free port.
    Private Shared Function Chaters(ByVal count As Integer) As Chater()
        Dim form As New Form With {.Width = 900, .Height = 480}
        ' Port 0 lets the system pick a free port. The probe is stopped at once so that the server
        ' Chater can bind that port.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As String = CType(probe.LocalEndpoint, Net.IPEndPoint).Port.ToString
        probe.Stop()
        Dim result(count - 1) As Chater
        For i As Integer = 0 To count - 1
            ' Controls sit 290 pixels apart. The first is the server and the rest are clients, all
            ' given the same address and port.
            result(i) = New Chater With {.Left = 290 * i, .RunAs = If(i = 0, Chater.RunType.RunAsServer, Chater.RunType.RunAsClient)}
            result(i).txtIPAddress.Text = "127.0.0.1"
            result(i).txtPort.Text = port
            form.Controls.Add(result(i))
        Next
        form.Show()
        result(0).Start()
        Assert.True(WaitFor(Function() result(0).txtDisplay.Text.Contains("Waiting for Connection")))
        ' The waiting thread does not keep the program running once its window is closed.
        Dim thread = GetType(Chater).GetField("sThread", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(result(0))
        Assert.True(CType(thread, Threading.Thread).IsBackground)
        Return result
    End Function

    Private Shared Sub Connect(ByVal client As Chater)
        client.Start()
        ' Waiting for both the text and an enabled input box means the client is ready to send.
        Assert.True(WaitFor(Function() client.txtDisplay.Text.Contains("Connection successful") And client.txtInput.Enabled))
    End Sub

    Private Shared Sub Type(ByVal chat As Chater, ByVal text As String)
        chat.txtInput.Text = text
        ' Raising KeyDown with Enter sends the typed line, just as the Send button does.
        Fire(chat.txtInput, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    Private Shared Function Occurrences(ByVal chat As Chater, ByVal line As String) As Integer
        ' Removing every copy and dividing the lost length by the line's length counts the copies.
        ' Two copies of the 22-character "Waiting for Connection" remove 44 characters, giving 2.
        Return (chat.txtDisplay.Text.Length - chat.txtDisplay.Text.Replace(line, "").Length) \ line.Length
    End Function

    <Fact>
    Public Sub ChaterExchangesLinesByEnterAndSend()
        Dim chat = Chaters(2)
        Connect(chat(1))
        Type(chat(1), "hello")
        Assert.True(WaitFor(Function() chat(0).txtDisplay.Text.Contains("hello")))
        chat(0).txtInput.Text = "hi back"
        Fire(chat(0).btnSend, "OnClick", EventArgs.Empty)
        Assert.True(WaitFor(Function() chat(1).txtDisplay.Text.Contains("hi back")))
        Assert.Equal("", chat(0).txtInput.Text)
        Type(chat(0), "TERMINATE")
        ' The server's "TERMINATE" ends both sides: the client reports the terminated connection
        ' and the server reports that its connection has been terminated.
        Assert.True(WaitFor(Function() chat(1).txtDisplay.Text.Contains("The teminated connection")))
        Assert.True(WaitFor(Function() chat(0).txtDisplay.Text.Contains("Connection has been terminated")))
        chat(0).FindForm().Close()
    End Sub

    <Fact>
    Public Sub ChaterClientTerminateLetsServerWaitForNext()
        Dim chat = Chaters(3)
        Connect(chat(1))
        Type(chat(1), "TERMINATE")
        Assert.True(WaitFor(Function() chat(1).txtDisplay.Text.Contains("The teminated connection")))
        ' A client's "TERMINATE" leaves the server listening, so it shows a second waiting line.
        Assert.True(WaitFor(Function() chat(0).txtDisplay.Text.Contains("Connection has been terminated") And Occurrences(chat(0), "Waiting for Connection") = 2))
        ' A line typed after the conversation ended fails to send, and says so.
        Type(chat(1), "late")
        ' This is checked without waiting, because the failure is expected in the display by the
        ' time Type returns.
        Assert.Contains("Error writing object", chat(1).txtDisplay.Text)
        Connect(chat(2))
        Type(chat(0), "TERMINATE")
        Assert.True(WaitFor(Function() chat(2).txtDisplay.Text.Contains("The teminated connection")))
        ' Each ended conversation adds one terminated line, so the server now shows two.
        Assert.True(WaitFor(Function() Occurrences(chat(0), "Connection has been terminated") = 2))
        chat(0).FindForm().Close()
    End Sub

    <Fact>
    Public Sub ChaterServerTerminateStopsServer()
        Dim chat = Chaters(2)
        Connect(chat(1))
        Type(chat(0), "TERMINATE")
        Assert.True(WaitFor(Function() chat(1).txtDisplay.Text.Contains("The teminated connection")))
        Assert.True(WaitFor(Function() Occurrences(chat(0), "Connection has been terminated") = 1))
        ' The pause gives a server that would go back to waiting time to say so. Still having only
        ' one waiting line shows that it stopped.
        Threading.Thread.Sleep(300)
        Assert.Equal(1, Occurrences(chat(0), "Waiting for Connection"))
        ' The listener is stopped: the port is free again.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, CInt(chat(0).txtPort.Text))
        ' Binding the port succeeds only if the Chater's listener has released it.
        listener.Start()
        listener.Stop()
        chat(0).FindForm().Close()
    End Sub

    <Fact>
    Public Sub ChaterThatCannotListenOrConnectSaysSo()
        ' Run on this thread, so the message boxes are too.
        Dim chat As New Chater With {.Address = "127.0.0.1", .Port = "none"}
        Using closer As New BoxCloser
            ' "none" is not a port number, so RunServer and RunClient each fail and show one box.
            chat.RunServer()
            chat.RunClient()
            Assert.Equal(2, closer.Shown)
        End Using
    End Sub
End Class
