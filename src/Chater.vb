Option Strict On
Option Explicit on

Partial Public Class Chater

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Enum RunType
        RunAsServer
        RunAsClient
    End Enum

    Private mAddress, mPort As String
    Private mRunAs As RunType
    Private bConnected As Boolean = False
    Private connection As System.Net.Sockets.Socket
    Private sThread, cThread As System.Threading.Thread
    Private socketStream As System.Net.Sockets.NetworkStream
    Private writer As System.IO.BinaryWriter
    Private reader As System.IO.BinaryReader
    Private message As String
    Private listener As System.Net.Sockets.TcpListener
    Private client As System.Net.Sockets.TcpClient
    Private bServer As Boolean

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

    Property RunAs() As RunType
        Get
            Return mRunAs
        End Get
        Set(ByVal Value As RunType)
            mRunAs = Value
        End Set
    End Property

    ReadOnly Property isConnected() As Boolean
        Get
            Return bConnected
        End Get
    End Property

    ''' <summary>
    ''' Copies the address and port from the text boxes, then reads the socket on a background
    ''' thread so the UI stays responsive. A RunAs value other than the two enum members starts
    ''' nothing.
    ''' </summary>
    Public Sub Start()
        mAddress = txtIPAddress.Text
        Port = txtPort.Text

        If mRunAs = RunType.RunAsServer Then
            sThread = New System.Threading.Thread(AddressOf RunServer)
            ' A background thread ends with the program, even while it waits for a peer.
            sThread.IsBackground = True
            sThread.Start()
        ElseIf mRunAs = RunType.RunAsClient Then
            sThread = New System.Threading.Thread(AddressOf RunClient)
            sThread.IsBackground = True
            sThread.Start()
        End If
    End Sub

    Public Sub Disconnect()
        ' Cleared first, so this side's reading thread takes the closing of its stream as the end
        ' of the conversation.
        bConnected = False
        ' "TERMINATE" ends the peer's read loop, so it is written before the writer is closed.
        ' Closing the writer also closes the stream under it.
        Try
            writer.Write("TERMINATE")
        Catch SockError As Exception When TypeOf SockError Is System.IO.IOException OrElse TypeOf SockError Is ObjectDisposedException
            ' The peer has already closed its end, or the conversation is over and the socket closed.
        End Try
        writer.Close()
        reader.Close()
        If RunAs = RunType.RunAsServer Then
            listener.Stop()
            connection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Makes a change to the controls on the thread that created them. The socket threads call it.
    ''' Once the window is closed there is nothing to change: a thread still running then, as the
    ''' program ends, changes nothing.
    ''' </summary>
    Private Sub OnUI(ByVal change As Action)
        If IsDisposed Then Return
        If InvokeRequired Then Invoke(change) Else change()
    End Sub

    Public Sub RunServer()
        Dim displayMessage As String = ""
        Dim serverAddress As System.Net.IPAddress
        Try
            Try
                serverAddress = System.Net.IPAddress.Parse(mAddress)
                ' Port must hold integer text for CInt to convert.
                listener = New System.Net.Sockets.TcpListener(serverAddress, CInt(Port))
                listener.Start()
            Catch
                ' A bad address or port, or one that this machine cannot listen on.
                MsgBox("Server failed to start")
                Exit Sub
            End Try

            'For infinit connection
            While 1 = 1
                OnUI(Sub() txtDisplay.AppendText("Waiting for Connection" + ControlChars.CrLf))

                ' Blocks until a peer connects. Only one peer is served at a time, and the next
                ' accept waits until the current conversation ends with "TERMINATE".
                connection = listener.AcceptSocket()
                socketStream = New System.Net.Sockets.NetworkStream(connection)
                bConnected = True

                writer = New System.IO.BinaryWriter(socketStream)
                reader = New System.IO.BinaryReader(socketStream)
                OnUI(Sub() txtDisplay.AppendText("Connection received." + ControlChars.CrLf))
                writer.Write("Connection successful")
                OnUI(Sub()
                         lblStatus.BackColor = System.Drawing.Color.SeaGreen
                         txtInput.Enabled = True
                     End Sub)

                ' Each pass appends before it reads, so a line shows on the following pass. The
                ' first pass shows whatever displayMessage held before.
                Do
                    OnUI(Sub() txtDisplay.AppendText(displayMessage + ControlChars.CrLf))
                    ' ReadString expects the length-prefixed form written by
                    ' BinaryWriter.Write(String), so the peer must use the same framing. For
                    ' example, "Hi" arrives as byte 2 followed by its two UTF-8 bytes.
                    displayMessage = reader.ReadString()
                Loop Until (displayMessage = "TERMINATE")
                OnUI(Sub() txtDisplay.AppendText(ControlChars.CrLf + "Connection has been terminated "))
                ' This side's Disconnect ended it: the server stops.
                If Not bConnected Then Exit While
                ' The peer ended it: its socket is closed before the next peer is accepted.
                bConnected = False
                connection.Close()
            End While

        Catch When Not bConnected
            ' Disconnect closed the stream or the listener under this thread.
            OnUI(Sub() txtDisplay.AppendText(ControlChars.CrLf + "Connection has been terminated "))
        Catch SockError As System.IO.IOException
            ' An IOException, such as a socket closing during ReadString, leaves the accept loop
            ' for good.
            MsgBox("Server application closing")
        Finally
            bConnected = False
            ' Each is Nothing when the listener failed to start or no peer came.
            If Not writer Is Nothing Then writer.Close()
            If Not reader Is Nothing Then reader.Close()
            If Not socketStream Is Nothing Then socketStream.Close()
            If Not listener Is Nothing Then listener.Stop()
            If Not connection Is Nothing Then connection.Close()
        End Try
    End Sub

    Public Sub RunClient()
        Try

            ' Assigning Text replaces earlier content rather than appending to it.
            OnUI(Sub() txtDisplay.Text = "Attempting connection " + ControlChars.CrLf)
            client = New System.Net.Sockets.TcpClient()
            Try
                client.Connect(mAddress, CInt(mPort))
            Catch
                MsgBox("connection failed")
                Exit Sub
            End Try

            socketStream = client.GetStream
            bConnected = True
            writer = New System.IO.BinaryWriter(socketStream)
            reader = New System.IO.BinaryReader(socketStream)

            OnUI(Sub()
                     lblStatus.Text = ""
                     lblStatus.BackColor = System.Drawing.Color.SeaGreen
                     txtInput.Enabled = True
                 End Sub)

            Do
                OnUI(Sub() txtDisplay.AppendText(message + ControlChars.CrLf))
                message = reader.ReadString()
            Loop Until message = "TERMINATE"
            OnUI(Sub() txtDisplay.AppendText(ControlChars.CrLf + "The teminated connection"))

        Catch When Not bConnected
            ' Disconnect closed the stream under this thread.
            OnUI(Sub() txtDisplay.AppendText(ControlChars.CrLf + "The teminated connection"))
        Catch SockError As System.IO.IOException
            MsgBox("Server application closing")
        Finally
            ' Unless this side's Disconnect already did, sending "TERMINATE" here lets the peer's
            ' loop end as well, whether this loop ended normally or by IOException. A peer that
            ' ended the conversation may have closed its end already.
            If bConnected Then
                bConnected = False
                Try
                    writer.Write("TERMINATE")
                Catch SockError As System.IO.IOException
                End Try
                writer.Close()
                reader.Close()
                socketStream.Close()
            End If
            client.Close()
        End Try
    End Sub

    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown
        Try
            ' Whitespace-only input sends nothing, but the text is sent untrimmed.
            If e.KeyCode = Keys.Enter And txtInput.Text.Trim <> "" Then
                ' Shown first: once Disconnect closes the stream, the reading thread writes to the
                ' display too.
                txtDisplay.AppendText(txtInput.Text + ControlChars.CrLf)
                ' The peer treats "TERMINATE" as the end of the conversation, so Disconnect sends
                ' it and this side closes too.
                If txtInput.Text = "TERMINATE" Then
                    Me.Disconnect()
                Else
                    writer.Write(txtInput.Text)
                End If
                txtInput.Clear()
            End If
        Catch SockError As Exception When TypeOf SockError Is System.IO.IOException OrElse TypeOf SockError Is ObjectDisposedException
            ' The peer has gone, or the conversation is over and its stream closed.
            txtDisplay.AppendText(ControlChars.CrLf + "Error writing object")
            txtInput.Focus()
        End Try
    End Sub

    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.Click
        txtInput_KeyDown(sender, New KeyEventArgs(Keys.Enter))
    End Sub

End Class
