' Sends notifications to a LINE Notify endpoint as HTTP POST requests. A message can go out alone,
' with two image URLs, with a sticker, with an uploaded image file, or with a sticker and an image
' file. The SendMessageToLineGroup overload is picked by argument count and types, and each one
' builds a request body, either URL-encoded form fields or multipart/form-data bytes. It then
' hands that body, its content type and the token to PostDataTo_LineWebAPI, the one place that
' opens a connection. The shared state is the endpoint address read once per process, plus the
' process-wide ServicePointManager settings that every send rewrites.
Imports System.Management
Imports System.Web
Imports System.Net
Imports System.Text

''' <summary>
''' Posts to the LINE Notify endpoint that the calling program's appSettings key LineNotifyUrl names,
''' by default https://notify-api.line.me/api/notify. Every overload builds a form body and sends it through
''' PostDataTo_LineWebAPI with the token in a Bearer header. No overload uses the returned text.
''' Dispose releases nothing because the class holds no resources.
''' </summary>
Public Class LineNotify
    Implements IDisposable
    ' To detect redundant calls
    Private disposedValue As Boolean = False
    ' Read once, before any message is encoded: under Mono, System.Web's first encoding can swap the
    ' configuration system and hide the program's appSettings.
    Private Shared ReadOnly LineNotifyUrl As String = If(System.Configuration.ConfigurationManager.AppSettings("LineNotifyUrl"), "https://notify-api.line.me/api/notify")

    ''' <summary>
    ''' ส่งข้อความ (ไม่มี Emoji)
    ''' </summary>
    ''' <param name="Message">จำนวนตัวอักษร สูงสุด = 1,000 ตัวอักษร</param>
    ''' <param name="Token"></param>
    ''' <remarks></remarks>
    Sub SendMessageToLineGroup(ByVal Message As String, ByVal Token As String)
        ' Text-only send, where the body is a single form field. Visual Basic strings have no
        ' escape sequences, so Replace turns the two literal characters backslash and n into a CR
        ' LF pair. UrlEncode with UTF-8 then percent-encodes that pair and any non-ASCII text, so
        ' the body holds only ASCII characters.
        Try
            'ทำข้อความให้เป็น Url จากนั้นใส่ Message ลงไป
            Dim EncodeUtf8Value As String = System.Web.HttpUtility.UrlEncode(Message.Replace("\n", vbNewLine), Encoding.UTF8)
            Dim str_DataMessage As String = String.Format("message={0}", EncodeUtf8Value)
            Dim postBytes As Byte() = Encoding.UTF8.GetBytes(str_DataMessage)
            '============================
            Dim StatusResult As String = PostDataTo_LineWebAPI(Token, "application/x-www-form-urlencoded", postBytes)
            '============================
        Catch ex As Exception
            ' Rethrowing as a new Exception passes on only the message text. The original
            ' exception type, such as a WebException with its HTTP response, and the stack trace
            ' do not reach the caller.
            Throw New Exception(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' ส่งข้อความ (ไม่มี Emoji)
    ''' </summary>
    ''' <param name="Message">จำนวนตัวอักษร สูงสุด = 1,000 ตัวอักษร</param>
    ''' <param name="Token"></param>
    ''' <remarks></remarks>
    Sub SendMessageToLineGroup(ByVal Message As String, ByVal Token As String, ByVal UrlThumbnail As String, ByVal UrlFullSize As String)
        '=============================
        '=== ขนาดภาพต้อง ไม่เกิน 1MB, ความกว้าง,ความสูง 350Pixel X 350Pixel
        '=============================
        Try
            'ทำข้อความให้เป็น Url จากนั้นใส่ Message ลงไป
            Dim EncodeUtf8Value As String = System.Web.HttpUtility.UrlEncode(Message.Replace("\n", vbNewLine), Encoding.UTF8)
            Dim str_DataMessage As String = String.Format("message={0}", EncodeUtf8Value)
            ' Only the message is URL-encoded. The thumbnail and full-size URLs go into the body
            ' exactly as passed, each after its own '&' separator.
            Dim str_PictureUris As String = String.Format("&imageThumbnail={0}&imageFullsize={1}", UrlThumbnail, UrlFullSize)

            Dim Data As String = str_DataMessage & str_PictureUris
            Dim postBytes As Byte() = Encoding.UTF8.GetBytes(Data)
            '============================
            Dim StatusResult As String = PostDataTo_LineWebAPI(Token, "application/x-www-form-urlencoded", postBytes)
            '============================
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' ส่งข้อความ (ไม่มี Emoji)
    ''' </summary>
    ''' <param name="Message">จำนวนตัวอักษร สูงสุด = 1,000 ตัวอักษร</param>
    ''' <param name="Token"></param>
    ''' <remarks></remarks>
    Sub SendMessageToLineGroup(ByVal Message As String, ByVal Token As String, ByVal StickerPackageId As Long, ByVal StickerId As Long)
        '=============================
        '==== รายการ Sticker ดูได้ที่ Url นี้ 
        'Line 1 https://developers.line.me/media/messaging-api/sticker_list.pdf
        'Line 2 https://devdocs.line.me/files/sticker_list.pdf
        '=============================
        Try
            'ทำข้อความให้เป็น Url จากนั้นใส่ Message ลงไป
            Dim EncodeUtf8Value As String = System.Web.HttpUtility.UrlEncode(Message.Replace("\n", vbNewLine), Encoding.UTF8)
            Dim str_DataMessage As String = String.Format("message={0}", EncodeUtf8Value)
            ' Sticker ids are Long values formatted as plain decimal digits, and the '&' joins the
            ' pair to the message field. For example, message "hi" with ids 1 and 2 gives
            ' "message=hi&stickerPackageId=1&stickerId=2".
            Dim str_Sticker As String = String.Format("stickerPackageId={0}&stickerId={1}", StickerPackageId, StickerId)
            Dim Data As String = str_DataMessage & "&" & str_Sticker
            Dim postBytes As Byte() = Encoding.UTF8.GetBytes(Data)
            '============================
            Dim StatusResult As String = PostDataTo_LineWebAPI(Token, "application/x-www-form-urlencoded", postBytes)
            '============================
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' ส่งข้อความพร้อม รูปภาพ ที่อยู่ในโฟลเดอร์ (ไม่มี Emoji)
    ''' </summary>
    ''' <param name="Message">จำนวนตัวอักษร สูงสุด = 1,000 ตัวอักษร</param>
    ''' <param name="Token"></param>
    ''' <param name="ImagePathFilename">ที่อยู่ของภาพ ที่อยู่ภายในโฟลเดอร์ตาม Root Path Website</param>
    ''' <remarks></remarks>
    Sub SendMessageToLineGroup(ByVal Message As String, ByVal Token As String, ByVal ImagePathFilename As String)
        ' Multipart send with an image read from disk. Five byte arrays are built (message part
        ' header, raw message, image part header, file bytes, closing delimiter) and then copied
        ' into one array in that order. Here the message is not URL-encoded; it goes in as UTF-8
        ' bytes after the same backslash-n replacement.
        Try
            '========================
            Dim Filename As String = System.IO.Path.GetFileName(ImagePathFilename)
            '========================
            Dim str_Head As String = vbNewLine & "--x------LineNotify------x" & vbNewLine
            ' Each part opens with CR LF, two dashes and the boundary token that the Content-Type
            ' passed below declares. The empty line after the Content-Disposition header separates
            ' the part's headers from its content.
            str_Head &= "Content-Disposition: form-data; name=""message""" & vbNewLine & vbNewLine

            Dim str_HeadImgFile As String = vbNewLine & "--x------LineNotify------x" & vbNewLine
            str_HeadImgFile &= "Content-Disposition: form-data; name=""imageFile""; filename=""" & Filename & """" & vbNewLine
            ' The image type follows the file name alone. A name ending in .png, in any letter
            ' case, is sent as image/png, and every other name, including .gif or no extension, as
            ' image/jpeg. The file contents are not inspected.
            str_HeadImgFile &= "Content-Type: image/" & If(Filename.ToLower().EndsWith(".png"), "png", "jpeg") & vbNewLine & vbNewLine

            ' The closing delimiter is the boundary followed by two more dashes, which ends the
            ' list of parts.
            Dim str_End As String = vbNewLine & "--x------LineNotify------x--" & vbNewLine
            '=========================
            Dim Data1 As Byte() = Encoding.UTF8.GetBytes(str_Head)
            Dim Data2 As Byte() = Encoding.UTF8.GetBytes(Message.Replace("\n", vbNewLine))
            Dim Data3 As Byte() = Encoding.UTF8.GetBytes(str_HeadImgFile)
            ' ReadAllBytes loads the whole image into memory. A missing or unreadable path throws
            ' here, before any request is made, and reaches the caller through the Catch below.
            Dim Data4 As Byte() = System.IO.File.ReadAllBytes(ImagePathFilename)
            Dim Data5 As Byte() = Encoding.UTF8.GetBytes(str_End)
            '=========================
            Dim TotalLenght As Long = UBound(Data1) + UBound(Data2) + UBound(Data3) + UBound(Data4) + UBound(Data5) + 4 'อย่าลืมบวกค่า index array อีก 4
            ' UBound is the last index, one less than the length, so five UBounds sum to the total
            ' length minus five. Adding 4 gives the last index of an array exactly as long as all
            ' five together. Example: lengths 10, 3, 20, 100 and 5 give 9+2+19+99+4+4 = 137, an
            ' array of 138 bytes. An empty message has UBound -1, which still yields the right
            ' total, and its loop runs zero times.
            Dim PostData(0 To TotalLenght) As Byte '=== สร้าง array สำหรับนำค่ามารวมเข้าด้วยกัน  (0 To TotalLenght)
            '==========================
            For i As Integer = 0 To UBound(Data1)
                PostData(i) = Data1(i)
            Next
            ' Each array starts right after the previous ones. Adding one per preceding array
            ' turns the preceding UBounds back into lengths. With the lengths above, Data2 starts
            ' at 10, Data3 at 13, Data4 at 33 and Data5 at 133.
            For i As Integer = 0 To UBound(Data2)
                PostData(UBound(Data1) + i + 1) = Data2(i)
            Next
            For i As Integer = 0 To UBound(Data3)
                PostData(UBound(Data1) + UBound(Data2) + i + 2) = Data3(i)
            Next
            For i As Integer = 0 To UBound(Data4)
                PostData(UBound(Data1) + UBound(Data2) + UBound(Data3) + i + 3) = Data4(i)
            Next
            For i As Integer = 0 To UBound(Data5)
                PostData(UBound(Data1) + UBound(Data2) + UBound(Data3) + UBound(Data4) + i + 4) = Data5(i)
            Next
            '===========================================================
            Dim StatusResult As String = PostDataTo_LineWebAPI(Token, "multipart/form-data; boundary=x------LineNotify------x", PostData)
            '===========================================================
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' ส่งข้อความพร้อม รูปภาพ ที่อยู่ในโฟลเดอร์ (ไม่มี Emoji ใช้ได้กับบางห้องที่เปิดใช้งานแปลกๆ ทดสอบเอา)
    ''' </summary>
    ''' <param name="Message">จำนวนตัวอักษร สูงสุด = 1,000 ตัวอักษร</param>
    ''' <param name="Token"></param>
    ''' <param name="ImagePathFilename">ที่อยู่ของภาพ ที่อยู่ภายในโฟลเดอร์ตาม Root Path Website</param>
    ''' <remarks></remarks>
    Sub SendMessageToLineGroup(ByVal Message As String, ByVal Token As String, ByVal StickerPackageId As Integer, ByVal StickerId As Integer, ByVal ImagePathFilename As String)
        '=============================
        '==== รายการ Sticker ดูได้ที่ Url นี้ 
        'Line 1 https://developers.line.me/media/messaging-api/sticker_list.pdf
        'Line 2 https://devdocs.line.me/files/sticker_list.pdf
        '=============================
        Try
            '========================
            Dim Filename As String = System.IO.Path.GetFileName(ImagePathFilename)
            '========================
            Dim str_Head As String = vbNewLine & "--x------LineNotify------x" & vbNewLine
            ' Same multipart layout as the file overload, with two extra text parts for the
            ' sticker ids placed between the message and the image, so nine arrays are joined.
            str_Head &= "Content-Disposition: form-data; name=""message""" & vbNewLine & vbNewLine
            '========================
            Dim str_HeadStkPackageId As String = vbNewLine & "--x------LineNotify------x" & vbNewLine
            str_HeadStkPackageId &= "Content-Disposition: form-data; name=""stickerPackageId""" & vbNewLine & vbNewLine
            '========================
            Dim str_HeadStkId As String = vbNewLine & "--x------LineNotify------x" & vbNewLine
            str_HeadStkId &= "Content-Disposition: form-data; name=""stickerId""" & vbNewLine & vbNewLine
            '========================
            Dim str_HeadImgFile As String = vbNewLine & "--x------LineNotify------x" & vbNewLine
            str_HeadImgFile &= "Content-Disposition: form-data; name=""imageFile""; filename=""" & Filename & """" & vbNewLine
            str_HeadImgFile &= "Content-Type: image/" & If(Filename.ToLower().EndsWith(".png"), "png", "jpeg") & vbNewLine & vbNewLine
            '========================
            Dim str_End As String = vbNewLine & "--x------LineNotify------x--" & vbNewLine
            '=========================
            Dim StkPkId As String = StickerPackageId
            ' Assigning an Integer to a String converts it to its decimal digits, so 446 becomes
            ' "446". Those digits are the whole content of the stickerPackageId and stickerId
            ' parts.
            Dim StkId As String = StickerId
            '=========================
            Dim Data1 As Byte() = Encoding.UTF8.GetBytes(str_Head)
            Dim Data2 As Byte() = Encoding.UTF8.GetBytes(Message.Replace("\n", vbNewLine))
            Dim Data3 As Byte() = Encoding.UTF8.GetBytes(str_HeadStkPackageId)
            Dim Data4 As Byte() = Encoding.UTF8.GetBytes(StkPkId)
            Dim Data5 As Byte() = Encoding.UTF8.GetBytes(str_HeadStkId)
            Dim Data6 As Byte() = Encoding.UTF8.GetBytes(StkId)
            Dim Data7 As Byte() = Encoding.UTF8.GetBytes(str_HeadImgFile)
            Dim Data8 As Byte() = System.IO.File.ReadAllBytes(ImagePathFilename)
            Dim Data9 As Byte() = Encoding.UTF8.GetBytes(str_End)
            '=========================
            Dim TotalLenght As Long = UBound(Data1) + UBound(Data2) + UBound(Data3) + UBound(Data4) + UBound(Data5) + UBound(Data6) + UBound(Data7) + UBound(Data8) + UBound(Data9) + 8 'อย่าลืมบวกค่า index array อีก 8
            ' Nine UBounds sum to the total length minus nine, so adding 8 gives the last index of
            ' an array whose length is the sum of all nine lengths.
            Dim PostData(0 To TotalLenght) As Byte '=== สร้าง array สำหรับนำค่ามารวมเข้าด้วยกัน  (0 To TotalLenght)
            '==========================
            For i As Integer = 0 To UBound(Data1)
                PostData(i) = Data1(i)
            Next
            For i As Integer = 0 To UBound(Data2)
                PostData(UBound(Data1) + i + 1) = Data2(i)
            Next
            For i As Integer = 0 To UBound(Data3)
                PostData(UBound(Data1) + UBound(Data2) + i + 2) = Data3(i)
            Next
            For i As Integer = 0 To UBound(Data4)
                PostData(UBound(Data1) + UBound(Data2) + UBound(Data3) + i + 3) = Data4(i)
            Next
            For i As Integer = 0 To UBound(Data5)
                PostData(UBound(Data1) + UBound(Data2) + UBound(Data3) + UBound(Data4) + i + 4) = Data5(i)
            Next
            For i As Integer = 0 To UBound(Data6)
                PostData(UBound(Data1) + UBound(Data2) + UBound(Data3) + UBound(Data4) + UBound(Data5) + i + 5) = Data6(i)
            Next
            For i As Integer = 0 To UBound(Data7)
                PostData(UBound(Data1) + UBound(Data2) + UBound(Data3) + UBound(Data4) + UBound(Data5) + UBound(Data6) + i + 6) = Data7(i)
            Next
            For i As Integer = 0 To UBound(Data8)
                ' The file bytes come after seven arrays, so the seven UBounds plus 7 equal the
                ' combined length of those arrays.
                PostData(UBound(Data1) + UBound(Data2) + UBound(Data3) + UBound(Data4) + UBound(Data5) + UBound(Data6) + UBound(Data7) + i + 7) = Data8(i)
            Next
            For i As Integer = 0 To UBound(Data9)
                PostData(UBound(Data1) + UBound(Data2) + UBound(Data3) + UBound(Data4) + UBound(Data5) + UBound(Data6) + UBound(Data7) + UBound(Data8) + i + 8) = Data9(i)
            Next
            '===========================================================
            Dim StatusResult As String = PostDataTo_LineWebAPI(Token, "multipart/form-data; boundary=x------LineNotify------x", PostData)
            '===========================================================
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    '================================================================================
    '== Private Function 
    '================================================================================
    Private Function PostDataTo_LineWebAPI(ByVal Token As String, ByVal ContentType As String, ByVal Data As Byte()) As String
        ' Sends one POST to the configured endpoint and returns the response body as text. The
        ' token goes into the Authorization header as "Bearer " followed by the token.
        Dim ret As String = ""
        Try
            ' ServicePointManager settings are process-wide. Turning off Expect100Continue sends
            ' the body without first waiting for a 100 Continue reply. The protocol list set next
            ' replaces whatever the rest of the program chose, for every later request in the
            ' process, not just this one.
            System.Net.ServicePointManager.Expect100Continue = False
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Ssl3 Or System.Net.SecurityProtocolType.Tls Or System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls12
            ' WebRequest.Create returns the base type. The assignment relies on an implicit
            ' narrowing conversion, which holds for http and https addresses and fails for any
            ' other scheme.
            Dim request As HttpWebRequest = WebRequest.Create(LineNotifyUrl)
            With request
                .Method = "POST"
                .Headers.Add("Authorization", "Bearer " & Token)
                .ContentType = ContentType
                .AllowWriteStreamBuffering = True
                ' With KeepAlive off, the connection is closed after each send, so every call
                ' opens a new one.
                .KeepAlive = False
                .Credentials = CredentialCache.DefaultCredentials
                ' The whole body must be written and the stream closed before GetResponse, which
                ' completes the request and waits for the reply.
                Dim reqStream As IO.Stream = .GetRequestStream()
                reqStream.Write(Data, 0, Data.Length)
                reqStream.Close()
            End With
            ' GetResponse throws a WebException for an error status, for example when the token is
            ' rejected. The Catch below turns it into a plain Exception carrying only its message.
            Dim res As HttpWebResponse = request.GetResponse()
            Dim objSR As System.IO.StreamReader = New System.IO.StreamReader(res.GetResponseStream)
            ret = objSR.ReadToEnd
            objSR.Close()
            res.Close()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        ' Any failure throws instead of returning, so ret holds the full response body whenever
        ' the method returns.
        Return ret
    End Function

#Region "IDisposable Support"
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
            End If
        End If
        disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' The class declares no finalizer, so this call only follows the standard pattern.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
