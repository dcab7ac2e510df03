''' <summary>
''' Checks LogManager against a fresh temporary folder: each test writes records or day files, then
''' reads a day back as a DataTable through GetEventLog and compares the Level, Description,
''' Category, User and Date columns. Today opens its own LogManager on the same folder and reads the
''' file named after the current yyyymmdd date, so each test first disposes the LogManager it wrote
''' with. Dispose removes the folder after every test.
''' </summary>
Public Class LogManagerTests
    Implements IDisposable
    ''' <summary>
    ''' A new GUID per test instance keeps runs from sharing log files; the folder is created by
    ''' LogManager or by the test itself, not here.
    ''' </summary>
    Private ReadOnly m_folder As String = Path.Combine(Path.GetTempPath(), "poslog-" & Guid.NewGuid().ToString("N"))

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Guarded because a test can end before anything has created the folder.
        If Directory.Exists(m_folder) Then Directory.Delete(m_folder, True)
    End Sub

    Private Function Today() As DataTable
        Using logManager As New LogManager(m_folder)
            ' The path has no extension; the same day is the yyyymmdd.pcr file that the large-day
            ' test rewrites.
            Return logManager.GetEventLog(m_folder & "\" & GetNowYYYYMMDD())
        End Using
    End Function

    <Fact>
    Public Sub WriteLog_records_read_back_with_GetEventLog()
        Using logManager As New LogManager(m_folder)
            ' The tab and CRLF inside the description come back as single spaces, so one record
            ' stays on one line of the day file.
            logManager.WriteLog(LogManager.LogLevel.CompleteProcess, "ขายสินค้า" & vbTab & "บิล 1" & vbCrLf & "ok", "ขาย", "สมชาย")
            ' With no category or user given, both read back as "N/A".
            logManager.WriteLog(LogManager.LogLevel.ErrorProcess, "Printer offline")
            logManager.WriteLog(LogManager.LogLevel.Warning, "Low paper", "Printer", "admin")
        End Using
        Dim rows = Today().Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r("Level"), r("Description"), r("Category"), r("User"))).ToList()
        Assert.Equal({"[OK]|ขายสินค้า บิล 1 ok|ขาย|สมชาย", "[Error]|Printer offline|N/A|N/A", "[Warning]|Low paper|Printer|admin"}, rows)
        ' The Date column holds the current culture's short date string, not a full timestamp.
        Assert.Equal(Date.Now.ToShortDateString(), Today().Rows(0)("Date"))
    End Sub

    <Fact>
    Public Sub GetEventLog_reads_a_day_of_more_than_32767_records()
        Using logManager As New LogManager(m_folder)
            logManager.WriteLog(LogManager.LogLevel.Warning, "Low paper", "Printer", "admin")
        End Using
        Dim day = Path.Combine(m_folder, GetNowYYYYMMDD() & ".pcr")
        ' One record repeated 32768 times is one more than the largest 16-bit signed value, so a
        ' row counter of that size would overflow here.
        File.WriteAllText(day, String.Concat(Enumerable.Repeat(File.ReadAllText(day), 32768)))
        Assert.Equal(32768, Today().Rows.Count)
    End Sub

    <Fact>
    Public Sub GetEventLog_of_a_missing_day_is_Nothing()
        Using logManager As New LogManager(m_folder)
            ' A day with no file gives Nothing rather than an empty table.
            Assert.Null(logManager.GetEventLog(m_folder & "\19990101"))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteLog_removes_the_day_and_logs_it_or_logs_the_missing_day()
        Directory.CreateDirectory(m_folder)
        File.WriteAllText(Path.Combine(m_folder, "20120102.pcr"), "")
        Using logManager As New LogManager(m_folder)
            logManager.DeleteLog("20120102")
            ' This day has no file, so the delete is expected to log an error rather than throw.
            logManager.DeleteLog("20120103")
        End Using
        Assert.False(File.Exists(Path.Combine(m_folder, "20120102.pcr")))
        Dim rows = Today().Rows.Cast(Of DataRow).Select(Function(r) r("Level") & " " & r("Description")).ToList()
        ' Both outcomes land in today's log, in the order the deletes ran.
        Assert.Equal({"[OK] Delete log file 20120102 completed.", "[Error] Can't find log file 20120103 for delete."}, rows)
    End Sub
End Class
