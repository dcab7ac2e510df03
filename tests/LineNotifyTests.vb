Imports System.Collections.Concurrent

''' <summary>Starts the LINE Notify stand-in from stubs/ on the port that App.config names.</summary>
Public Class LineNotifyServerFixture
    Implements IDisposable
    Public Const Token As String = "test-token"
    Public ReadOnly Lines As New BlockingCollection(Of String)
    Private ReadOnly m_server As Process

    Public Sub New()
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LineNotifyServer.exe")
        Dim onMono = Type.GetType("Mono.Runtime") IsNot Nothing
        m_server = Process.Start(New ProcessStartInfo(If(onMono, "mono", exe), If(onMono, """" & exe & """ ", "") & "18531 " & Token) With {
                                 .UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler m_server.OutputDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then Lines.Add(e.Data)
        m_server.BeginOutputReadLine()
        Dim started As String = Nothing
        ' The banner is printed only after the listener has started, so taking it means tests can
        ' post at once. It also keeps the banner out of later Received calls.
        Assert.True(Lines.TryTake(started, 20000), "the stand-in did not start")
    End Sub

    Public Function Received() As String
        Dim line As String = Nothing
        ' The fixture is shared by the whole test class, so each call takes the next line any test
        ' caused. It waits up to 10 seconds.
        Assert.True(Lines.TryTake(line, 10000), "nothing arrived")
        Return line
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the class fixture once, after the last test of LineNotifyTests.
        m_server.Kill()
    End Sub
End Class

Public Class LineNotifyTests
    Implements IClassFixture(Of LineNotifyServerFixture)
    Private Const Message As String = "สวัสดี\nline 2"
    Private Const Received As String = "message=สวัสดี\r\nline 2"
    Private ReadOnly m_server As LineNotifyServerFixture
    Private ReadOnly m_image As String = Path.Combine(Path.GetTempPath(), "pos-line-" & Guid.NewGuid().ToString("N") & ".png")

    Public Sub New(server As LineNotifyServerFixture)
        m_server = server
        File.WriteAllBytes(m_image, Enumerable.Range(0, 3000).Select(Function(i) CByte(i Mod 256)).ToArray())
    End Sub

    <Fact>
    Public Sub SendMessageToLineGroup_sends_the_message_with_its_line_break()
        Call New LineNotify().SendMessageToLineGroup(Message, LineNotifyServerFixture.Token)
        Assert.Equal("notify " & Received, m_server.Received())
    End Sub

    <Fact>
    Public Sub SendMessageToLineGroup_sends_both_image_urls()
        Call New LineNotify().SendMessageToLineGroup(Message, LineNotifyServerFixture.Token, "http://pos.test/s.jpg", "http://pos.test/l.jpg")
        Assert.Equal("notify " & Received & " imageThumbnail=http://pos.test/s.jpg imageFullsize=http://pos.test/l.jpg", m_server.Received())
    End Sub

    <Fact>
    Public Sub SendMessageToLineGroup_sends_the_sticker()
        Call New LineNotify().SendMessageToLineGroup(Message, LineNotifyServerFixture.Token, 11537L, 52002734L)
        Assert.Equal("notify " & Received & " stickerPackageId=11537 stickerId=52002734", m_server.Received())
    End Sub

    <Fact>
    Public Sub SendMessageToLineGroup_sends_the_image_file()
        Call New LineNotify().SendMessageToLineGroup(Message, LineNotifyServerFixture.Token, m_image)
        Assert.Equal("notify " & Received & " imageFile=" & Path.GetFileName(m_image) & " (3000 bytes)", m_server.Received())
    End Sub

    <Fact>
    Public Sub SendMessageToLineGroup_sends_the_sticker_and_the_image_file()
        Call New LineNotify().SendMessageToLineGroup(Message, LineNotifyServerFixture.Token, 11537, 52002734, m_image)
        ' Here the expected order is message, sticker package, sticker, then the file part.
        Assert.Equal("notify " & Received & " stickerPackageId=11537 stickerId=52002734 imageFile=" & Path.GetFileName(m_image) & " (3000 bytes)", m_server.Received())
    End Sub

    <Fact>
    Public Sub A_rejected_token_reaches_the_caller_as_an_Exception()
        Dim ex = Assert.Throws(Of Exception)(Sub() Call New LineNotify().SendMessageToLineGroup(Message, "wrong"))
        Assert.Contains("401", ex.Message)
    End Sub
End Class
