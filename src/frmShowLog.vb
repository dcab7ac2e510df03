' Shows the `.pcr` log files in one folder as a checkable list of dashed names and loads the
' checked files into a grid that can be filtered, grouped, exported or deleted. The constructor
' stores the folder path, and the Load event fills the list through GetAllLogFile. Show and Delete
' turn each checked entry back into a file name by removing the dashes and adding `.pcr`, so list
' text and file names must stay in step. Show rebuilds `m_DataTableLog` on every click, and
' AddEventLog appends each file's rows to it and rebinds the grid.
Imports DevExpress.XtraEditors.Repository

Friend Class frmShowLog

#Region " Declaration variable "

    ''' <summary>
    ''' Folder that holds the log files; paths are built as this value plus `\` plus the file name,
    ''' so it is expected without a trailing separator.
    ''' </summary>
    Dim m_PathEventLog As String = ""
    ' DataTable Audit Trail
    Private m_DataTableLog As DataTable

#End Region
    ''' <summary>
    ''' Only stores the folder; the folder is first read in the Load event, not here.
    ''' </summary>
    Public Sub New(ByVal PathEventLog As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_PathEventLog = PathEventLog
    End Sub

    ''' <summary>
    ''' Fills `CheckedListBox1` with one display name per `.pcr` file in the folder, adding to
    ''' whatever the list already holds, so callers clear it first when reloading.
    ''' </summary>
    Private Sub GetAllLogFile()
        Dim _di As New IO.DirectoryInfo(m_PathEventLog)
        Dim aryFi As IO.FileInfo() = _di.GetFiles("*.pcr")
        Dim _ArrayList As New ArrayList

        For Each fi As IO.FileInfo In aryFi
            Dim _filename As String = fi.Name
            ' Drops the four-character `.pcr` extension from the name.
            _filename = fi.Name.Substring(0, _filename.Length - 4)

            ' Inserts dashes after the fourth and sixth characters, so `ABCDEFGH.pcr` is listed as
            ' `ABCD-EF-GH`. A name with fewer than eight characters before the extension makes
            ' Substring throw here, and nothing in this method catches it.
            _filename = _filename.Substring(0, 4) & "-" & _filename.Substring(4, 2) & "-" & _filename.Substring(6, 2)

            _ArrayList.Add(_filename)

        Next

        ' Adds the names in reverse of the order GetFiles returned them.
        For i As Integer = _ArrayList.Count - 1 To 0 Step -1
            CheckedListBox1.Items.Add(_ArrayList.Item(i))
        Next

    End Sub

    Private Sub frmShowLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        GetAllLogFile()

    End Sub
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Dim intIndex As Integer

        ' The button caption holds the toggle state: while it reads "Select &All", a click checks
        ' every item and changes the caption, and the next click unchecks them all.
        If btnSelect.Text = "Select &All" Then
            btnSelect.Text = "Clean &All"
            For intIndex = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(intIndex, True)
            Next
        Else
            btnSelect.Text = "Select &All"
            For intIndex = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(intIndex, False)
            Next
        End If

    End Sub
    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Cursor = Cursors.WaitCursor
        ReadLogToDataTable()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Starts a fresh table on each call, so rows from an earlier Show are dropped. If nothing is
    ''' checked, no new table is bound and the grid keeps showing the previous result.
    ''' </summary>
    Private Sub ReadLogToDataTable()
        ' populate data columns
        m_DataTableLog = New DataTable("LogTable")

        With m_DataTableLog.Columns
            .AddRange(New DataColumn() {New DataColumn("Level", GetType(String)), New DataColumn("Date", GetType(String)), New DataColumn("Time", GetType(String)), New DataColumn("Description", GetType(String)), _
            New DataColumn("Category", GetType(String)), New DataColumn("User", GetType(String))})
        End With

        For intCheck As Integer = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(intCheck) Then
                ' Reverses the dashed display format from GetAllLogFile to get the file name back,
                ' for example `ABCD-EF-GH` becomes `ABCDEFGH.pcr`.
                Dim strFileName As String = CheckedListBox1.Items(intCheck).ToString & ".pcr"
                strFileName = strFileName.Replace("-", "")
                ' Any failure while reading or splitting one file is reported and skipped, and the
                ' loop goes on with the next checked file. Rows already added from the failing
                ' file stay in the table.
                Try
                    AddEventLog(m_PathEventLog & "\" & strFileName)
                Catch ex As Exception
                    Dim strMsg As String = "Unrecognized event log file format ' " & m_PathEventLog & "\" & strFileName & "' "
                    ShowMessageBox(strMsg, "Warning", IconInformation.Critical, MessageButtons.OK, True, False)
                End Try

            End If
        Next

    End Sub
    ''' <summary>
    ''' Appends one row per log line to `m_DataTableLog`, which ReadLogToDataTable must have created
    ''' first. It then binds the grid and sets up the columns again, so with several checked files
    ''' this setup runs once per file.
    ''' </summary>
    Private Sub AddEventLog(ByVal LogPathFileName As String)

        Dim strLogText As String = My.Computer.FileSystem.ReadAllText(LogPathFileName)
        ' Lines are split on carriage return alone. Fields within a line are split on tab.
        Dim aryLines As String() = strLogText.Split(vbCr)

        For intLine As Integer = 0 To aryLines.Length - 1
            Dim Outputs As String() = aryLines(intLine).Split(vbTab)
            ' Lines whose first field is blank, such as a trailing empty line, are skipped. A line
            ' with fewer than six tab-separated fields throws on the index, and the caller's Catch
            ' handles it.
            If Outputs(0).Trim.Length > 0 Then
                ' The first five fields go through GetLogValue, which drops a final character. The
                ' sixth field, User, is only passed through RmDeCrypt and trimmed.
                m_DataTableLog.Rows.Add(GetLogValue(Outputs(0)), GetLogValue(Outputs(1)), GetLogValue(Outputs(2)), GetLogValue(Outputs(3)), GetLogValue(Outputs(4)), _
                                        RmDeCrypt(Outputs(5)).Trim)
            End If
        Next

        GridControl1.DataSource = m_DataTableLog

        Dim repositoryItem1 As RepositoryItemImageComboBox = New RepositoryItemImageComboBox

        ' Maps the Level text values "Completed", "Error", "Information" and "Warning" to short
        ' captions and to images at positions 12, 11, 9 and 10 in `ImageList1`.
        With repositoryItem1
            .SmallImages = ImageList1
            .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Completed", "[OK]", 12))
            .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Error", "[Error]", 11))
            .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Information", "[Info]", 9))
            .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Warning", "[Warning]", 10))
        End With

        GridView1.Columns("Level").ColumnEdit = repositoryItem1

        ' Level, Date and Time get fixed widths that the user cannot resize. The other three
        ' columns are sized to fit their content.
        With GridView1
            .Columns("Level").OptionsColumn.FixedWidth = True
            .Columns("Level").Width = 85
            .Columns("Level").OptionsColumn.AllowSize = False

            .Columns("Date").OptionsColumn.FixedWidth = True
            .Columns("Date").Width = 65
            .Columns("Date").OptionsColumn.AllowSize = False
            .Columns("Time").OptionsColumn.FixedWidth = True

            .Columns("Time").Width = 70
            .Columns("Time").OptionsColumn.AllowSize = False

            .Columns("Description").BestFit()
            .Columns("Category").BestFit()
            .Columns("User").BestFit()
            .OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.False
            .OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
        End With

    End Sub
    ''' <summary>
    ''' Returns the RmDeCrypt result with its last character removed, so a result of `abcX` becomes
    ''' `abc`. An empty result makes Substring throw with a length of -1.
    ''' </summary>
    Private Function GetLogValue(ByVal Value As String) As String
        Dim strResult As String = RmDeCrypt(Value)
        strResult = strResult.Substring(0, strResult.Length - 1)
        Return strResult
    End Function
    Private Sub mnuExportExcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuExportExcel.ItemClick
        ' All four export handlers share `SaveFileDialog1`, so each one resets the filter before
        ' showing the dialog. Each exports the grid's current view.
        SaveFileDialog1.Filter = "Excel files (*.xls)|*.xls"

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            Cursor = Cursors.WaitCursor
            GridControl1.ExportToXls(SaveFileDialog1.FileName)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub mnuExportHTML_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuExportHTML.ItemClick
        SaveFileDialog1.Filter = "HTML files (*.htm)|*.htm"

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            Cursor = Cursors.WaitCursor
            GridControl1.ExportToHtml(SaveFileDialog1.FileName)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub mnuExportPDF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuExportPDF.ItemClick
        SaveFileDialog1.Filter = "PDF files (*.pdf)|*.pdf"

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            Cursor = Cursors.WaitCursor
            GridControl1.ExportToPdf(SaveFileDialog1.FileName)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub mnuExportText_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuExportText.ItemClick
        SaveFileDialog1.Filter = "Text files (*.txt)|*.txt"

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            Cursor = Cursors.WaitCursor
            GridControl1.ExportToText(SaveFileDialog1.FileName)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub mnuFilterPanel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuFilterPanel.ItemClick
        ' Any mode other than ShowAlways switches the filter panel to ShowAlways, and ShowAlways
        ' switches it to Never.
        If GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.ShowAlways Then
            GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Else
            GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.ShowAlways
        End If
    End Sub

    Private Sub mnuFilterRow_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuFilterRow.ItemClick

        GridView1.OptionsView.ShowAutoFilterRow = Not GridView1.OptionsView.ShowAutoFilterRow
    End Sub

    Private Sub btnDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDelete.ItemClick

        ' Runs only when at least one entry is checked and the user answers Yes; the dialog
        ' defaults to No.
        If CheckedListBox1.CheckedItems.Count > 0 Then
            If MessageBox.Show("Do you want to delete select(s) log ?", "Warning", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                For intCheck As Integer = 0 To CheckedListBox1.Items.Count - 1
                    If CheckedListBox1.GetItemChecked(intCheck) Then
                        Dim strFileName As String = CheckedListBox1.Items(intCheck).ToString & ".pcr"
                        strFileName = strFileName.Replace("-", "")
                        ' Each delete attempt, whether it succeeds or fails, is written to a log
                        ' in the same folder through LogManager. A failure does not stop the loop
                        ' over the other checked entries.
                        Try
                            My.Computer.FileSystem.DeleteFile(m_PathEventLog & "\" & strFileName)
                            Using _LogManager As New LogManager(m_PathEventLog)
                                _LogManager.WriteLog(LogManager.LogLevel.CompleteProcess, "Delete log file " & CheckedListBox1.Items(intCheck).ToString & " completed.", "Event Viewer", "Manual")
                            End Using
                        Catch ex As Exception
                            Using _LogManager As New LogManager(m_PathEventLog)
                                _LogManager.WriteLog(LogManager.LogLevel.ErrorProcess, "Can't Delete log file " & CheckedListBox1.Items(intCheck).ToString & " " & ex.Message, "Event Viewer", "Manual")
                            End Using
                        End Try
                    End If
                Next
                ' Drops the loaded rows and the grid binding, then clears and reloads the list
                ' from disk so it shows only files that still exist.
                m_DataTableLog = Nothing
                GridControl1.DataSource = Nothing
                GridControl1.Refresh()

                CheckedListBox1.Items.Clear()
                GetAllLogFile()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Grid lines are shown only while cell merging is on, and hidden again when it is turned off,
    ''' which matches the hidden lines that AddEventLog sets.
    ''' </summary>
    Private Sub btnShowCallMerg_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowCallMerg.CheckedChanged
        GridView1.OptionsView.AllowCellMerge = btnShowCallMerg.Checked
        If Not GridView1.OptionsView.AllowCellMerge Then
            GridView1.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.False
            GridView1.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
        Else
            GridView1.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.True
            GridView1.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.True
        End If
    End Sub
    Private Sub btnCollapse_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCollapse.ItemClick
        GridView1.CollapseAllGroups()
    End Sub
    Private Sub btnExpand_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExpand.ItemClick
        GridView1.ExpandAllGroups()
    End Sub
    Private Sub btnClose_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnClose.ItemClick
        Close()
    End Sub
End Class
