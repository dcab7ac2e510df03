''' <summary>
''' These tests drive the window that LogManager.ShowEventViewer opens, over a temporary folder of
''' .pcr day files. Each test first writes today's log through LogManager. It may then copy that log
''' to other day names or add an unreadable file. Inside RunModal it clicks through the form and
''' checks the listed days, the grid rows or the message boxes. The day list is read from
''' CheckedListBox1, and the grid is read by exporting GridControl1 to text.
''' </summary>
Public Class EventViewerTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own GUID-named folder.
    ''' Dispose deletes it with its contents.
    ''' </summary>
    Private ReadOnly m_folder As String = Path.Combine(Path.GetTempPath(), "posview-" & Guid.NewGuid().ToString("N"))

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(m_folder) Then Directory.Delete(m_folder, True)
    End Sub

    ''' <summary>Writes today's log with WriteLog and keeps a copy of it as another day.</summary>
    Private Sub WriteDays(ParamArray otherDays As String())
        ' Two records go into today's file, and the tests expect them back as two grid rows.
        Using logManager As New LogManager(m_folder)
            logManager.WriteLog(LogManager.LogLevel.CompleteProcess, "Sale ขาย", "POS", "cashier")
            logManager.WriteLog(LogManager.LogLevel.Warning, "Low paper", "Printer", "cashier")
        End Using
        ' The copies are made after the Using block has disposed the LogManager. Each copied day,
        ' such as 20240101.pcr, therefore holds the same two records, and the viewer lists it as
        ' 2024-01-01.
        For Each day In otherDays
            File.Copy(Path.Combine(m_folder, GetNowYYYYMMDD() & ".pcr"), Path.Combine(m_folder, day & ".pcr"))
        Next
    End Sub

    Private Function Days() As List(Of String)
        Return Find(Of CheckedListBox)("CheckedListBox1").Items.Cast(Of String).ToList()
    End Function


    Private Shared Function Shown() As List(Of String)
        Dim grid = Find(Of DevExpress.XtraGrid.GridControl)("GridControl1")
        ' The grid is exported to a temporary text file. Its first line is skipped, and each
        ' remaining line is split on tabs.
        Dim file = Path.GetTempFileName()
        grid.ExportToText(file)
        ' The cells at index 1 and 2 are dropped and the rest are joined with '|'. A six-cell row
        ' therefore compares as four values, for example 'Completed|Sale ขาย|POS|cashier'.
        Dim lines = IO.File.ReadAllLines(file).Skip(1).Select(Function(l) String.Join("|", l.Split(ControlChars.Tab).Where(Function(c, i) i <> 1 AndAlso i <> 2))).ToList()
        IO.File.Delete(file)
        Return lines
    End Function

    <Fact>
    Public Sub ShowEventViewer_lists_the_days_and_shows_the_checked_days_records()
        WriteDays("20240101")
        Dim days As List(Of String) = Nothing, rows As List(Of String) = Nothing
        ' The first lambda opens the viewer. The others act on its controls or read results, so
        ' they need the form that call shows.
        RunModal(Sub() Call New LogManager(m_folder).ShowEventViewer(),
                 Sub() days = Me.Days(),
                 Sub() Find(Of CheckedListBox)("CheckedListBox1").SetItemChecked(Me.Days().IndexOf("2024-01-01"), True),
                 Sub() Find(Of Button)("btnShow").PerformClick(),
                 Sub() rows = Shown())
        ' Both sides are sorted, so only the set of listed days is compared and their order in the
        ' list does not matter.
        Assert.Equal({Date.Now.ToString("yyyy-MM-dd"), "2024-01-01"}.OrderBy(Function(d) d), days.OrderBy(Function(d) d))
        ' Only 2024-01-01 is checked, so the grid shows that copy's two rows and not today's two
        ' as well.
        Assert.Equal({"Completed|Sale ขาย|POS|cashier", "Warning|Low paper|Printer|cashier"}, rows)
    End Sub

    <Fact>
    Public Sub Show_reports_a_bad_day_file_and_still_loads_the_good_days()
        WriteDays()
        ' Written after WriteDays, this file sits beside today's good log under a day name the
        ' viewer will list.
        File.WriteAllText(Path.Combine(m_folder, "20240102.pcr"), "not a log" & vbCrLf)
        Dim rows As List(Of String) = Nothing
        RunModal(Sub() Call New LogManager(m_folder).ShowEventViewer(),
                 Sub() Find(Of Button)("btnSelect").PerformClick(),
                 Sub() Find(Of Button)("btnShow").PerformClick(),
                 Sub() AnswerMessageBox(DialogResult.OK),
                 Sub() rows = Shown())
        ' The text is matched character for character. That includes the space after the opening
        ' quote, the space after the closing quote and the backslash joining the folder and file
        ' name.
        Assert.Equal("Unrecognized event log file format ' " & m_folder & "\20240102.pcr' ", Assert.Single(MessageBoxes))
        ' The bad day costs one message box, yet today's two rows still load.
        Assert.Equal({"Completed|Sale ขาย|POS|cashier", "Warning|Low paper|Printer|cashier"}, rows)
    End Sub

    <Fact>
    Public Sub Show_loads_a_day_of_more_than_32768_lines()
        WriteDays()
        Dim day = Path.Combine(m_folder, GetNowYYYYMMDD() & ".pcr")
        ' Today's file holds two records. Repeating its whole text 16384 times gives 2 × 16384 =
        ' 32768 rows, one more than the largest 16-bit signed value (32767).
        File.WriteAllText(day, String.Concat(Enumerable.Repeat(File.ReadAllText(day), 16384)))
        Dim count As Integer
        RunModal(Sub() Call New LogManager(m_folder).ShowEventViewer(),
                 Sub() Find(Of Button)("btnSelect").PerformClick(),
                 Sub() Find(Of Button)("btnShow").PerformClick(),
                 Sub() count = CType(Find(Of DevExpress.XtraGrid.GridControl)("GridControl1").DataSource, DataTable).Rows.Count)
        Assert.Empty(MessageBoxes)
        Assert.Equal(32768, count)
    End Sub

    <Fact>
    Public Sub Delete_removes_the_checked_days_logs_it_and_reads_the_list_again()
        WriteDays("20240101")
        Dim days As List(Of String) = Nothing
        ' Yes answers the delete confirmation. The last step reads the day list again after the
        ' deletion.
        RunModal(Sub() Call New LogManager(m_folder).ShowEventViewer(),
                 Sub() Find(Of CheckedListBox)("CheckedListBox1").SetItemChecked(Me.Days().IndexOf("2024-01-01"), True),
                 Sub() ClickRibbon("Delete"),
                 Sub() AnswerMessageBox(DialogResult.Yes),
                 Sub() days = Me.Days())
        Assert.False(File.Exists(Path.Combine(m_folder, "20240101.pcr")))
        Assert.Equal({Date.Now.ToString("yyyy-MM-dd")}, days)
        Using logManager As New LogManager(m_folder)
            ' GetEventLog gets the folder and today's date name without the .pcr extension. The
            ' deletion must have been logged as the last record of that day.
            Dim last = logManager.GetEventLog(m_folder & "\" & GetNowYYYYMMDD()).Rows.Cast(Of DataRow).Last()
            ' The Level, Description, Category and User values, joined by spaces, must give
            ' exactly this text.
            Assert.Equal("[OK] Delete log file 2024-01-01 completed. Event Viewer Manual", String.Join(" ", last("Level"), last("Description"), last("Category"), last("User")))
        End Using
    End Sub
End Class
