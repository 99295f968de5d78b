Imports System.IO
Imports System.Threading

''' <summary>
''' Drives the program on the stand-in desktop that run.sh brings up, the way a user does, and
''' closes the windows that a test leaves open.
''' </summary>
Public MustInherit Class Desktop
    Implements IDisposable

    ''' <summary>Handles the program's window messages for the given time.</summary>
    Protected Shared Sub Pump(ByVal milliseconds As Integer)
        Dim until As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(20)
        Loop While DateTime.Now < until
    End Sub

    ''' <summary>Handles messages until the condition holds, for ten seconds at most.</summary>
    Protected Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(10)
        While Not condition() AndAlso DateTime.Now < until
            Pump(20)
        End While
        Return condition()
    End Function

    ''' <summary>Presses keys or moves the mouse; a delay runs it later, while a dialog is open.</summary>
    Protected Shared Sub Xdotool(ByVal arguments As String, Optional ByVal delaySeconds As Integer = 0)
        If delaySeconds = 0 Then
            Process.Start("xdotool", arguments).WaitForExit()
        Else
            Process.Start("sh", "-c ""sleep " & delaySeconds & "; xdotool " & arguments & """")
        End If
        Pump(300)
    End Sub

    ''' <summary>Drags the mouse with the left button from one screen point to another.</summary>
    Protected Shared Sub Drag(ByVal fromPoint As Point, ByVal toPoint As Point)
        Xdotool("mousemove " & fromPoint.X & " " & fromPoint.Y & " mousedown 1")
        Xdotool("mousemove " & (fromPoint.X + toPoint.X) \ 2 & " " & (fromPoint.Y + toPoint.Y) \ 2)
        Xdotool("mousemove " & toPoint.X & " " & toPoint.Y)
        Xdotool("mouseup 1")
    End Sub

    ''' <summary>The main window as the program starts it.</summary>
    Protected Shared Function Started() As Global.Tellavel.Main
        Dim main As Global.Tellavel.Main = Global.Tellavel.My.Forms.Main
        If Not main.Visible Then
            trayIcons.Add(main.Tellavel)
            main.Show()
            Pump(500)
        End If
        Return main
    End Function

    ''' <summary>
    ''' Moves to a new working folder, where the program's capture folder C:\temp\Tellavel\ does
    ''' not exist yet: on this host that path is a name in the working folder.
    ''' </summary>
    Protected Shared Function NewCaptureFolder() As String
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Global.Tellavel.Dir_Path = "C:\temp\Tellavel\"
        Return Global.Tellavel.Dir_Path
    End Function

    ''' <summary>A red window without a border, shown and painted.</summary>
    Protected Shared Function RedWindow() As Form
        Dim red As New Form()
        red.BackColor = Color.Red
        red.FormBorderStyle = FormBorderStyle.None
        red.StartPosition = FormStartPosition.Manual
        red.Bounds = New Rectangle(100, 100, 200, 150)
        red.TopMost = True
        red.Show()
        Pump(500)
        Return red
    End Function

    ''' <summary>
    ''' Mono leaves a NotifyIcon out of its form's components, so closing the main window does not
    ''' dispose its tray icon; its finalizer would run after the X connection has closed.
    ''' </summary>
    Private Shared ReadOnly trayIcons As New List(Of NotifyIcon)

    Public Sub Dispose() Implements IDisposable.Dispose
        trayIcons.ForEach(Sub(icon) icon.Dispose())
        trayIcons.Clear()
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            open.Close()
        Next
        Pump(200)
    End Sub
End Class
