' Stand-in for the DevExpress WinForms suite: the grid is a DataGridView, with plain exports of
' what it shows. There is no grouping or filtering engine; those options only keep their state.
Imports System.IO
Imports System.Text
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid
    Public Class NavigatorButton
        Public Property Visible As Boolean = True
    End Class

    Public Class NavigatorButtons
        Public ReadOnly Property Append As New NavigatorButton
        Public ReadOnly Property Remove As New NavigatorButton
    End Class

    Public Class ControlNavigator
        Public ReadOnly Property Buttons As New NavigatorButtons
    End Class

    Public Class GridControl
        Inherits Panel
        Implements ISupportInitialize
        Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .BackgroundColor = SystemColors.Window}
        Private m_mainView As BaseView
        Public ReadOnly Property EmbeddedNavigator As New ControlNavigator
        ''' <summary>
        ''' In this stub no navigator is ever shown, unlike DevExpress, which shows record
        ''' navigation buttons under the grid when this is True. The Visible flags of the navigator
        ''' buttons change nothing.
        ''' </summary>
        Public Property UseEmbeddedNavigator As Boolean
        Public ReadOnly Property ViewCollection As New List(Of BaseView)

        Public Sub New()
            ' Its own binding context, so that it binds while its tab page is hidden too.
            Grid.BindingContext = New BindingContext()
            Controls.Add(Grid)
        End Sub

        Public Property MainView As BaseView
            Get
                Return m_mainView
            End Get
            Set(value As BaseView)
                m_mainView = value
                If value.GridControl IsNot Me Then value.GridControl = Me
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return Grid.DataSource
            End Get
            Set(value As Object)
                Grid.DataSource = value
                m_mainView?.ApplyOptions()
            End Set
        End Property

        ''' <summary>The header line, then every row, as the visible columns show them.</summary>
        Private Function ShownRows() As List(Of String())
            Dim columns = Grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim rows As New List(Of String()) From {columns.Select(Function(c) c.HeaderText).ToArray()}
            For Each row As DataGridViewRow In Grid.Rows
                rows.Add(columns.Select(Function(c) m_mainView.DisplayText(c.Index, row.Cells(c.Index).Value)).ToArray())
            Next
            Return rows
        End Function

        Public Sub ExportToText(filePath As String)
            File.WriteAllLines(filePath, ShownRows().Select(Function(cells) String.Join(vbTab, cells)), Encoding.UTF8)
        End Sub

        Public Sub ExportToHtml(filePath As String)
            Dim html As New StringBuilder("<html><head><meta charset=""utf-8""></head><body><table border=""1"">" & vbCrLf)
            Dim tag = "th"
            For Each cells In ShownRows()
                html.Append("<tr>")
                For Each cell In cells
                    html.AppendFormat("<{0}>{1}</{0}>", tag, Net.WebUtility.HtmlEncode(cell))
                Next
                html.Append("</tr>" & vbCrLf)
                tag = "td"
            Next
            File.WriteAllText(filePath, html.Append("</table></body></html>").ToString(), Encoding.UTF8)
        End Sub

        Public Sub ExportToXls(filePath As String)
            Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook()
            Dim sheet = book.CreateSheet("Sheet1")
            Dim rows = ShownRows()
            For i = 0 To rows.Count - 1
                Dim sheetRow = sheet.CreateRow(i)
                For j = 0 To rows(i).Length - 1
                    sheetRow.CreateCell(j).SetCellValue(rows(i)(j))
                Next
            Next
            Using stream = File.Create(filePath)
                book.Write(stream)
            End Using
        End Sub

        ''' <summary>A4 pages of 60 lines in Helvetica; characters outside Latin-1 print as "?".</summary>
        Public Sub ExportToPdf(filePath As String)
            Dim lines = ShownRows().Select(Function(cells) String.Join("    ", cells)).ToList()
            Dim objects As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"}
            Dim kids As New List(Of String)
            For first = 0 To lines.Count - 1 Step 60
                Dim content As New StringBuilder("BT /F1 9 Tf 12 TL 36 810 Td")
                For Each line In lines.Skip(first).Take(60)
                    content.Append(" (" & line.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") '")
                Next
                content.Append(" ET")
                kids.Add((objects.Count + 1) & " 0 R")
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (objects.Count + 2) & " 0 R >>")
                objects.Add("<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content.ToString() & vbLf & "endstream")
            Next
            objects(1) = "<< /Type /Pages /Kids [" & String.Join(" ", kids) & "] /Count " & kids.Count & " >>"
            Dim latin1 = Encoding.GetEncoding(28591)
            Using stream = File.Create(filePath)
                Dim write = Sub(text As String)
                                Dim bytes = latin1.GetBytes(text)
                                stream.Write(bytes, 0, bytes.Length)
                            End Sub
                write("%PDF-1.4" & vbLf)
                Dim offsets As New List(Of Long)
                For i = 0 To objects.Count - 1
                    offsets.Add(stream.Position)
                    write((i + 1) & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
                Next
                Dim xref = stream.Position
                write("xref" & vbLf & "0 " & (objects.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each offset In offsets
                    write(offset.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                write("trailer" & vbLf & "<< /Size " & (objects.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            End Using
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class OptionsColumn
        Private ReadOnly m_column As GridColumn
        Private m_allowEdit As Boolean = True
        Private m_allowSize As Boolean = True
        ''' <summary>
        ''' In this stub this is only stored, and no other code reads it.
        ''' </summary>
        Public Property FixedWidth As Boolean

        Friend Sub New(column As GridColumn)
            m_column = column
        End Sub

        Public Property AllowEdit As Boolean
            Get
                Return m_allowEdit
            End Get
            Set(value As Boolean)
                m_allowEdit = value
                m_column.Apply()
            End Set
        End Property

        Public Property AllowSize As Boolean
            Get
                Return m_allowSize
            End Get
            Set(value As Boolean)
                m_allowSize = value
                m_column.Apply()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The settings of the grid column with this field name; they are applied again whenever binding
    ''' creates the column anew.
    ''' </summary>
    Public Class GridColumn
        Private ReadOnly m_grid As DataGridView
        Private ReadOnly m_fieldName As String
        Private m_columnEdit As RepositoryItem
        Private m_visible As Boolean = True
        Private m_width As Integer = -1
        Public ReadOnly Property OptionsColumn As OptionsColumn

        Friend Sub New(grid As DataGridView, fieldName As String)
            m_grid = grid
            m_fieldName = fieldName
            OptionsColumn = New OptionsColumn(Me)
        End Sub

        Friend Sub Apply()
            Dim column = m_grid.Columns(m_fieldName)
            If column Is Nothing Then Return
            column.Visible = m_visible
            If m_width >= 0 Then column.Width = m_width
            column.ReadOnly = Not OptionsColumn.AllowEdit
            column.Resizable = If(OptionsColumn.AllowSize, DataGridViewTriState.True, DataGridViewTriState.False)
            m_grid.InvalidateColumn(column.Index)
        End Sub

        Public Property ColumnEdit As RepositoryItem
            Get
                Return m_columnEdit
            End Get
            Set(value As RepositoryItem)
                m_columnEdit = value
                Apply()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(value As Boolean)
                m_visible = value
                Apply()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_grid.Columns(m_fieldName).Width
            End Get
            Set(value As Integer)
                m_width = value
                Apply()
            End Set
        End Property

        Public Sub BestFit()
            m_grid.AutoResizeColumn(m_grid.Columns(m_fieldName).Index, DataGridViewAutoSizeColumnMode.AllCells)
            m_width = m_grid.Columns(m_fieldName).Width
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Enum ShowFilterPanelMode
        [Default]
        ShowAlways
        Never
    End Enum

    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String
        Public MustOverride Property GridControl As GridControl
        Friend MustOverride Sub ApplyOptions()
        Friend MustOverride Function DisplayText(columnIndex As Integer, value As Object) As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridViewAppearances
        ''' <summary>
        ''' In this stub no code reads this appearance, so the focused row keeps the DataGridView's
        ''' own colours.
        ''' </summary>
        Public ReadOnly Property FocusedRow As New AppearanceObject
    End Class

    Public Class GridOptionsBehavior
        Friend View As GridView
        Private m_editable As Boolean = True

        Public Property Editable As Boolean
            Get
                Return m_editable
            End Get
            Set(value As Boolean)
                m_editable = value
                View.ApplyOptions()
            End Set
        End Property
    End Class

    Public Class GridOptionsSelection
        ''' <summary>
        ''' In this stub both flags are only stored, unlike DevExpress, where they control how the
        ''' focused cell and the selection without focus are drawn.
        ''' </summary>
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceHideSelection As Boolean = True
    End Class

    Public Class GridOptionsView
        Friend View As GridView
        Private m_showHorizontalLines As DefaultBoolean = DefaultBoolean.Default
        Private m_showVerticalLines As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowFilterPanelMode As ShowFilterPanelMode
        Public Property ShowAutoFilterRow As Boolean
        ''' <summary>
        ''' In this stub equal adjacent cells are never merged, whatever this is set to.
        ''' </summary>
        Public Property AllowCellMerge As Boolean

        Public Property ShowHorizontalLines As DefaultBoolean
            Get
                Return m_showHorizontalLines
            End Get
            Set(value As DefaultBoolean)
                m_showHorizontalLines = value
                View.ApplyOptions()
            End Set
        End Property

        Public Property ShowVerticalLines As DefaultBoolean
            Get
                Return m_showVerticalLines
            End Get
            Set(value As DefaultBoolean)
                m_showVerticalLines = value
                View.ApplyOptions()
            End Set
        End Property
    End Class

    Public Class GridView
        Inherits BaseView
        Private m_gridControl As GridControl
        Private ReadOnly m_columns As New Dictionary(Of String, Columns.GridColumn)
        Public ReadOnly Property Appearance As New GridViewAppearances
        Public Property BorderStyle As BorderStyles
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior With {.View = Me}
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection
        Public ReadOnly Property OptionsView As New GridOptionsView With {.View = Me}
        ''' <summary>Raised before a cell's editor opens; the handler may change the column's ColumnEdit.</summary>
        Public Event ShowingEditor As CancelEventHandler

        Public Overrides Property GridControl As GridControl
            Get
                Return m_gridControl
            End Get
            Set(value As GridControl)
                m_gridControl = value
                If value.MainView IsNot Me Then value.MainView = Me
                AddHandler value.Grid.CellPainting, AddressOf Grid_CellPainting
                AddHandler value.Grid.CellBeginEdit, AddressOf Grid_CellBeginEdit
                AddHandler value.Grid.EditingControlShowing, AddressOf Grid_EditingControlShowing
                AddHandler value.Grid.ColumnAdded, Sub(sender, e) ColumnAt(e.Column.Index).Apply()
                ApplyOptions()
            End Set
        End Property

        Private ReadOnly Property Grid As DataGridView
            Get
                Return m_gridControl.Grid
            End Get
        End Property

        Public ReadOnly Property Columns(fieldName As String) As Columns.GridColumn
            Get
                If Not m_columns.ContainsKey(fieldName) Then m_columns(fieldName) = New Columns.GridColumn(Grid, fieldName)
                Return m_columns(fieldName)
            End Get
        End Property

        Private Function ColumnAt(index As Integer) As Columns.GridColumn
            Return Columns(Grid.Columns(index).Name)
        End Function

        Public ReadOnly Property FocusedRowHandle As Integer
            Get
                Return If(Grid.CurrentCell Is Nothing, -1, Grid.CurrentCell.RowIndex)
            End Get
        End Property

        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            If rowHandle < 0 Then Return Nothing
            Return Grid.Rows(rowHandle).Cells(fieldName).Value
        End Function

        ''' <summary>
        ''' Both methods have empty bodies in this stub, unlike DevExpress, where they collapse or
        ''' expand every group row.
        ''' </summary>
        Public Sub CollapseAllGroups()
        End Sub

        Public Sub ExpandAllGroups()
        End Sub

        Friend Overrides Sub ApplyOptions()
            If m_gridControl Is Nothing Then Return
            If Grid.ReadOnly = OptionsBehavior.Editable Then Grid.ReadOnly = Not OptionsBehavior.Editable
            Dim horizontal = OptionsView.ShowHorizontalLines <> DefaultBoolean.False
            Dim vertical = OptionsView.ShowVerticalLines <> DefaultBoolean.False
            Grid.CellBorderStyle = If(horizontal AndAlso vertical, DataGridViewCellBorderStyle.Single,
                If(horizontal, DataGridViewCellBorderStyle.SingleHorizontal,
                If(vertical, DataGridViewCellBorderStyle.SingleVertical, DataGridViewCellBorderStyle.None)))
        End Sub

        ''' <summary>A cell's text as its column's ColumnEdit shows it.</summary>
        Friend Overrides Function DisplayText(columnIndex As Integer, value As Object) As String
            Dim edit = ColumnAt(columnIndex).ColumnEdit
            Dim item = ImageComboItem(edit, value)
            If item IsNot Nothing Then Return item.Description
            Dim text = Convert.ToString(value)
            Dim textEdit = TryCast(edit, RepositoryItemTextEdit)
            If textEdit IsNot Nothing AndAlso textEdit.PasswordChar <> ChrW(0) Then Return New String(textEdit.PasswordChar, text.Length)
            Return text
        End Function

        ''' <summary>The item of an image combo box ColumnEdit whose Value is the cell's value.</summary>
        Private Shared Function ImageComboItem(edit As RepositoryItem, value As Object) As ImageComboBoxItem
            Return TryCast(edit, RepositoryItemImageComboBox)?.Items.FirstOrDefault(Function(i) Equals(i.Value, value))
        End Function

        Private Sub Grid_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim edit = ColumnAt(e.ColumnIndex).ColumnEdit
            If Not (TypeOf edit Is RepositoryItemImageComboBox OrElse TypeOf edit Is RepositoryItemTextEdit) Then Return
            e.Paint(e.ClipBounds, e.PaintParts And Not DataGridViewPaintParts.ContentForeground)
            Dim bounds = e.CellBounds
            Dim item = ImageComboItem(edit, e.Value)
            Dim images = TryCast(TryCast(edit, RepositoryItemImageComboBox)?.SmallImages, ImageList)
            If item IsNot Nothing AndAlso images IsNot Nothing AndAlso item.ImageIndex < images.Images.Count Then
                e.Graphics.DrawImage(images.Images(item.ImageIndex), bounds.Left + 2, bounds.Top + (bounds.Height - images.ImageSize.Height) \ 2)
                bounds = New Rectangle(bounds.Left + images.ImageSize.Width + 4, bounds.Top, bounds.Width - images.ImageSize.Width - 4, bounds.Height)
            End If
            Dim selected = (e.State And DataGridViewElementStates.Selected) <> 0
            TextRenderer.DrawText(e.Graphics, DisplayText(e.ColumnIndex, e.Value), e.CellStyle.Font, bounds,
                If(selected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
            e.Handled = True
        End Sub

        ''' <summary>
        ''' Raises ShowingEditor; where the column's ColumnEdit is then a combo box, the cell is edited
        ''' through a list of its Items instead of the text editor.
        ''' </summary>
        Private Sub Grid_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
            Dim args As New CancelEventArgs
            RaiseEvent ShowingEditor(Me, args)
            Dim combo = TryCast(ColumnAt(e.ColumnIndex).ColumnEdit, RepositoryItemComboBox)
            e.Cancel = args.Cancel OrElse combo IsNot Nothing
            If args.Cancel OrElse combo Is Nothing Then Return
            Dim cell = Grid(e.ColumnIndex, e.RowIndex)
            Dim picker As New ComboBox With {.Bounds = Grid.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False),
                .DropDownStyle = If(combo.TextEditStyle = TextEditStyles.DisableTextEditor, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)}
            picker.Items.AddRange(combo.Items.ToArray())
            picker.SelectedItem = cell.Value
            Dim commit As EventHandler = Sub() cell.Value = picker.Text
            AddHandler picker.SelectedIndexChanged, commit
            AddHandler picker.TextChanged, commit
            AddHandler picker.Leave, Sub() Grid.Controls.Remove(picker)
            Grid.Controls.Add(picker)
            picker.Focus()
        End Sub

        Private Sub Grid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
            Dim textBox = TryCast(e.Control, TextBox)
            If textBox Is Nothing Then Return
            Dim textEdit = TryCast(ColumnAt(Grid.CurrentCell.ColumnIndex).ColumnEdit, RepositoryItemTextEdit)
            textBox.PasswordChar = If(textEdit Is Nothing, ChrW(0), textEdit.PasswordChar)
        End Sub
    End Class
End Namespace
