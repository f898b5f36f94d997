' Base for a TCP text chat peer: subclasses own the connection and its reading thread, while this
' class holds the shared stream, the binary reader and writer with their length-prefixed strings,
' the address, the port and the connected flag. Incoming text and status lines reach listeners
' through GotMessage, which raises MessageArrival. SendMessage writes through the shared writer,
' so a subclass must create the writer before it sets bConnected.
Imports System.Net.Sockets

Namespace Messenger
Public MustInherit Class Messenger
    ' message arival event object
    Public Class MessageArrivalEventArgs
        Inherits EventArgs
        Public ReadOnly message As String
        Public Sub New(ByVal message As String)
            Me.message = message
        End Sub
    End Class
    Public Delegate Sub MessageArrivalEventHandler(ByVal sender As Object, ByVal e As MessageArrivalEventArgs)
    Public Event MessageArrival As MessageArrivalEventHandler

    'socket
    Protected connection As Socket
    Protected socketStream As NetworkStream
    Protected writer As System.IO.BinaryWriter
    Protected reader As System.IO.BinaryReader


    Protected mAddress, mPort As String
    Protected bConnected As Boolean = False
    MustOverride Sub Disconnect()

    Property Address() As String
        Get
            Return mAddress
        End Get
        Set(ByVal Value As String)
            mAddress = Value
        End Set
    End Property

    Property Port() As String
        Get
            Return mPort
        End Get
        Set(ByVal Value As String)
            mPort = Value
        End Set
    End Property

    ReadOnly Property isConnected() As Boolean
        Get
            Return bConnected
        End Get
    End Property

    ''' <summary>
    ''' Write failures after the peer or Disconnect has closed the stream are swallowed; only a
    ''' missing connection is reported, by message box.
    ''' </summary>
    Public Sub SendMessage(ByVal message As String)
        Try
            If isConnected Then
                writer.Write(message)
            Else
                MsgBox("There is no connection to send message")
            End If
        Catch SockError As System.Net.Sockets.SocketException

        Catch SockError As System.IO.IOException
            ' The peer has closed its end.
        Catch SockError As ObjectDisposedException
            ' Disconnect has closed the stream.
        End Try
    End Sub

    ''' <summary>
    ''' Handlers run synchronously on the calling thread, which for Client and Server is their
    ''' socket thread, not the UI thread.
    ''' </summary>
    Public Sub GotMessage(ByVal message As String)
        Dim e As New MessageArrivalEventArgs(message)
        RaiseEvent MessageArrival(Me, e)
    End Sub
End Class
End Namespace
