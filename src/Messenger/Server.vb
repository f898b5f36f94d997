Imports System.Threading
Imports System.Net.Sockets

Namespace Messenger
Public Class Server
    Inherits Messenger
    Private sThread As Thread
    Private listener As TcpListener

    Private bServer As Boolean


    ''' <summary>
    ''' Overwrites any Address and Port set earlier: the address comes from the host's appSettings
    ''' key Messenger.Address (192.168.1.2 when absent), the port is always 12345.
    ''' </summary>
    Public Sub Start()
        mAddress = If(System.Configuration.ConfigurationManager.AppSettings("Messenger.Address"), "192.168.1.2")
        Port = "12345"
        sThread = New System.Threading.Thread(AddressOf RunServer)
        sThread.Start()
    End Sub

    Public Overrides Sub Disconnect()
        bConnected = False
        ' Close releases the socket even after the remote side has dropped it, and may be called
        ' again on a closed one.
        If Not connection Is Nothing Then
            connection.Close()
        End If
        If Not listener Is Nothing Then
            listener.Stop()
        End If
    End Sub

    Public Sub RunServer()
        Dim message As String = ""
        Dim serverAddress As System.Net.IPAddress
        Try
            serverAddress = System.Net.IPAddress.Parse(mAddress)
            listener = New System.Net.Sockets.TcpListener(serverAddress, CInt(Port))
            listener.Start()

            'For infinit connection
            While 1 = 1
                GotMessage("Waitting for request......")

                ' Blocks until a peer connects. Peers are served one at a time.
                connection = listener.AcceptSocket()
                socketStream = New System.Net.Sockets.NetworkStream(connection)
                ' The writer is made first, so a send as soon as isConnected is true uses this peer's.
                writer = New System.IO.BinaryWriter(socketStream)
                reader = New System.IO.BinaryReader(socketStream)
                bConnected = True
                GotMessage("Received a request and make a connection")
                Do
                    GotMessage(message)
                    message = reader.ReadString()
                Loop Until ((message = "TERMINATE") Or (message = "RESPONSE"))
                If message = "TERMINATE" Then
                    GotMessage("Connection has been terminated by remote")
                ElseIf message = "RESPONSE" Then
                    GotMessage("Connection terminate succeed!")
                End If
                ' Resetting here keeps the next conversation's first GotMessage from repeating the
                ' ending word.
                message = ""
                ' The conversation is over: its socket is closed before the next peer is accepted.
                bConnected = False
                connection.Close()
            End While

        Catch SockError As System.IO.IOException
        Catch SockError As SocketException
            ' Disconnect stopped the listener under AcceptSocket.
        Catch SockError As InvalidOperationException
            ' Disconnect stopped the listener before AcceptSocket.
        Finally
            ' Stops the listener, so no more peers are accepted after an IOException.
            Disconnect()
        End Try
    End Sub

End Class
End Namespace
