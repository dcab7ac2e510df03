Imports System.Configuration
Imports System.Threading

''' <summary>
''' What a point-of-sale program does with PosUtilities, once each: the event log and its viewer, the
''' settings dialog, a LINE notification and a Winsock message to itself.
''' </summary>
Module Program
    ''' <summary>
    ''' Path under HKEY_CURRENT_USER that the example first fills with values and then opens in the
    ''' settings dialog.
    ''' </summary>
    Private Const SettingsKey As String = "Software\PosUtilitiesExample"
    Private Const WinsockPort As Integer = 18532

    <STAThread>
    Sub Main()
        ' AppDomain.BaseDirectory normally ends in a path separator, so this names an EventLog
        ' folder beside the executable.
        Dim logFolder As String = AppDomain.CurrentDomain.BaseDirectory & "EventLog"
        Using logManager As New LogManager(logFolder)
            logManager.WriteLog(LogManager.LogLevel.CompleteProcess, "Sale 0001 paid 120.00 บาท", "Sale", "cashier1")
            logManager.WriteLog(LogManager.LogLevel.Warning, "Receipt printer is low on paper", "Printer", "cashier1")
            ' The path is the log folder plus today's date in the form GetNowYYYYMMDD gives, such
            ' as ...\EventLog\20120102.
            For Each row As DataRow In logManager.GetEventLog(logFolder & "\" & GetNowYYYYMMDD()).Rows
                Console.WriteLine("Log: " & String.Join(" | ", row.ItemArray))
            Next
            Console.WriteLine("Opening the event viewer; close it to go on.")
            logManager.ShowEventViewer()
        End Using

        Using key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SettingsKey)
            key.SetValue("ShopName", "ร้านตัวอย่าง")
            key.SetValue("Printer", "EPSON")
            ' The password is stored through RmEnCrypt, whose Base64 output always ends in "=",
            ' and it is named as the dialog's secure column below.
            key.SetValue("Password", RmEnCrypt("1234"))
        End Using
        Dim printers As New RegCombo With {.RegKey = "Printer", .Combo = New List(Of String) From {"EPSON", "STAR"}}
        Console.WriteLine("Opening the settings dialog on HKEY_CURRENT_USER\" & SettingsKey & "; close it to go on.")
        ' The arguments show the skin combo, treat Password as secure, hide no value and offer
        ' EPSON or STAR for Printer; the dialog's result is printed.
        Console.WriteLine("Settings dialog: " & ShowRegSetting(SettingsKey, True, "Password", "", New List(Of RegCombo) From {printers}).ToString())

        Try
            ' Any exception from creating or sending the notification is caught and printed, so
            ' the Winsock part still runs.
            Using line As New LineNotify()
                ' In Visual Basic, "\n" is two characters, a backslash and an n, not a line break.
                ' AppSettings gives Nothing when the LineNotifyToken key is missing.
                line.SendMessageToLineGroup("ขายได้ 120 บาท\nSale 0001", ConfigurationManager.AppSettings("LineNotifyToken"))
            End Using
            Console.WriteLine("LINE notification sent.")
        Catch ex As Exception
            Console.WriteLine("LINE notification failed: " & ex.Message)
        End Try

        Using received As New ManualResetEvent(False), listener As New Winsock(), sender As New Winsock()
            ' The handler prints the message and then sets received, which releases the wait
            ' below.
            AddHandler listener.ReceiveData, Sub(senderIP As String, message As String)
                                                 Console.WriteLine("Winsock received from " & senderIP & ": " & message)
                                                 received.Set()
                                             End Sub
            listener.StartListen(WinsockPort)
            sender.SendData("127.0.0.1", WinsockPort, "Open the cash drawer ลิ้นชัก")
            ' WaitOne gives up after 10000 ms, that is 10 seconds; leaving the Using then disposes
            ' both Winsock objects and the event.
            If Not received.WaitOne(10000) Then Console.WriteLine("Winsock: nothing arrived.")
        End Using
    End Sub
End Module
