' Writes one-line log records to a per-day file in a log folder and reads a file back as a
' DataTable. Both constructors run CheckPath, so the folder exists before WriteLog, DeleteLog or
' GetEventLog use it. WriteLog flattens each field, passes it through RmEnCrypt and appends the
' line through m_WriteLog, while GetEventLog splits a file back into the same six columns with
' RmDeCrypt and GetLogValue. DeleteLog records its own outcome through WriteLog, and
' ShowEventViewer opens frmShowLog on a folder. The folder path is the only per-instance setting.
Imports System.IO

''' <summary>
''' จัดการ Log Files เครื่อง Terminal (ภายใน folder EventLog)
''' </summary>
''' <remarks></remarks>
Public Class LogManager
    Implements IDisposable
    ''' <summary>
    ''' BaseDirectory normally ends with a directory separator, so the EventLog folder sits directly
    ''' inside the application folder.
    ''' </summary>
    Private strLogPath As String = AppDomain.CurrentDomain.BaseDirectory & "EventLog"
    ' To detect redundant calls
    Private disposedValue As Boolean = False
    Public Sub New()
        CheckPath()
    End Sub

    Public Sub New(ByVal LogPath As String)
        '======== Path สำหรับเก็บ Log ====================
        strLogPath = LogPath
        '=== ต้องการตรวจสอบ Folder ที่เก็บ Log หรือไม่ ==================
        '====================================
        CheckPath()
        '====================================
    End Sub
    '================================================
    ' Check ค่า Path ต่างๆ
    '================================================
    Private Sub CheckPath()
        ' Runs on every construction. It creates the folder if missing, then ORs Hidden and System
        ' into the folder's current attributes, so any attributes already set are kept.
        If (My.Computer.FileSystem.DirectoryExists(strLogPath) = False) Then
            My.Computer.FileSystem.CreateDirectory(strLogPath)
        End If
        '=======================================
        Dim DirInfo As New IO.DirectoryInfo(strLogPath)
        DirInfo.Attributes = DirInfo.Attributes Or IO.FileAttributes.Hidden Or IO.FileAttributes.System
        '=======================================
    End Sub

    ''' <summary> 
    ''' ลบ Log file ในหน้าวันที่แบบ Year Month Day เช่น 20111231
    ''' </summary> 
    ''' <param name="LogFile_YYYYMMDD">ชื่อไฟล์แบบ YYYYMMDD เช่น 20120102</param>
    ''' <remarks></remarks>
    Public Sub DeleteLog(ByVal LogFile_YYYYMMDD As String)
        '====== Check Log ก่อนว่ามีมั้ย ======
        If My.Computer.FileSystem.FileExists(strLogPath & "\" & LogFile_YYYYMMDD & ".pcr") = True Then
            Try
                My.Computer.FileSystem.DeleteFile(strLogPath & "\" & LogFile_YYYYMMDD & ".pcr")
                ' Both outcomes are written to today's log. Deleting today's file therefore
                ' removes it, and then WriteLog recreates it holding just this completion line.
                WriteLog(LogLevel.CompleteProcess, "Delete log file " & LogFile_YYYYMMDD & " completed.", "Log Manager", "System")
            Catch ex As Exception
                WriteLog(LogLevel.ErrorProcess, "Can't Delete log file " & LogFile_YYYYMMDD & " " & ex.Message, "Log Manager", "System")
            End Try
        Else
            ' A missing file raises nothing for the caller; the miss is only recorded in today's
            ' log.
            WriteLog(LogLevel.ErrorProcess, "Can't find log file " & LogFile_YYYYMMDD & " for delete.", "Log Manager", "System")
        End If

    End Sub

    ''' <summary>
    ''' บันทึก Even Log รูปแบบข้อความ ใช้ชื่อไฟล์เป็นวันที่วันนี้
    ''' </summary>
    ''' <param name="Level"></param>
    ''' <param name="Description"></param>
    ''' <param name="User">สำหรับ user ที่ login เข้าระบบ ให้เปลี่ยนเรื่องเวลา</param>
    ''' <remarks></remarks>
    Public Sub WriteLog(ByVal Level As LogLevel, ByVal Description As String, Optional ByVal Category As String = "N/A", Optional ByVal User As String = "N/A")

        '=== daytime information =====
        Dim strDt As String = Date.Now.ToShortDateString()
        ' Date and time use the current culture's short date and long time patterns, so the stored
        ' Date and Time text depends on the machine's regional settings.
        Dim strTm As String = Date.Now.ToLongTimeString()
        Dim strLog As String


        '======== Remove Line End ===========
        Category = Category.Replace(vbCrLf, " ")
        ' Tabs and CR LF pairs become spaces because GetEventLog splits records on CR and fields
        ' on tab. One left inside a field would split or shift the columns.
        Category = Category.Replace(vbTab, " ")
        Description = Description.Replace(vbCrLf, " ")
        Description = Description.Replace(vbTab, " ")
        User = User.Replace(vbCrLf, " ")
        User = User.Replace(vbTab, " ")
        '=================================
        strLog = RmEnCrypt(StringLogLevel(Level) & ",") & vbTab & RmEnCrypt(strDt & ",") & vbTab & RmEnCrypt(strTm & ",") & _
                 vbTab & RmEnCrypt(Description & ",") & vbTab & RmEnCrypt(Category & ",") & vbTab & RmEnCrypt(User) & vbCrLf
        ' Each field except User gets a trailing comma before RmEnCrypt, and GetLogValue drops
        ' that last character when reading. Fields are tab-separated and each record ends with CR
        ' LF.
        m_WriteLog(strLog)
    End Sub

    ''' <summary>
    ''' Any value outside the four named members yields an empty string.
    ''' </summary>
    Private Function StringLogLevel(ByVal lgType As LogLevel) As String
        Dim ret As String = ""
        Select Case lgType
            Case LogLevel.CompleteProcess
                ret = "[OK]"
            Case LogLevel.ErrorProcess
                ret = "[Error]"
            Case LogLevel.Information
                ret = "[Info]"
            Case LogLevel.Warning
                ret = "[Warning]"
        End Select

        Return ret
    End Function

    Private Sub m_WriteLog(ByVal strLog As String)
        ' GetNowYYYYMMDD is read at write time, so a record lands in the file of the day it is
        ' written. Appending creates the file on first use.
        Dim strLogFile = strLogPath & "\" & GetNowYYYYMMDD() & ".pcr"

        Try
            My.Computer.FileSystem.WriteAllText(strLogFile, strLog, True)
            Dim fleInf As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(strLogFile)
            ' Hidden and System are ORed onto the file's attributes again after every append.
            fleInf.Attributes = fleInf.Attributes Or IO.FileAttributes.System Or IO.FileAttributes.Hidden
        Catch ex As Exception
            ' On any failure, the date, time and error message go to a separate _LogError.pcr file
            ' for the same day, without RmEnCrypt. This write sits outside the Try, so if it also
            ' fails, the exception reaches the caller of WriteLog.
            strLogFile = strLogPath & "\" & GetNowYYYYMMDD() & "_LogError.pcr"
            Dim msgErr As String
            msgErr = Date.Now.ToShortDateString() & vbTab & Date.Now.ToLongTimeString() & vbTab & ex.Message & vbCrLf
            My.Computer.FileSystem.WriteAllText(strLogFile, msgErr, True)
        End Try

    End Sub

    ''' <summary>
    ''' อ่าน Event Log ไฟล์
    ''' </summary>
    ''' <param name="LogPathFileName">ชื่อไฟล์หรือเต็มของ Path ก็ได้ Format YYYYMMDD เช่น 20111228 หรือ PathToLog\20111228 </param>
    ''' <returns>ถ้าไม่เจอ File Log จะ Return null</returns>
    ''' <remarks></remarks>
    Public Function GetEventLog(ByVal LogPathFileName As String) As DataTable

        Dim strLogFile As String = LogPathFileName
        Dim ret As DataTable
        Dim arrLine() As String
        Dim arrField() As String
        Dim i As Integer
        '=Set Table for bind to Gridview..=
        If Not (strLogFile.Substring(strLogFile.Length - 4, 4) = ".pcr") Then
            ' The extension is added only when the last four characters are not ".pcr", so
            ' "20111228" and "20111228.pcr" open the same file.
            strLogFile = strLogFile & ".pcr"
        End If

        If My.Computer.FileSystem.FileExists(strLogFile) = False Then
            ' A missing file returns Nothing rather than an empty table, so callers must check
            ' before binding.
            Return Nothing
        Else
            ' File exist...
            ret = New DataTable("LogTable")
            With ret.Columns
                .AddRange(New DataColumn() {New DataColumn("Level", GetType(String)), _
                                            New DataColumn("Date", GetType(String)), _
                                            New DataColumn("Time", GetType(String)), _
                                            New DataColumn("Description", GetType(String)), _
                                            New DataColumn("Category", GetType(String)), _
                                            New DataColumn("User", GetType(String))})
            End With
        End If
        '=============================================
        arrLine = My.Computer.FileSystem.ReadAllText(strLogFile).Split(vbCr)
        ' Splitting on CR alone leaves every line after the first starting with the LF of the
        ' previous CR LF, and the piece after the final CR LF holds only that LF. Trim in the
        ' length check treats that last piece as empty, so it adds no row.
        For i = 0 To arrLine.Length - 1
            arrField = arrLine(i).Split(vbTab)
            If arrField(0).Trim().Length > 0 Then
                ' มี Log
                ret.Rows.Add(GetLogValue(arrField(0)), GetLogValue(arrField(1)), GetLogValue(arrField(2)), _
                GetLogValue(arrField(3)), GetLogValue(arrField(4)), RmDeCrypt(arrField(5)).Trim)
            End If
            arrField = Nothing
        Next
        Return ret


    End Function

    Private Function GetLogValue(ByVal Value As String) As String

        Dim ret As String = RmDeCrypt(Value).Trim

        ' After RmDeCrypt and Trim, the last character is dropped to remove the comma WriteLog
        ' added, so a decrypted "[OK]," becomes "[OK]". The User column skips this step because it
        ' was written with no comma.
        ret = ret.Substring(0, ret.Length - 1)
        Return ret
    End Function

    Public Sub ShowEventViewer(Optional ByVal WindowsState As FormWindowState = FormWindowState.Normal)
        ' The folder is checked again here because it may have been removed since construction.
        ' The viewer opens modally and this call returns when it closes.
        If Not My.Computer.FileSystem.DirectoryExists(strLogPath) Then
            ShowMessageBox("Can't find event log folder.", "Warning", IconInformation.Critical, MessageButtons.OK, True, False)
        Else
            Dim frmShow As New frmShowLog(strLogPath)
            frmShow.WindowState = WindowsState
            frmShow.ShowDialog()
            frmShow = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens the viewer on any folder, and leaves the form's window state at its default.
    ''' </summary>
    Public Sub ShowEventViewer(ByVal PathEventLog As String)
        If Not My.Computer.FileSystem.DirectoryExists(PathEventLog) Then
            ShowMessageBox("Can't find event log folder.", "Warning", IconInformation.Critical, MessageButtons.OK, True, False)
        Else
            Dim frmShow As New frmShowLog(PathEventLog)
            frmShow.ShowDialog()
            frmShow = Nothing
        End If
    End Sub

    ''' <summary>
    ''' These numbers are never written to the file; StringLogLevel turns each member into its
    ''' bracketed text.
    ''' </summary>
    Public Enum LogLevel
        CompleteProcess = 0
        ErrorProcess = 1
        Information = 2
        Warning = 3
    End Enum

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
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
