Imports System.Net.Sockets
Imports System.Threading

Namespace Messenger
Public Class Client
    Inherits Messenger

    Private cThread As Thread
    Private mClient As TcpClient
    Private bServer As Boolean


    ''' <summary>
    ''' Overwrites any Address and Port set earlier: the address comes from the host's appSettings
    ''' key Messenger.Address (192.168.1.2 when absent), the port is always 12345.
    ''' </summary>
    Public Sub Start()
        mAddress = If(System.Configuration.ConfigurationManager.AppSettings("Messenger.Address"), "192.168.1.2")
        Port = "12345"
        cThread = New System.Threading.Thread(AddressOf RunClient)
        cThread.Start()
    End Sub

    Public Overrides Sub Disconnect()
        bConnected = False
        If Not mClient Is Nothing Then
            mClient.Close()
        End If
    End Sub

    Public Sub RunClient()
        Dim message As String = ""
        Try
            mClient = New System.Net.Sockets.TcpClient()
            Try
                mClient.Connect(mAddress, CInt(mPort))
            Catch
                MsgBox("connection failed")
                Exit Sub
            End Try

            socketStream = mClient.GetStream()
            ' The writer is made first, so a send as soon as isConnected is true has one.
            writer = New System.IO.BinaryWriter(socketStream)
            reader = New System.IO.BinaryReader(socketStream)
            bConnected = True
            GotMessage("Connection successed!")

            ' The first pass raises GotMessage with an empty string before anything is read.
            Do
                GotMessage(message)
                message = ""
                message = reader.ReadString()
            Loop Until message = "TERMINATE"
            ' "RESPONSE" tells the server its "TERMINATE" arrived. The server ends that
            ' conversation on either word.
            writer.Write("RESPONSE")
            GotMessage("connection has been terminated by remote")
        Catch SockError As System.IO.IOException
            'Do nothing
        Finally
            ' Runs after a normal end and after an IOException alike, so the client is always
            ' closed.
            Disconnect()
        End Try
    End Sub

End Class
End Namespace
