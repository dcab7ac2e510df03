''' <summary>
''' Puts a unique key under HKEY_CURRENT_USER with sample values, opens ShowRegSetting on it through
''' RunModal, and checks what the form writes back once Save and close is clicked. Each step runs on
''' a later timer tick, so a step can leave a cell in edit mode and the next step can then use the
''' editor control that appears. Grid reaches the DataGridView inside a named DevExpress
''' GridControl, and StartEdit and Edit find a row by the entry name in column 0 and edit its value
''' in column 1. Dispose deletes the whole key tree afterwards.
''' </summary>
Public Class RegSettingTests
    Implements IDisposable
    ''' <summary>
    ''' A GUID subkey keeps each test's values apart from the others.
    ''' </summary>
    Private ReadOnly m_key As String = "Software\PosUtilitiesTests\" & Guid.NewGuid().ToString("N")

    Public Sub New()
        Using key = My.Computer.Registry.CurrentUser.CreateSubKey(m_key)
            key.SetValue("ShopName", "ร้านหนึ่ง")
            key.SetValue("Printer", "EPSON")
            key.SetValue("createdate", "2020-01-01")
            key.SetValue("Skin", "Bezier | Dark")
            ' Stored encrypted so the form loads an existing secret that it must not rewrite
            ' unless it is edited.
            key.SetValue("Password", RmEnCrypt("AbLuRbVmHlLaBaFaXxUnYlJhMq9759276928dijcwai"))
            key.SetValue("Hidden", "h")
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' False means no exception when the key is already gone.
        My.Computer.Registry.CurrentUser.DeleteSubKeyTree(m_key, False)
    End Sub

    Private Function Stored(name As String) As String
        ' OpenSubKey gives Nothing for a missing key, so this is only called while the test key
        ' exists.
        Return My.Computer.Registry.CurrentUser.OpenSubKey(m_key).GetValue(name)
    End Function

    Private Shared Function Grid(name As String) As DataGridView
        Return Find(Of DevExpress.XtraGrid.GridControl)(name).Controls.OfType(Of DataGridView).First()
    End Function

    Private Shared Sub StartEdit(grid As DataGridView, entryName As String)
        ' First throws when no row carries that name, which fails the step.
        grid.CurrentCell = grid(1, grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value = entryName).Index)
        grid.BeginEdit(True)
    End Sub

    Private Shared Sub Edit(grid As DataGridView, entryName As String, text As String)
        StartEdit(grid, entryName)
        ' Text set on the editing control only reaches the cell when EndEdit commits it.
        grid.EditingControl.Text = text
        grid.EndEdit()
    End Sub

    <Fact>
    Public Sub ShowRegSetting_saves_edited_values_an_encrypted_secret_and_the_picked_skin()
        Dim combos As New List(Of RegCombo) From {New RegCombo With {.RegKey = "Printer", .Combo = New List(Of String) From {"EPSON", "STAR"}}}
        Dim result As DialogResult, general As List(Of String) = Nothing, choices As List(Of Object) = Nothing
        RunModal(Sub() result = ShowRegSetting(m_key, True, "Password", "Hidden", combos),
                 Sub()
                     general = Grid("GridControl1").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToList()
                     Edit(Grid("GridControl1"), "ShopName", "ร้านสอง")
                     ' Printer is left in edit mode so its list of choices is shown by the next
                     ' tick.
                     StartEdit(Grid("GridControl1"), "Printer")
                 End Sub,
                 Sub()
                     ' Single also checks that exactly one ComboBox was opened.
                     Dim picker = Grid("GridControl1").Controls.OfType(Of ComboBox).Single()
                     choices = picker.Items.Cast(Of Object).ToList()
                     picker.SelectedItem = "STAR"
                     ' The surrounding spaces are expected to be trimmed before the secret is
                     ' encrypted.
                     Edit(Grid("GridControl2"), "Password", " new secret ")
                     Find(Of ListBox)("ListBoxControl1").SelectedItem = "Bezier | Light"
                 End Sub,
                 Sub() Find(Of Button)("btnSaveClose").PerformClick())
        Assert.Equal(DialogResult.OK, result)
        ' Only ShopName and Printer appear in the first grid; the secret, the hidden name,
        ' createdate and Skin do not.
        Assert.Equal({"ShopName", "Printer"}, general)
        Assert.Equal({"EPSON", "STAR"}, choices)
        Assert.Equal({"ร้านสอง", "STAR", "new secret", "Bezier | Light"}, {Stored("ShopName"), Stored("Printer"), RmDeCrypt(Stored("Password")), Stored("Skin")})
        ' Choosing "Bezier | Light" sets the active palette to the part after the bar.
        Assert.Equal("Light", DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveSvgPaletteName)
    End Sub

    <Fact>
    Public Sub Save_writes_neither_hidden_names_nor_a_secret_left_as_loaded()
        RunModal(Sub() ShowRegSetting(m_key, False, "Password", "Hidden"),
                 Sub()
                     ' Values changed behind the open form; saving must leave the hidden name and
                     ' the unedited secret alone.
                     My.Computer.Registry.CurrentUser.OpenSubKey(m_key, True).SetValue("Hidden", "changed elsewhere")
                     My.Computer.Registry.CurrentUser.OpenSubKey(m_key, True).SetValue("Password", "changed elsewhere")
                 End Sub,
                 Sub() Find(Of Button)("btnSaveClose").PerformClick())
        ' Skin keeps its loaded value because no skin was picked.
        Assert.Equal({"changed elsewhere", "changed elsewhere", "Bezier | Dark"}, {Stored("Hidden"), Stored("Password"), Stored("Skin")})
    End Sub

    <Fact>
    Public Sub Save_on_a_missing_key_warns_and_writes_nothing()
        Dim missing = m_key & "\missing"
        RunModal(Sub() ShowRegSetting(missing),
                 Sub() Find(Of Button)("btnSaveClose").PerformClick(),
                 Sub() AnswerMessageBox(DialogResult.OK))
        Assert.StartsWith("Can't update Registry Setting.", Assert.Single(MessageBoxes))
        ' The failed save must not create the missing key.
        Assert.Null(My.Computer.Registry.CurrentUser.OpenSubKey(missing))
    End Sub
End Class
