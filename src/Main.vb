''' <summary>
''' Runs as a hidden form that takes screenshots when the hotkey is pressed, the capture button is
''' clicked or Tellavel is double-clicked, and restores itself through Timer1 after
''' waitForCapFinished starts it. On load it resolves the startup path, makes sure defaults exist,
''' reads config.ini, registers the hotkey and then hides the form. When Area is 3, the capture goes
''' through inVisibleCapWin; otherwise it is written straight to a PNG whose name comes from
''' makeup_Filename. Saving the settings rewrites config.ini, and the hotkey is re-registered only
''' if it changed.
''' </summary>
Public Class Main

    Function SaveScreen(ByVal theFile As String) As Boolean
        On Error GoTo ErrorHandler
        ' Sends the Print Screen key, then lets pending messages run so the screenshot can reach
        ' the clipboard before it is read.
        SendKeys.Send("{PRTSC}")
        Application.DoEvents()
        Dim iData As IDataObject
        iData = Clipboard.GetDataObject()
        ' Without a bitmap on the clipboard no file is written, and the function returns False.
        If iData.GetDataPresent(GetType(System.Drawing.Bitmap)) Then
            Dim bitMap As Bitmap
            bitMap = CType(iData.GetData(GetType(System.Drawing.Bitmap)), System.Drawing.Bitmap)

            bitMap.Save(theFile, System.Drawing.Imaging.ImageFormat.Png)
            bitMap.Dispose()
            SaveScreen = True
        End If
        ' Runs whether or not a bitmap was found; GetImage gives Nothing when the clipboard holds
        ' no image, which clears the preview.
        preview.PictureBox1.Image = Clipboard.GetImage()
        Clipboard.SetDataObject(0)

        Exit Function

' Any error above lands here, including a failed Save, and then the preview and clipboard steps
' are skipped.
ErrorHandler:
        SaveScreen = False
    End Function

    Private Sub Main_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        show_parameters_on_screen()

    End Sub

    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Only files directly in the folder are removed; subfolders stay, and before the first
        ' capture makes the folder there is nothing to remove.
        If System.IO.Directory.Exists("C:\temp\Tellavel\") Then
            For Each file As String In System.IO.Directory.GetFiles("C:\temp\Tellavel\")
                System.IO.File.Delete(file)
            Next
        End If

    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: the startup path is needed to find config.ini, and the config is read
        ' before the hotkey is registered.
        get_Startup_path()
        load_default_if_needed()
        Load_config()
        show_parameters_on_screen()
        inVisibleHotkey.Hotkey_Load()
        Me.Visible = False
    End Sub

    Public Sub Show_parameters_on_screen()



    End Sub

    Public Sub Load_config()
        ' Resolves the path again so this also works when called after startup.
        get_Startup_path()
        get_Config(Startup_path + "config.ini")
    End Sub

    Public Sub Save_config()
        ' Relies on Startup_path having been set by an earlier load.
        set_Config(Startup_path + "config.ini")
    End Sub

    Public Sub Cap_screen(ByVal Filename As String, ByVal Subfix_fn As String)
        Dim sc As New ScreenCapture
        ' The file is always written as PNG to the name given, whatever its extension.
        sc.CaptureScreenToFile(Filename, Imaging.ImageFormat.Png)



    End Sub

    Public Sub HotKey_Press()
        Debug.Print("hotkey!")

        ' Area 3 hands the capture to inVisibleCapWin; any other value saves a file at once, named
        ' from Scr_num, the folder, prefix and suffix.
        If Area = 3 Then
            inVisibleCapWin.PrepareCap(True)
        Else
            Dim fn As String = makeup_Filename(Scr_num, Dir_Path, Prefix_fn, Subfix_fn)


            Call Cap_screen(fn, Subfix_fn)
        End If

    End Sub

    Private Sub Cap_Now_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cap_Now_btn.Click
        Me.WindowState = FormWindowState.Minimized
        inVisibleCapWin.PrepareCap(True)
    End Sub



    Public Sub waitForCapFinished()
        ' The tick restores the window and disables the timer, so each call restores the form
        ' once.
        Timer1.Enabled = True

    End Sub
    Private Sub Dir_path_txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Dir_path_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        ' Only an OK result changes Dir_Path; cancelling keeps the old folder.
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dir_Path = Standardize_path(FolderBrowserDialog1.SelectedPath)

        End If


    End Sub

    Private Sub Prefix_fn_txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Save_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Call save_config()
        ' The hotkey is unloaded before it is loaded again, and only when the key or modifiers
        ' differ from the registered ones.
        If ((hotVkey_reg <> hotVkey) Or (hotfsModifiers_reg <> hotfsModifiers)) Then
            inVisibleHotkey.hotkey_unload()
            inVisibleHotkey.Hotkey_Load()
        End If
        Me.WindowState = FormWindowState.Minimized


    End Sub

    Private Sub Cancel_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.WindowState = FormWindowState.Minimized
        show_parameters_on_screen()


    End Sub

    Private Sub Hide_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Me.WindowState = FormWindowState.Minimized


    End Sub

    Private Sub Exit_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If MsgBox("Do you really want to exit?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Closing raises FormClosing, which empties the temp folder.
            Me.Close()
        End If

    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Me.WindowState = FormWindowState.Normal

        Timer1.Enabled = False
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Written by Jane Doe." + vbCrLf + _
               "(c) 2007 Sample Software Co." + vbCrLf + _
               "http://www.sample-software.example/")
    End Sub

    Private Sub Hotkey_tab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Tellavel_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.WindowState = FormWindowState.Minimized
        inVisibleCapWin.PrepareCap(True)

    End Sub

    Private Sub Tellavel_MouseDoubleClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tellavel.MouseDoubleClick

        ' Unlike the handler above, this one does not minimize the form before starting the
        ' capture.
        inVisibleCapWin.PrepareCap(True)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click

        about.Show()

    End Sub


    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Application.Exit()
    End Sub
End Class
