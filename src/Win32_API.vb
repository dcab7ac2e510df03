Imports System.Runtime.InteropServices

Namespace DWM

    ''' <summary>
    ''' Aero glass for the settings dialog through dwmapi and uxtheme. Nothing here calls Windows
    ''' unless SupportAero has found Windows Vista or later with desktop composition on.
    ''' </summary>
    Public Class Win32_API

        ''' <summary>
        ''' Sequential layout must follow the native MARGINS field order of left, right, top and
        ''' bottom, which is why the fields are declared in that order.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure MARGINS
            Public cxLeftWidth As Integer
            Public cxRightWidth As Integer
            Public cyTopHeight As Integer
            Public cyBottomHeight As Integer

            ''' <summary>
            ''' The constructor's argument order differs from the field order: New MARGINS(10, 20,
            ''' 0, 0) gives a left width of 10 and a top height of 20.
            ''' </summary>
            Public Sub New(ByVal Left As Integer, ByVal Top As Integer, ByVal Right As Integer, ByVal Bottom As Integer)
                cxLeftWidth = Left
                cyTopHeight = Top
                cxRightWidth = Right
                cyBottomHeight = Bottom
            End Sub
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Private Structure RECT
            Public Left, Top, Right, Bottom As Integer
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Private Structure DTTOPTS
            ''' <summary>
            ''' The fields mirror the native DTTOPTS structure in order. dwSize must hold its
            ''' marshalled size, which PaintForm sets.
            ''' </summary>
            Public dwSize, dwFlags, crText, crBorder, crShadow, iTextShadowType As Integer
            Public ptShadowOffset As Point
            Public iBorderSize, iFontPropId, iColorPropId, iStateId, fApplyOverlay, iGlowSize As Integer
            Public pfnDrawTextCallback, lParam As IntPtr
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Private Structure BITMAPINFOHEADER
            ''' <summary>
            ''' biSize must be the header's marshalled size so that GDI reads the header correctly.
            ''' </summary>
            Public biSize, biWidth, biHeight As Integer
            Public biPlanes, biBitCount As Short
            Public biCompression, biSizeImage, biXPelsPerMeter, biYPelsPerMeter, biClrUsed, biClrImportant As Integer
        End Structure

        ''' <summary>
        ''' DrawThemeTextEx option flags: draw for a composited window, and take the glow size from
        ''' iGlowSize.
        ''' </summary>
        Private Const DTT_GLOWSIZE As Integer = &H800
        Private Const DTT_COMPOSITED As Integer = &H2000
        ''' <summary>
        ''' DrawText formatting flags: wrap lines at word breaks, and print "&amp;" as itself
        ''' instead of treating it as a mnemonic prefix.
        ''' </summary>
        Private Const DT_WORDBREAK As Integer = &H10
        Private Const DT_NOPREFIX As Integer = &H800
        ''' <summary>
        ''' Raster operation that copies the source pixels unchanged.
        ''' </summary>
        Private Const SRCCOPY As Integer = &HCC0020
        ''' <summary>
        ''' The hit-test message and the two answers Form_WndProc compares and sets.
        ''' </summary>
        Private Const WM_NCHITTEST As Integer = &H84
        Private Const HTCLIENT As Integer = 1
        Private Const HTCAPTION As Integer = 2

        ''' <summary>
        ''' Each of these returns an HRESULT, and every caller here ignores it.
        ''' </summary>
        <DllImport("dwmapi.dll")> Private Shared Function DwmIsCompositionEnabled(ByRef enabled As Boolean) As Integer
        End Function
        <DllImport("dwmapi.dll")> Private Shared Function DwmExtendFrameIntoClientArea(ByVal hWnd As IntPtr, ByRef margins As MARGINS) As Integer
        End Function
        <DllImport("uxtheme.dll", CharSet:=CharSet.Unicode)> Private Shared Function OpenThemeData(ByVal hWnd As IntPtr, ByVal classList As String) As IntPtr
        End Function
        <DllImport("uxtheme.dll")> Private Shared Function CloseThemeData(ByVal hTheme As IntPtr) As Integer
        End Function
        <DllImport("uxtheme.dll", CharSet:=CharSet.Unicode)> Private Shared Function DrawThemeTextEx(ByVal hTheme As IntPtr, ByVal hdc As IntPtr, ByVal iPartId As Integer, ByVal iStateId As Integer,
            ByVal text As String, ByVal cchText As Integer, ByVal dwFlags As Integer, ByRef pRect As RECT, ByRef pOptions As DTTOPTS) As Integer
        End Function
        <DllImport("gdi32.dll")> Private Shared Function CreateCompatibleDC(ByVal hdc As IntPtr) As IntPtr
        End Function
        <DllImport("gdi32.dll")> Private Shared Function DeleteDC(ByVal hdc As IntPtr) As Boolean
        End Function
        <DllImport("gdi32.dll")> Private Shared Function CreateDIBSection(ByVal hdc As IntPtr, ByRef pbmi As BITMAPINFOHEADER, ByVal usage As Integer,
            ByRef ppvBits As IntPtr, ByVal hSection As IntPtr, ByVal offset As Integer) As IntPtr
        End Function
        <DllImport("gdi32.dll")> Private Shared Function SelectObject(ByVal hdc As IntPtr, ByVal h As IntPtr) As IntPtr
        End Function
        <DllImport("gdi32.dll")> Private Shared Function DeleteObject(ByVal h As IntPtr) As Boolean
        End Function
        <DllImport("gdi32.dll")> Private Shared Function BitBlt(ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer,
            ByVal hdcSrc As IntPtr, ByVal x1 As Integer, ByVal y1 As Integer, ByVal rop As Integer) As Boolean
        End Function

        ''' <summary>
        ''' True only on Windows Vista or later with desktop composition on.
        ''' </summary>
        Public Shared Function SupportAero() As Boolean
            ' Windows Vista has major version 6, and Win32NT rules out the older Windows family.
            ' Returning here before any dwmapi call means that DLL is never loaded where it does
            ' not exist, since a DllImport is resolved on its first call.
            If Environment.OSVersion.Platform <> PlatformID.Win32NT OrElse Environment.OSVersion.Version.Major < 6 Then Return False
            Dim enabled As Boolean = False
            ' If the call fails without setting the flag, enabled stays False.
            DwmIsCompositionEnabled(enabled)
            Return enabled
        End Function

        ''' <summary>
        ''' Extends the glass frame into the client area by the margins.
        ''' </summary>
        Public Shared Sub EnableAero(ByVal Handle As IntPtr, ByVal Margins As MARGINS)
            DwmExtendFrameIntoClientArea(Handle, Margins)
        End Sub

        ''' <summary>
        ''' Draws the text on the glass with a glow of GlowSize pixels.
        ''' </summary>
        Public Shared Sub PaintForm(ByVal Handle As IntPtr, ByVal Text As String, ByVal Font As Font, ByVal Bounds As Rectangle,
                                    ByVal GlowSize As Integer, ByVal GlassRect As Rectangle, ByVal e As PaintEventArgs)
            ' Black is drawn as clear glass.
            e.Graphics.FillRectangle(Brushes.Black, GlassRect)
            ' While the HDC is held, nothing may draw on e.Graphics through GDI+; it is released
            ' only at the end.
            Dim hdc As IntPtr = e.Graphics.GetHdc()
            ' The text is drawn off screen in a memory DC that is compatible with the form's DC.
            Dim memoryDC As IntPtr = CreateCompatibleDC(hdc)
            ' A negative height makes the bitmap top-down.
            Dim info As New BITMAPINFOHEADER With {.biSize = Marshal.SizeOf(GetType(BITMAPINFOHEADER)), .biWidth = Bounds.Width,
                                                   .biHeight = -Bounds.Height, .biPlanes = 1, .biBitCount = 32}
            Dim bits As IntPtr
            ' A 32-bit top-down DIB provides the alpha channel that composited theme text needs. A
            ' usage of 0 means the colours are RGB, and the returned bits pointer is not used.
            Dim dib As IntPtr = CreateDIBSection(hdc, info, 0, bits, IntPtr.Zero, 0)
            Dim oldBitmap As IntPtr = SelectObject(memoryDC, dib)
            ' ToHfont creates a GDI font handle owned by this method, so it is deleted after
            ' drawing.
            Dim hFont As IntPtr = Font.ToHfont()
            Dim oldFont As IntPtr = SelectObject(memoryDC, hFont)
            ' This theme class is used for text drawn on a composited window frame.
            Dim theme As IntPtr = OpenThemeData(Handle, "CompositedWindow::Window")
            Dim options As New DTTOPTS With {.dwSize = Marshal.SizeOf(GetType(DTTOPTS)), .dwFlags = DTT_COMPOSITED Or DTT_GLOWSIZE, .iGlowSize = GlowSize}
            ' The text rectangle starts at 0,0 in the memory bitmap and has the size of Bounds.
            ' BitBlt later moves the result to Bounds.Left, Bounds.Top.
            Dim textRect As New RECT With {.Right = Bounds.Width, .Bottom = Bounds.Height}
            ' A length of -1 means the text is read up to its terminating null.
            DrawThemeTextEx(theme, memoryDC, 0, 0, Text, -1, DT_WORDBREAK Or DT_NOPREFIX, textRect, options)
            BitBlt(hdc, Bounds.Left, Bounds.Top, Bounds.Width, Bounds.Height, memoryDC, 0, 0, SRCCOPY)
            ' The original bitmap and font are selected back into the memory DC before the created
            ' objects are deleted, because a GDI object still selected into a DC should not be
            ' deleted.
            CloseThemeData(theme)
            SelectObject(memoryDC, oldFont)
            DeleteObject(hFont)
            SelectObject(memoryDC, oldBitmap)
            DeleteObject(dib)
            DeleteDC(memoryDC)
            ' The HDC is released last, which makes e.Graphics usable again.
            e.Graphics.ReleaseHdc(hdc)
        End Sub

        ''' <summary>
        ''' Call after the form's own WndProc: a hit inside the glass margins answers HTCAPTION, so the
        ''' glass strip drags the form. Margins of zero, as without Aero, change nothing.
        ''' </summary>
        Public Shared Sub Form_WndProc(ByRef msg As Message, ByVal Form As Form, ByVal Margins As MARGINS)
            ' This acts only when default processing has already answered HTCLIENT, so borders and
            ' the real caption keep their own answers. It therefore has to run after the form's
            ' base WndProc has set Result.
            If msg.Msg = WM_NCHITTEST AndAlso msg.Result.ToInt32() = HTCLIENT Then
                ' The cursor position is taken from Control.MousePosition in screen coordinates
                ' and converted to client coordinates.
                Dim pt As Point = Form.PointToClient(Control.MousePosition)
                Dim size As Size = Form.ClientSize
                ' Example: with a 400x300 client area and only a top margin of 40, the point (100,
                ' 30) has Y < 40 and becomes HTCAPTION, while (100, 40) stays HTCLIENT. A right
                ' margin of 0 matches nothing, since X is never 400 or more.
                If pt.X < Margins.cxLeftWidth OrElse pt.X >= size.Width - Margins.cxRightWidth OrElse
                   pt.Y < Margins.cyTopHeight OrElse pt.Y >= size.Height - Margins.cyBottomHeight Then
                    ' Windows treats an HTCAPTION answer as the title bar, so pressing the mouse
                    ' there and dragging moves the form.
                    msg.Result = New IntPtr(HTCAPTION)
                End If
            End If
        End Sub

    End Class

End Namespace
