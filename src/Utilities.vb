Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Functions shared by the library's classes and forms.
''' </summary>
Public Module Utilities

    Public Enum IconInformation
        Critical = MessageBoxIcon.Error
        Warning = MessageBoxIcon.Warning
    End Enum

    Public Enum MessageButtons
        OK = MessageBoxButtons.OK
    End Enum

    Private m_WaitingScreen As Form

    ''' <summary>
    ''' RijndaelManaged with the library's own key.
    ''' </summary>
    Private Function CreateRijndael() As RijndaelManaged
        Dim key As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes("PosUtilities.RijndaelManaged"))
        Return New RijndaelManaged With {.Key = key, .IV = key.Take(16).ToArray()}
    End Function

    ''' <summary>
    ''' เข้ารหัสข้อความ ผลลัพธ์เป็น Base64 จึงไม่มี Tab, CR หรือ LF
    ''' The output always ends in "=", since the settings dialog keeps a secret ending in "=" as
    ''' already encrypted: Base64 without padding (a ciphertext length divisible by 3) gets one "="
    ''' more, which RmDeCrypt drops.
    ''' </summary>
    Public Function RmEnCrypt(ByVal Text As String) As String
        Using rijndael As RijndaelManaged = CreateRijndael(), encryptor As ICryptoTransform = rijndael.CreateEncryptor()
            Dim data As Byte() = Encoding.UTF8.GetBytes(Text)
            Dim ret As String = Convert.ToBase64String(encryptor.TransformFinalBlock(data, 0, data.Length))
            Return If(ret.EndsWith("="), ret, ret & "=")
        End Using
    End Function

    ''' <summary>
    ''' ถอดรหัสข้อความที่เข้ารหัสด้วย RmEnCrypt
    ''' </summary>
    Public Function RmDeCrypt(ByVal Text As String) As String
        Using rijndael As RijndaelManaged = CreateRijndael(), decryptor As ICryptoTransform = rijndael.CreateDecryptor()
            Text = Text.Trim()
            Dim data As Byte() = Convert.FromBase64String(If(Text.Length Mod 4 = 1, Text.Remove(Text.Length - 1), Text))
            Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    ''' <summary>
    ''' วันที่วันนี้แบบ YYYYMMDD เช่น 20120102
    ''' </summary>
    Public Function GetNowYYYYMMDD() As String
        Return Date.Now.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' IPv4 addresses ของเครื่องนี้
    ''' </summary>
    Public Function GetIPAddress() As ArrayList
        Dim ret As New ArrayList
        For Each address As Net.IPAddress In Net.Dns.GetHostAddresses(Net.Dns.GetHostName())
            If address.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                ret.Add(address.ToString())
            End If
        Next
        Return ret
    End Function

    ''' <param name="TopMost">shows the box on the active desktop, above other windows</param>
    ''' <param name="ShowHelp">adds a Help button</param>
    Public Function ShowMessageBox(ByVal Message As String, ByVal Caption As String, ByVal Icon As IconInformation,
                                   ByVal Buttons As MessageButtons, ByVal TopMost As Boolean, ByVal ShowHelp As Boolean) As DialogResult
        Dim options As MessageBoxOptions = If(TopMost, MessageBoxOptions.DefaultDesktopOnly, 0)
        Return MessageBox.Show(Message, Caption, CType(Buttons, MessageBoxButtons), CType(Icon, MessageBoxIcon), MessageBoxDefaultButton.Button1, options, ShowHelp)
    End Function

    Public Sub ShowWaitingScreen()
        CloseWaitingScreen()
        m_WaitingScreen = New Form With {.Text = "Please wait", .FormBorderStyle = FormBorderStyle.FixedToolWindow, .ControlBox = False,
                                         .StartPosition = FormStartPosition.CenterScreen, .Size = New Size(260, 90), .ShowInTaskbar = False}
        m_WaitingScreen.Controls.Add(New Label With {.Text = "Loading, please wait...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        m_WaitingScreen.Show()
        m_WaitingScreen.Refresh()
    End Sub

    Public Sub CloseWaitingScreen()
        If m_WaitingScreen IsNot Nothing Then
            m_WaitingScreen.Close()
            m_WaitingScreen = Nothing
        End If
    End Sub

    ''' <param name="SkinName">"Skin" or "Skin | Palette"</param>
    Public Sub ChangeDevExpressSkin(ByVal SkinName As String)
        Dim parts As String() = SkinName.Split(New String() {" | "}, StringSplitOptions.None)
        If parts.Length > 1 Then
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(parts(0), parts(1))
        Else
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(parts(0))
        End If
    End Sub

    ''' <summary>
    ''' แก้ไขค่าใน Registry ของ Key ใต้ HKEY_CURRENT_USER ผ่านหน้าจอ Application Settings
    ''' </summary>
    ''' <param name="RegisterKey">path ใต้ HKEY_CURRENT_USER เช่น Software\MyPos</param>
    ''' <param name="ColumnsSecure">ชื่อค่าที่เข้ารหัส คั่นด้วย ,</param>
    ''' <param name="ColumnsHide">ชื่อค่าที่ไม่แสดง คั่นด้วย ,</param>
    Public Function ShowRegSetting(ByVal RegisterKey As String, Optional ByVal ShowSkinCombo As Boolean = False,
                                   Optional ByVal ColumnsSecure As String = "", Optional ByVal ColumnsHide As String = "",
                                   Optional ByVal ListOfRegCombo As List(Of RegCombo) = Nothing) As DialogResult
        Dim entries As New List(Of RegisterEntry)
        Using key As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegisterKey)
            If key IsNot Nothing Then
                For Each name As String In key.GetValueNames()
                    entries.Add(New RegisterEntry With {.Name = name, .Value = Convert.ToString(key.GetValue(name)), .Type = key.GetValueKind(name)})
                Next
            End If
        End Using
        Using frm As New frmRegSetting(entries, RegisterKey, ShowSkinCombo)
            frm.ColumnsSecure = ColumnsSecure
            frm.ColumnsHide = ColumnsHide
            If ListOfRegCombo IsNot Nothing Then frm.listOfRegCombo = ListOfRegCombo
            Return frm.ShowDialog()
        End Using
    End Function

End Module

''' <summary>
''' ค่าหนึ่งค่าใน Registry Key สำหรับ bind กับ Grid
''' </summary>
Public Class RegisterEntry
    Public Property Name As String
    Public Property Value As String
    Public Property Type As Microsoft.Win32.RegistryValueKind
End Class

''' <summary>
''' ตัวเลือกของค่า RegKey ที่แก้ไขด้วย Combo
''' </summary>
Public Class RegCombo
    Public Property RegKey As String
    Public Property Combo As New List(Of String)
End Class

''' <summary>
''' Panel รอบ Grid และรายการ Skin เว้นขอบ 17 pixel
''' </summary>
Public Class UserRoundedSkinPanel
    Inherits DevExpress.XtraEditors.RoundedSkinPanel

    Public Sub New()
        Padding = New Padding(17)
    End Sub
End Class
