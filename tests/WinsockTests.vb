Imports System.Collections.Concurrent

''' <summary>
''' Sends strings from one Winsock to another listening on a loopback port and reads them from the
''' ReceiveData event, which passes the sender's IP and the message.
''' </summary>
Public Class WinsockTests
    Private Const Port As Integer = 18532

    <Fact>
    Public Sub SendData_arrives_through_ReceiveData_exactly_as_sent()
        ' Hands each message from the listener's thread to the test thread, which waits with a
        ' timeout.
        Dim received As New BlockingCollection(Of String)
        Using listener As New Winsock, sender As New Winsock
            AddHandler listener.ReceiveData, Sub(senderIP, message) received.Add(senderIP & " " & message)
            listener.StartListen(Port)
            ' A sender that resets its connection must not stop the listener.
            Using reset As New Net.Sockets.TcpClient("127.0.0.1", Port)
                ' A linger time of zero makes closing the client reset the connection instead of
                ' ending it normally.
                reset.LingerState = New Net.Sockets.LingerOption(True, 0)
            End Using
            ' Gives the listener time to deal with the reset before real messages arrive.
            Threading.Thread.Sleep(500)
            Dim messages = {"hello", "สวัสดีครับ ขอบคุณ"}
            For Each message In messages
                sender.SendData("127.0.0.1", Port, message)
                Dim line As String = Nothing
                Assert.True(received.TryTake(line, 10000), "nothing arrived")
                Assert.Equal("127.0.0.1 " & message, line)
            Next
            ' A sender queued behind one that is still connected keeps its message.
            Using idle As New Net.Sockets.TcpClient("127.0.0.1", Port)
                ' The idle client holds its connection open while the second sender connects
                ' behind it.
                Threading.Thread.Sleep(500)
                sender.SendData("127.0.0.1", Port, "queued")
            End Using
            Dim queued As String = Nothing
            Assert.True(received.TryTake(queued, 10000), "nothing arrived")
            Assert.Equal("127.0.0.1 queued", queued)
        End Using
    End Sub

    <Fact>
    Public Sub Available_is_True_only_while_a_listener_is_on_the_port()
        Using winsock As New Winsock
            ' A port other than the first test's, checked before anything listens on it.
            Assert.False(winsock.Available(Port + 1))
            winsock.StartListen(Port + 1)
            Assert.True(winsock.Available(Port + 1))
        End Using
    End Sub
End Class
