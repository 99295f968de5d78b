Imports System.IO
Imports System.Reflection
Imports Tellavel

''' <summary>
''' Each job of the program, run on the stand-in desktop through the program's own forms.
''' </summary>
Public Class JobTests
    Inherits Desktop

    <Fact>
    Public Sub Start_FromAnotherWorkingFolder_WritesAndReadsConfigIni_RegistersTheHotkey_AndShowsTheTrayIcon()
        ' The test clears Startup_path and moves the working folder to the temp path, so a passing
        ' test shows that config.ini is written and read beside the executable, not in the current
        ' folder.
        Dim config As String = Path.Combine(Application.StartupPath, "config.ini")
        Startup_path = Nothing
        Environment.CurrentDirectory = Path.GetTempPath()
        File.Delete(config)

        Dim main As Global.Tellavel.Main = Started()

        Assert.Equal("Dir_Path = C:\temp\Tellavel\", File.ReadAllLines(config)(0))
        Assert.Equal({"C:\temp\Tellavel\", "tellavel_", "png"}, {Dir_Path, Prefix_fn, Subfix_fn})
        ' 2 is the Control flag of HotkeyModifierDefinition, so the default hotkey is Ctrl+G, and
        ' Area 3 selects the dragged rectangle.
        Assert.Equal({2, Keys.G, 3}, {hotfsModifiers_reg, hotVkey_reg, Area})
        Assert.True(main.Tellavel.Visible)
        Assert.Equal({"About", "Quit"}, main.ContextMenuStrip1.Items.Cast(Of ToolStripItem).Select(Function(item) item.Text))
        Assert.Equal({"JPG_Capture", "capture NOW"}, {main.Text, main.Cap_Now_btn.Text})

        ' The next start keeps the settings that config.ini holds.
        File.WriteAllText(config, "Prefix_fn = shot_")
        ' Quitting disposes the main window, so Started builds a new one that reads the rewritten
        ' file; Subfix_fn, absent from that file, keeps png.
        main.CloseToolStripMenuItem.PerformClick()
        Assert.True(WaitFor(Function() main.IsDisposed))
        Started()
        Assert.Equal({"shot_", "png"}, {Prefix_fn, Subfix_fn})
        ' The settings live in shared module state, so the default prefix is restored for the
        ' tests that follow.
        File.Delete(config)
        Prefix_fn = "tellavel_"
    End Sub

    <Fact>
    Public Sub Hotkey_ThenADragUpAndLeft_SavesTheDraggedPixelsAsTheNextNumberedPng_AndPreviewsThem()
        Started()
        Dim folder As String = NewCaptureFolder()
        Dim red As Form = RedWindow()

        ' Ctrl+G is the hotkey registered at start; it opens the capture window that takes the
        ' drag.
        Xdotool("key ctrl+g")
        Assert.True(WaitFor(Function() Global.Tellavel.My.Forms.inVisibleCapWin.Visible))
        Dim corner As Point = red.PointToScreen(Point.Empty)
        ' The drag runs up and left from (150, 100) to (50, 30) inside the red window, so
        ' makeRectangle gives a 100 x 70 rectangle that holds only red pixels.
        Drag(corner + New Size(150, 100), corner + New Size(50, 30))

        Dim preview As preview = Global.Tellavel.My.Forms.preview
        Assert.True(WaitFor(Function() preview.Visible))
        ' The capture folder is new, so the first capture is numbered 001.
        Assert.True(File.Exists(folder & "tellavel_001.png"))
        Dim shown As Bitmap = CType(preview.PictureBox1.Image, Bitmap)
        Assert.Equal(New Size(100, 70), shown.Size)
        ' Red at both opposite corners shows that the saved rectangle holds no pixels from outside
        ' the window.
        Assert.Equal(Color.Red.ToArgb(), shown.GetPixel(0, 0).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), shown.GetPixel(99, 69).ToArgb())
    End Sub

    ''' <summary>
    ''' The click also asks for the main window to be minimised, which icewm refuses for a window
    ''' without a control box; so only the capture window is checked here.
    ''' </summary>
    <Fact>
    Public Sub CaptureNow_OpensTheCaptureWindow()
        Started().Cap_Now_btn.PerformClick()

        Assert.True(WaitFor(Function() Global.Tellavel.My.Forms.inVisibleCapWin.Visible))
    End Sub

    <Fact>
    Public Sub TrayIconDoubleClick_OpensTheCaptureWindow()
        Dim main As Global.Tellavel.Main = Started()

        ' NotifyIcon offers no public way to raise a double click, so reflection calls its
        ' protected OnMouseDoubleClick, which raises the event the program handles.
        GetType(NotifyIcon).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(main.Tellavel, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})

        Assert.True(WaitFor(Function() Global.Tellavel.My.Forms.inVisibleCapWin.Visible))
    End Sub

    <Fact>
    Public Sub TrayMenuAbout_OpensTheAboutWindow()
        Started().AboutToolStripMenuItem.PerformClick()

        Assert.True(WaitFor(Function() Global.Tellavel.My.Forms.about.Visible))
        Assert.Contains("(c) 2007", Global.Tellavel.My.Forms.about.Label1.Text)
    End Sub

    <Fact>
    Public Sub TrayMenuQuit_BeforeAnyCapture_EndsTheProgram_AndAfterOne_DeletesTheCaptures()
        Dim main As Global.Tellavel.Main = Started()
        ' The new working folder has no capture folder, so this first quit runs the path where
        ' nothing was ever captured.
        NewCaptureFolder()
        main.CloseToolStripMenuItem.PerformClick()
        Assert.True(WaitFor(Function() main.IsDisposed))

        ' On this host the folder is a name in the working folder; Move puts a file in it.
        Directory.CreateDirectory("C:\temp\Tellavel\")
        File.WriteAllText("tellavel_001.png", "")
        ' On this host the slash joins a file name to the folder named C:\temp\Tellavel\, so the
        ' file lands inside that folder.
        File.Move("tellavel_001.png", "C:\temp\Tellavel\/tellavel_001.png")
        main = Started()
        main.CloseToolStripMenuItem.PerformClick()
        Assert.True(WaitFor(Function() main.IsDisposed))
        ' After this second quit the capture folder still exists but holds no files.
        Assert.Empty(Directory.GetFiles("C:\temp\Tellavel\"))
    End Sub

    ''' <summary>A preview of a 100 x 80 capture, as a drag capture leaves it.</summary>
    Private Shared Function Preview(Optional ByVal size As Size = Nothing) As preview
        Dim form As preview = Global.Tellavel.My.Forms.preview
        ' An omitted Size is Size.Empty, which selects the 100 x 80 default.
        If size.IsEmpty Then size = New Size(100, 80)
        form.PictureBox1.Image = New Bitmap(size.Width, size.Height)
        form.Show()
        WaitFor(Function() form.Visible)
        Return form
    End Function

    <Fact>
    Public Sub PreviewFirstButton_CopiesTheImageToTheClipboard()
        Dim form As preview = Preview()
        ' Clearing first means a later ContainsImage result comes from this click.
        Clipboard.Clear()

        form.Button1.PerformClick()

        Assert.True(Clipboard.ContainsImage())
        Assert.Equal("copied to your clipboard", form.Label1.Text)
    End Sub

    <Fact>
    Public Sub PreviewSecondButton_SavesAPngWhereTheUserChose()
        Dim form As preview = Preview()
        Dim chosen As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".png")

        ' The save dialog is modal and PerformClick blocks until it closes, so the typing is
        ' started two seconds ahead in the background: it types the path, then a second xdotool
        ' presses Return.
        Xdotool("type --delay 20 " & chosen & "; xdotool key Return", 2)
        form.Button2.PerformClick()

        Using saved As Image = Image.FromFile(chosen)
            Assert.Equal(Imaging.ImageFormat.Png, saved.RawFormat)
            Assert.Equal(New Size(100, 80), saved.Size)
        End Using
        Assert.Equal("saved to your computer", form.Label1.Text)
    End Sub

    <Fact>
    Public Sub PreviewThirdButton_PrintsThroughThePrintDialog()
        Dim form As preview = Preview()
        ' On this host the print dialog's default printer writes its output as files under
        ' HOME/PDF, so one more file there shows the print ran.
        Dim printed As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        ' Files may already be there from earlier runs, so the test counts them first.
        Dim before As Integer = If(Directory.Exists(printed), Directory.GetFiles(printed).Length, 0)

        Xdotool("key Return", 2)
        form.Button3.PerformClick()

        Assert.Equal("printing to paper complete", form.Label1.Text)
        Assert.True(WaitFor(Function() Directory.Exists(printed) AndAlso Directory.GetFiles(printed).Length > before))
    End Sub

    <Fact>
    Public Sub PreviewFourthButton_ReleasesTheImageAndCloses_SoTheNextCaptureGetsAFreshPreview()
        Dim form As preview = Preview()

        form.Button4.PerformClick()

        Assert.True(form.IsDisposed)
        ' Once the old instance is disposed, My.Forms hands out a new preview form, so the next
        ' capture starts clean.
        Assert.NotSame(form, Global.Tellavel.My.Forms.preview)
    End Sub

    <Fact>
    Public Sub PreviewLayout_CentresASmallCapture_ScrollsALargeOne_AndDraggingPansIt()
        Dim form As preview = Preview()
        ' A small image is centred: with a 400-pixel-wide client area, Left is (400 - 100) \ 2 =
        ' 150.
        Assert.Equal((form.Panel2.ClientSize.Width - 100) \ 2, form.PictureBox1.Left)
        Assert.Equal((form.Panel2.ClientSize.Height - 80) \ 2, form.PictureBox1.Top)
        form.Close()

        form = Preview(New Size(1600, 1200))
        Dim scrolled As Point = form.Panel2.AutoScrollPosition
        ' AutoScrollPosition reports offsets as negatives; the test expects the large image's
        ' horizontal offset to equal half the panel's client width.
        Assert.Equal(-form.Panel2.ClientSize.Width \ 2, scrolled.X)
        Dim grab As Point = form.Panel2.PointToScreen(New Point(200, 200))
        ' Dragging the image up and left by 60 x 40 pans it, so both offsets grow more negative.
        Drag(grab, grab - New Size(60, 40))
        Assert.True(form.Panel2.AutoScrollPosition.X < scrolled.X)
        Assert.True(form.Panel2.AutoScrollPosition.Y < scrolled.Y)
        form.Close()

        ' Wide but short, and narrow but tall: each loads, and the tall one stays at its top when
        ' the window is resized.
        Dim failure As Exception = Nothing
        ' An exception thrown in a form's event handler goes to Application.ThreadException, not
        ' to the test, so this handler catches any failure while the wide image loads.
        Dim failed As Threading.ThreadExceptionEventHandler = Sub(sender, e) failure = e.Exception
        AddHandler Application.ThreadException, failed
        form = Preview(New Size(1600, 100))
        RemoveHandler Application.ThreadException, failed
        Assert.Null(failure)
        Assert.Equal(0, form.Panel2.AutoScrollPosition.Y)
        form.Close()
        form = Preview(New Size(100, 1200))
        ' Top minus the scroll offset is the picture's top within the scrolled content; 0 means a
        ' picture taller than the panel sits at the top, not centred.
        Assert.Equal(0, form.PictureBox1.Top - form.Panel2.AutoScrollPosition.Y)
        ' Widening the window raises a resize, and the picture must still stay at the top.
        form.Width += 20
        Assert.Equal(0, form.PictureBox1.Top - form.Panel2.AutoScrollPosition.Y)
    End Sub

    <Fact>
    Public Sub ActiveWindowAndFullScreen_CaptureRealPixels_AndTheHotkeySavesTheNextPngWithoutPreview()
        Dim main As Global.Tellavel.Main = Started()
        Dim red As Form = RedWindow()
        Dim corner As Point = red.PointToScreen(Point.Empty)
        Dim capture As New ScreenCapture()
        Dim folder As String = NewCaptureFolder()

        ' The window capture matches the red window's 200 x 150 size, so its bottom-right pixel at
        ' (199, 149) is red.
        Using window As Bitmap = CType(capture.CaptureWindow(red.Handle), Bitmap)
            Assert.Equal(red.Size, window.Size)
            Assert.Equal(Color.Red.ToArgb(), window.GetPixel(199, 149).ToArgb())
        End Using
        ' The full-screen bitmap is sized like the primary screen, so the red window's top-left
        ' screen point is also red in it.
        Using fullScreen As Bitmap = CType(capture.CaptureScreen(2), Bitmap)
            Assert.Equal(Screen.PrimaryScreen.Bounds.Size, fullScreen.Size)
            Assert.Equal(Color.Red.ToArgb(), fullScreen.GetPixel(corner.X, corner.Y).ToArgb())
        End Using
        ' Area 1 is the active window, which CaptureScreenToFile takes here.
        Area = 1
        capture.CaptureScreenToFile(folder & "active.png", Imaging.ImageFormat.Png)
        capture.CaptureWindowToFile(red.Handle, folder & "window.png", Imaging.ImageFormat.Png)
        Assert.True(File.Exists(folder & "active.png") And File.Exists(folder & "window.png"))

        ' With Area 2 the hotkey saves the whole screen as the next numbered file; Area goes back
        ' to 3 before the asserts so that later tests keep the default.
        Area = 2
        main.HotKey_Press()
        Area = 3
        Assert.True(File.Exists(folder & "tellavel_001.png"))
        ' A full-screen hotkey capture saves the file without opening a preview.
        Assert.False(Application.OpenForms.OfType(Of preview).Any())
    End Sub

    ''' <summary>
    ''' Mono's X11 clipboard holds no images, so a bitmap put there cannot be read back here: this
    ''' runs the path that finds no bitmap.
    ''' </summary>
    <Fact>
    Public Sub SaveScreen_WithoutABitmapOnTheClipboard_WritesNoFile_AndReturnsFalse()
        Dim main As Global.Tellavel.Main = Started()
        Dim file As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".png")
        Clipboard.SetText("no bitmap")

        ' With text but no bitmap on the clipboard, SaveScreen returns False and leaves the
        ' preview's image Nothing.
        Assert.False(main.SaveScreen(file))

        Assert.False(System.IO.File.Exists(file))
        Assert.Null(Global.Tellavel.My.Forms.preview.PictureBox1.Image)
    End Sub
End Class
