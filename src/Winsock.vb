Imports System.Net.Sockets
Imports System.Text
Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' lop Winsock cho phep truyen nhan du lieu cac may trong pham vi nay, chi dung giua cac may trong mang LAN
''' </summary>
Public Class Winsock
    Implements IDisposable
    Private ServerPort As Integer
    Private strReceiveData As String = ""
    Private strSenderIP As String = ""
    Private ServerSocket As Socket
    ' Held from the moment a message is stored in the fields above until the worker has read it.
    Private ReceiveLock As New Threading.SemaphoreSlim(1)
    Private WithEvents wrkBackground As New System.ComponentModel.BackgroundWorker

    Public Event ReceiveData(ByVal senderIP As String, ByVal message As String)

    Private Class SocketPacket
        Public thisSocket As Socket
        Public dataBuffer(1023) As Byte
        Public Sub New(ByVal socket As Socket)
            thisSocket = socket
        End Sub
    End Class

    ''' <summary>
    '''kiem tra mot cong da truyen cos san hay chua?
    ''' </summary>
    ''' <param name="Port">truyen mot so nguyen</param>
    Public Function Available(ByVal Port As Integer) As Boolean
        Dim ret As Boolean = False
        Try
            Using TcpClient As New System.Net.Sockets.TcpClient()
                With TcpClient
                    ' This tests the first local address from GetIPAddress. Any failure returns
                    ' False.
                    .Connect(System.Net.IPAddress.Parse(GetIPAddress()(0)), Port)
                    .Close()
                End With
            End Using
            ret = True
        Catch ex As Exception
            ret = False
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' bat dau lang nghe
    ''' </summary>
    Public Sub StartListen(ByVal Port As Integer)
        ServerPort = Port
        Try
            ' Closing the old socket frees the port for Bind. Its pending accept then fails in
            ' EndAccept, and that error is swallowed there.
            If ServerSocket IsNot Nothing Then
                ServerSocket.Close()
            End If
            ServerSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ServerSocket.Bind(New IPEndPoint(IPAddress.Any, ServerPort))
            ' A backlog of 1 means a second sender can be refused while one is queued.
            ServerSocket.Listen(1)
            ServerSocket.BeginAccept(AddressOf OnClientConnect, ServerSocket)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' lang nghe khi co client ket noi den
    ''' </summary>
    Private Sub OnClientConnect(ByVal asyn As IAsyncResult)
        Dim ClientSocket As Socket = Nothing
        Try
            ClientSocket = ServerSocket.EndAccept(asyn)
            Dim CallbackFunction As New AsyncCallback(AddressOf OnDataReceived)
            Dim m_SocPacket As New SocketPacket(ClientSocket)
            ClientSocket.BeginReceive(m_SocPacket.dataBuffer, 0, m_SocPacket.dataBuffer.Length, SocketFlags.None, CallbackFunction, m_SocPacket)
        Catch ex As Exception
            ' A failed accept means StartListen closed this socket. A sender whose receive cannot
            ' start is dropped, and the listener takes the next one.
            If ClientSocket IsNot Nothing Then
                ClientSocket.Close()
                Try
                    ServerSocket.BeginAccept(AddressOf OnClientConnect, ServerSocket)
                Catch
                End Try
            End If
        End Try

    End Sub

    ''' <summary>
    ''' thiet lap su kien nhan du lieu
    ''' </summary>
    Private Sub OnDataReceived(ByVal asyn As IAsyncResult)
        Dim socketData As SocketPacket = CType(asyn.AsyncState, SocketPacket)
        Dim iRx As Integer
        Try
            iRx = socketData.thisSocket.EndReceive(asyn)
            Dim chars(iRx) As Char
            Dim d As Decoder = System.Text.Encoding.UTF8.GetDecoder()
            Dim charLen As Integer = d.GetChars(socketData.dataBuffer, 0, iRx, chars, 0)
            Dim senderIP As String = CType(socketData.thisSocket.RemoteEndPoint, IPEndPoint).Address.ToString()
            ' There is no DoWork handler, so the work completes at once. A message waits here
            ' until the worker has read the one before it, so none is lost or overwritten.
            ReceiveLock.Wait()
            strReceiveData = New [String](chars, 0, charLen)
            strSenderIP = senderIP
            If Not wrkBackground.IsBusy Then
                wrkBackground.RunWorkerAsync()
            End If
            ' Only one receive of up to 1024 bytes is read per connection, so longer text is cut
            ' off. The listener then takes the next sender, which may already wait in its queue.
            ServerSocket.BeginAccept(AddressOf OnClientConnect, ServerSocket)
        Catch ex As Net.Sockets.SocketException
            ' Where the peer resets the connection before the receive, reading the sender's
            ' address gives NotConnected instead. Either way the listener takes the next sender.
            If ex.SocketErrorCode = SocketError.ConnectionReset OrElse ex.SocketErrorCode = SocketError.NotConnected Then
                Try
                    ServerSocket.BeginAccept(AddressOf OnClientConnect, ServerSocket)
                Catch
                End Try
            End If
        Catch ex As Exception
            ' Any other error, such as a closed listener, is dropped: thrown on this thread-pool
            ' thread, it would end the process.
        Finally
            socketData.thisSocket.Close()
        End Try
    End Sub

    ''' <summary>
    ''' thiet lap cac su kien thuc thi doc lap
    ''' </summary>
    Private Sub wrkBackground_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkBackground.RunWorkerCompleted
        ' The pattern matches the literal "_/\_" that SendData puts after the sender's address. A
        ' message that itself contains it splits into more than two parts and is not reported. The
        ' reported IP comes from the socket, not from the text.
        Dim arrData() As String = Regex.Split(strReceiveData, "_/\\_")
        Dim senderIP As String = strSenderIP
        ReceiveLock.Release()
        If arrData.Length = 2 Then
            RaiseEvent ReceiveData(senderIP, arrData(1))
        End If
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
    ''' <summary>
    ''' gui du lieu thong diep message den mayj co dia chi IP la serverIP, port cua mayys la serverPort
    ''' </summary>
    Public Sub SendData(ByVal serverIP As String, ByVal serverPort As Integer, ByVal message As String)
        Dim tcpClient As New System.Net.Sockets.TcpClient()
        Try
            If tcpClient.Connected Then
                tcpClient.Close()
                tcpClient = New TcpClient
            End If
            tcpClient.Connect(System.Net.IPAddress.Parse(serverIP), serverPort)
            Dim arr As ArrayList = GetIPAddress()
            ' The receiver expects exactly one separator here.
            message = arr(0) & "_/\_" & message
            Dim networkStream As NetworkStream = tcpClient.GetStream()
            Dim sendBytes As [Byte]() = Encoding.UTF8.GetBytes(message)
            networkStream.Write(sendBytes, 0, sendBytes.Length)
        Catch ex As Exception
            Throw ex
        Finally
            tcpClient.Close()
        End Try
    End Sub

End Class
