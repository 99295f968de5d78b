' Takes screenshots through GDI: each capture gets a window's device context, copies its pixels
' into a compatible memory bitmap with BitBlt, then turns that bitmap into a managed Image and
' frees the GDI objects. CaptureScreen picks the source from an area code: the foreground window,
' the whole desktop window, or a rectangle of the desktop held in GlobalVar. The rectangle path
' also puts its result into the preview form's picture box. The file helpers save a capture to
' disk in a format the caller chooses.
Imports System.Runtime.InteropServices

Public Class ScreenCapture

    Private Class GDI32
        <DllImport("gdi32.dll")> _
        Public Shared Function BitBlt(ByVal hObject As IntPtr, ByVal nXDest As Integer, _
        ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, _
        ByVal hObjectSource As IntPtr, ByVal nXSrc As Integer, _
        ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
        End Function
        <DllImport("gdi32.dll")> _
        Public Shared Function CreateCompatibleBitmap(ByVal hDC As IntPtr, ByVal nWidth As Integer, _
        ByVal nHeight As Integer) As IntPtr
        End Function
        <DllImport("gdi32.dll")> _
        Public Shared Function CreateCompatibleDC(ByVal hDC As IntPtr) As IntPtr
        End Function
        <DllImport("gdi32.dll")> _
        Public Shared Function DeleteDC(ByVal hDC As IntPtr) As Boolean
        End Function
        <DllImport("gdi32.dll")> _
        Public Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
        End Function
        <DllImport("gdi32.dll")> _
        Public Shared Function SelectObject(ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr
        End Function

        ''' <summary>
        ''' Raster operation code that makes BitBlt copy source pixels onto the destination
        ''' unchanged.
        ''' </summary>
        Public Shared SRCCOPY As Int32 = &HCC0020

    End Class

    Private Class User32
        <DllImport("user32.dll")> _
    Public Shared Function GetDesktopWindow() As IntPtr
        End Function

        <DllImport("user32.dll")> _
        Public Shared Function GetForegroundWindow() As IntPtr
        End Function

        <DllImport("user32.dll")> _
        Public Shared Function GetWindowDC(ByVal hWnd As IntPtr) As IntPtr
        End Function

        <DllImport("user32.dll")> _
        Public Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As IntPtr
        End Function

        <DllImport("user32.dll")> _
        Public Shared Function GetWindowRect(ByVal hWnd As IntPtr, ByRef rect As RECT) As IntPtr
        End Function

        <DllImport("user32.dll")> _
        Public Shared Function GetClientRect(ByVal hWnd As IntPtr, ByRef rect As RECT) As IntPtr
        End Function

        ''' <summary>
        ''' The fields stay in left, top, right, bottom order because GetWindowRect fills them by
        ''' position.
        ''' </summary>
        Public Structure RECT
            Public left As Integer
            Public top As Integer
            Public right As Integer
            Public bottom As Integer
        End Structure
    End Class

    ''' <summary>
    ''' Area code 1 captures the foreground window, 2 the whole desktop window and 3 the desktop
    ''' rectangle GlobalVar.imgRect. Any other code reaches End Select, and the function returns
    ''' Nothing.
    ''' </summary>
    Public Function CaptureScreen(Optional ByVal theArea As Integer = Nothing) As Image

        ' Leaving out the argument gives 0, and so does passing 0, so both fall back to the stored
        ' GlobalVar.Area code.
        If theArea = Nothing Then
            theArea = GlobalVar.Area
        End If

 
        Select Case theArea
            'Capture Active Window
            Case 1
                Return CaptureWindow(User32.GetForegroundWindow)
                'Capture Full Screen
            Case 2
                Return CaptureWindow(User32.GetDesktopWindow)
            Case 3
                Return CaptureRectArea(User32.GetDesktopWindow, GlobalVar.imgRect)
        End Select


    End Function

    ''' <summary>
    ''' Copies capRect, offset by its X and Y, from the window's device context into a new bitmap of
    ''' capRect's size. A rectangle at 50,80 sized 300 by 200 yields a 300 by 200 image whose
    ''' top-left pixel is source point 50,80.
    ''' </summary>
    Public Function CaptureRectArea(ByVal handle As IntPtr, ByVal capRect As Rectangle) As Image

        'get te dc
        Dim hdc As IntPtr = User32.GetWindowDC(handle)

        'create a device context we can copy to
        Dim hdcCopy As IntPtr = GDI32.CreateCompatibleDC(hdc)

        'create a bitmap we can copy it to
        Dim hBitmap As IntPtr = GDI32.CreateCompatibleBitmap(hdc, capRect.Width, capRect.Height)

        'select the bitmap object
        Dim hOld As IntPtr = GDI32.SelectObject(hdcCopy, hBitmap)

        'bitblt over
        GDI32.BitBlt(hdcCopy, 0, 0, capRect.Width, capRect.Height, hdc, capRect.X, capRect.Y, GDI32.SRCCOPY)

        ' Putting the original bitmap back detaches hBitmap from the memory DC before that DC is
        ' deleted and the bitmap is read.
        GDI32.SelectObject(hdcCopy, hOld)

        'clean up 
        GDI32.DeleteDC(hdcCopy)
        User32.ReleaseDC(handle, hdc)

        'get a .NET image object for it
        Dim img As Image = Image.FromHbitmap(hBitmap)
        'free up the Bitmap object
        GDI32.DeleteObject(hBitmap)

        ' Shows the capture in the preview form, so the picture box holds the same Image instance
        ' that is returned.
        My.Forms.preview.PictureBox1.Image = img
        Return img

    End Function

    Public Function CaptureWindow(ByVal handle As IntPtr) As Image
        'get te hDC of the target window
        Dim hdcSrc As IntPtr = User32.GetWindowDC(handle)
        'get the size
        Dim windowRect As New User32.RECT
        ' A window DC covers the whole window including its frame, so the outer window rectangle
        ' gives the matching size. For example, left 100 and right 740 give a width of 640.
        User32.GetWindowRect(handle, windowRect)

        Dim width As Integer = windowRect.right - windowRect.left
        Dim height As Integer = windowRect.bottom - windowRect.top
        'create a device context we can copy to
        Dim hdcDest As IntPtr = GDI32.CreateCompatibleDC(hdcSrc)
        'create a bitmap we can copy it to
        Dim hBitmap As IntPtr = GDI32.CreateCompatibleBitmap(hdcSrc, width, height)
        'select the bitmap object
        Dim hOld As IntPtr = GDI32.SelectObject(hdcDest, hBitmap)
        'bitblt over
        GDI32.BitBlt(hdcDest, 0, 0, width, height, hdcSrc, 0, 0, GDI32.SRCCOPY)
        'restore selection
        GDI32.SelectObject(hdcDest, hOld)
        'clean up 
        GDI32.DeleteDC(hdcDest)
        User32.ReleaseDC(handle, hdcSrc)
        'get a .NET image object for it
        Dim img As Image = Image.FromHbitmap(hBitmap)
        'free up the Bitmap object
        GDI32.DeleteObject(hBitmap)
        Return img
    End Function

    ''' <summary>
    ''' Captures the given window, writes it to filename in the given format, then disposes the
    ''' image.
    ''' </summary>
    Public Sub CaptureWindowToFile(ByVal handle As IntPtr, ByVal filename As String, ByVal format As System.Drawing.Imaging.ImageFormat)
        Dim img As Image = CaptureWindow(handle)
        img.Save(filename, format)
        img.Dispose()
    End Sub

    ''' <summary>
    ''' Uses CaptureScreen's default area, so the saved region follows the current GlobalVar.Area
    ''' code.
    ''' </summary>
    Public Sub CaptureScreenToFile(ByVal filename As String, ByVal format As System.Drawing.Imaging.ImageFormat)
        Dim img As Image = CaptureScreen()
        img.Save(filename, format)
    End Sub

End Class
