' Shows a user's registry values under one HKEY_CURRENT_USER subkey in editable grids and writes
' them back. The constructor filters the supplied entries and records the saved skin, then the
' Load handler splits them into a plain grid and a masked grid using the comma-separated
' ColumnsHide and ColumnsSecure lists. Both properties and listOfRegCombo must be set before the
' form loads, because Load and ShowingEditor read them. Saving writes string-kind values back,
' with secure values passed through RmEnCrypt. When the skin tab is shown, the chosen skin is also
' saved. The form draws its header on Aero glass when available and otherwise on a white panel.
Imports System.ComponentModel
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports Microsoft.Win32

Friend Class frmRegSetting

#Region "Table Setting"

    ''' <summary>
    ''' Entries kept by the constructor; Load splits them into the two lists below and the save
    ''' handler writes only those two lists.
    ''' </summary>
    Private ListOfRegisterEntry As New List(Of RegisterEntry)
    Private ListOfRegisterEntryOnlyPassword As New List(Of RegisterEntry)
    Private ListOfRegisterEntryWithOutPassword As New List(Of RegisterEntry)

    Private m_showSkin As Boolean
    Private m_strRegKey As String
    Private m_strSelectSkin As String
    Public listOfRegCombo As New List(Of RegCombo)

    Public Property ColumnsSecure As String = ""
    Public Property ColumnsHide As String = ""

#End Region

#Region "Glass Support"

    Private m_glassMargins As DWM.Win32_API.MARGINS
    Private m_SupportAero As Boolean

    ''' <summary>
    ''' When glass is unavailable, the plain header controls are shown on white instead, so the
    ''' title stays visible without Form_Paint drawing it.
    ''' </summary>
    Private Sub LoadAeroGlass()
        If SupportAero() Then
            Me.m_SupportAero = True
            Me.m_glassMargins = New DWM.Win32_API.MARGINS(0, Me.picGlassArea.Height, 0, 0)
            EnableAero(Me.Handle, Me.m_glassMargins)
        Else
            Me.m_SupportAero = False
            Me.lblTextOnGlass.BackColor = Color.White
            Me.picGlassIcon.BackColor = Color.White
            Me.lblTextOnGlass.Visible = True
            Me.picGlassArea.Visible = True
            Me.lblLine.Visible = True
        End If
    End Sub

    Private Sub Form_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Text is drawn here only on glass, because the non-glass path makes lblTextOnGlass
        ' visible to show the same text itself.
        If Me.m_SupportAero Then
            PaintForm(Me.Handle, Me.lblTextOnGlass.Text, Me.lblTextOnGlass.Font, _
                    Me.lblTextOnGlass.Bounds, 10, picGlassArea.ClientRectangle, e)
        End If
    End Sub

    Protected Overrides Sub WndProc(ByRef msg As Message)
        MyBase.WndProc(msg)
        ' m_glassMargins is still its default value when LoadAeroGlass took the non-glass path or
        ' was never called.
        Form_WndProc(msg, Me, m_glassMargins)
    End Sub

#End Region

    Public Sub New(ListOfRegisterEntry As List(Of RegisterEntry), ByVal RegisterKey As String,
                      Optional ShowSkinCombo As Boolean = False)
        ' These DevExpress settings are application-wide and are set before InitializeComponent
        ' runs.
        DevExpress.XtraEditors.WindowsFormsSettings.AllowRoundedWindowCorners = DefaultBoolean.[True]
        DevExpress.XtraEditors.WindowsFormsSettings.ScrollUIMode = ScrollUIMode.Fluent
        DevExpress.XtraEditors.WindowsFormsSettings.FormThickBorder = True
        DevExpress.XtraEditors.WindowsFormsSettings.ThickBorderWidth = 5
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        '       Determine form paint method according to Windows 7/Vista Theme Support
        If ShowSkinCombo Then
            DevExpress.Skins.SkinManager.EnableFormSkins()
            Me.m_SupportAero = False
            Me.lblTextOnGlass.BackColor = Color.White
            Me.picGlassIcon.BackColor = Color.White
            Me.lblTextOnGlass.Visible = True
            Me.picGlassArea.Visible = True
            Me.lblLine.Visible = True
        Else
            LoadAeroGlass()
            DevExpress.Skins.SkinManager.DisableFormSkins()
        End If

        m_strRegKey = RegisterKey
        m_showSkin = ShowSkinCombo

        tabSkin.PageVisible = m_showSkin
        For Each RegisterEntry As RegisterEntry In ListOfRegisterEntry
            ' CreateDate is always dropped, so it is never shown or saved. Skin is taken out of
            ' the grid only when the skin tab is shown, where its value preselects the list
            ' instead.
            If Not RegisterEntry.Name.ToLower = "createdate" Then
                If m_showSkin Then
                    If Not RegisterEntry.Name.ToLower = "skin" Then
                        Me.ListOfRegisterEntry.Add(RegisterEntry)
                    Else
                        m_strSelectSkin = RegisterEntry.Value
                    End If
                Else
                    Me.ListOfRegisterEntry.Add(RegisterEntry)
                End If
            End If
        Next
    End Sub

    Private Sub frmRegSetting_Load(sender As Object, e As EventArgs) Handles Me.Load
        ShowWaitingScreen()
        Dim checkColumnHide = ColumnsHide.Split(",")
        Dim checkColumnSecure = ColumnsSecure.Split(",")
        ' Seperate Normal Content | Password Content

        For Each RegisterEntry In ListOfRegisterEntry
            ' Matching is case-insensitive, so with ColumnsHide "temp,Path" an entry named "PATH"
            ' counts 1 and is left out of both grids.
            Dim IsHideColumn = checkColumnHide.Where(Function(c) c.ToLower = RegisterEntry.Name.ToLower).Count

            If IsHideColumn = 0 Then
                ' An entry named "Password" with ColumnsSecure "pwd,password" counts 1 and goes to
                ' the masked grid. Otherwise it joins the plain grid.
                Dim IsSecure = checkColumnSecure.Where(Function(c) c.ToLower = RegisterEntry.Name.ToLower).Count
                If IsSecure = 0 Then
                    Me.ListOfRegisterEntryWithOutPassword.Add(RegisterEntry)
                Else
                    Me.ListOfRegisterEntryOnlyPassword.Add(RegisterEntry)
                End If
            End If
        Next

        GridControl1.DataSource = ListOfRegisterEntryWithOutPassword
        GridView1.Columns("Type").Visible = False
        GridView1.Columns("Name").OptionsColumn.AllowEdit = False
        GridView1.Columns("Name").Width = 180

        ' The secure tab appears only when ColumnsSecure is non-empty, and the save handler uses
        ' the same test before writing secure values.
        If ColumnsSecure.Length > 0 Then
            GridControl2.DataSource = ListOfRegisterEntryOnlyPassword
            GridView2.Columns("Type").Visible = False
            GridView2.Columns("Name").OptionsColumn.AllowEdit = False
            GridView2.Columns("Name").Width = 30

            ' The editor masks values with '*' in the grid only. The stored text in the entry is
            ' unchanged.
            Dim RepositoryItemTextEdit As New RepositoryItemTextEdit()
            RepositoryItemTextEdit.PasswordChar = "*"
            GridView2.Columns("Value").ColumnEdit = RepositoryItemTextEdit
            tabSecure.PageVisible = True
        Else
            tabSecure.PageVisible = False
        End If

        If m_showSkin Then
            ListBoxControl1.Items.Clear()

            Dim strListOfSkin As New List(Of String)
            Dim Container As SkinContainerCollection = SkinManager.Default.Skins
            For Each skinEntry As SkinContainer In Container
                Dim commonSkin As Skin = skinEntry.CommonSkin()
                Dim skinName As String = skinEntry.SkinName
                strListOfSkin.Add(skinName)
                For i As Integer = 0 To commonSkin.CustomSvgPalettes.Count() - 1
                    Dim paletteName As String = commonSkin.CustomSvgPalettes.Keys(i).Name
                    strListOfSkin.Add(skinName + " | " + paletteName)
                Next
            Next
            ' After sorting, a bare skin name comes before its own "Name | palette" items because
            ' it is a prefix of them.
            strListOfSkin = strListOfSkin.OrderBy(Function(m) m).ToList
            For Each str As String In strListOfSkin
                ListBoxControl1.Items.Add(str)

                ' The item is selected only on an exact, case-sensitive match with the stored Skin
                ' value. Selecting it raises SelectedIndexChanged, which applies that skin.
                If str = m_strSelectSkin Then
                    Me.ListBoxControl1.SelectedItem = m_strSelectSkin
                End If
            Next
        End If

        CloseWaitingScreen()
    End Sub

    Private Sub btnSaveClose_Click(sender As Object, e As EventArgs) Handles btnSaveClose.Click
        Try
            ' If the key is missing, OpenSubKey returns Nothing and GetValueNames throws before
            ' anything is written. The catch below then shows the warning.
            Dim regKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(m_strRegKey)
            Dim valueNames As String() = regKey.GetValueNames()
            regKey.Close()

            ' Save Normal Entry
            For Each RegisterEntry In ListOfRegisterEntryWithOutPassword
                ' Only RegistryValueKind.String entries are written. Other kinds stay as they are
                ' in the registry.
                If RegisterEntry.Type = RegistryValueKind.[String] Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & m_strRegKey, RegisterEntry.Name, RegisterEntry.Value)
                End If
            Next

            ' Save Encrypt Entry
            If ColumnsSecure.Length > 0 Then
                For Each RegisterEntry In ListOfRegisterEntryOnlyPassword
                    If RegisterEntry.Type = RegistryValueKind.[String] Then
                        Dim strPassword = RegisterEntry.Value.Trim
                        ' A trimmed value of three or more characters that ends in "=" is not
                        ' written. For example, "abc=" is skipped, while "secret" is stored as
                        ' RmEnCrypt("secret").
                        If Not (strPassword.Length >= 3 AndAlso strPassword.Substring(strPassword.Length - 1, 1) = "=") Then
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & m_strRegKey, RegisterEntry.Name, RmEnCrypt(strPassword))
                        End If
                    End If
                Next
            End If

            If m_showSkin Then
                ' ListBoxControl1.Text is the selected item's text, in the same format that Load
                ' matches against.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & m_strRegKey, "Skin", ListBoxControl1.Text)
            End If
        Catch ex As Exception
            Dim _message As String = "Can't update Registry Setting." & Environment.NewLine & ex.Message
            ShowMessageBox(_message, "Warning", IconInformation.Warning, MessageButtons.OK, True, False)
        End Try
    End Sub

    Private Sub ListBoxControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxControl1.SelectedIndexChanged
        ' The skin is applied as soon as the selection changes, before anything is saved.
        ChangeDevExpressSkin(ListBoxControl1.Text)
    End Sub

    Private Sub GridView1_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        ' The editor is chosen per focused row. The first RegCombo whose RegKey equals the row's
        ' Name installs a read-only combo and returns, and rows with no match get the default
        ' editor back.
        For Each RegCombo As RegCombo In listOfRegCombo
            If RegCombo.RegKey = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "Name") Then
                Dim RepositoryItemComboBox As New RepositoryItemComboBox()
                ' Typing is disabled so the value can only be one of the listed choices.
                RepositoryItemComboBox.TextEditStyle = TextEditStyles.DisableTextEditor

                For i As Short = 0 To RegCombo.Combo.Count - 1
                    RepositoryItemComboBox.Items.Add(RegCombo.Combo(i))
                Next

                Me.GridView1.Columns("Value").ColumnEdit = RepositoryItemComboBox
                Return
            Else
                Me.GridView1.Columns("Value").ColumnEdit = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' The glass icon closes the form without saving.
    ''' </summary>
    Private Sub picGlassIcon_Click(sender As Object, e As EventArgs) Handles picGlassIcon.Click
        Me.Close()
    End Sub

End Class
