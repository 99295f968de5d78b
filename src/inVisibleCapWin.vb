''' <summary>
''' Lets the user drag a rectangle on the screen and saves that area as an image. PrepareCap shows
''' the window on top. Mouse down records the start point, and mouse move rebuilds drawRect and
''' repaints the outline. Mouse up picks a file name and hides the window through FinishCap. It then
''' stores the rectangle in imgRect, calls Main.Cap_screen and shows the preview. Captures not
''' started by the hotkey also call Main.waitForCapFinished.
''' </summary>
Public Class inVisibleCapWin
    Dim start As Boolean = False
    Dim startX As Integer
    Dim startY As Integer
    Dim FromHotkey As Boolean
    Dim drawRect As Rectangle

    Dim Filename As String

    Public Sub PrepareCap(Optional ByVal isFromHotkey As Boolean = True)
        Me.FromHotkey = isFromHotkey
        Me.Visible = True
        Me.TopMost = True
        Me.Activate()
    End Sub
    Private Sub inVisibleCapWin_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        start = True
        ' Cursor.Position is in screen coordinates, unlike e.Location, which is relative to the
        ' form.
        Dim origin As Point = Cursor.Position
        startX = origin.X
        startY = origin.Y
        Debug.Print("start: " & startX & "," & startY)
    End Sub

    Private Sub inVisibleCapWin_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If start = True Then
            Dim current As Point = Cursor.Position
            Me.drawRect = general.makeRectangle(startX, startY, current.X, current.Y)
            ' The whole form is invalidated so the previous, larger outline is erased, not only
            ' the new rectangle.
            Me.Invalidate(New Rectangle(0, 0, Me.Width, Me.Height))
            Me.Invalidate(drawRect)
            Debug.Print(current.X & "," & current.Y)
        End If
    End Sub

    Private Sub inVisibleCapWin_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        start = False

        ' makeup_Filename advances the shared Scr_num, so each capture gets the next free number.
        Dim Filename As String = makeup_Filename(Scr_num, Dir_Path, Prefix_fn, Subfix_fn)
        ' The window is hidden before Cap_screen runs, so the capture does not happen with this
        ' window on top.
        FinishCap()
        imgRect = Me.drawRect
        Debug.Print("draw at (" & imgRect.X & "," & imgRect.Y & ") (" & imgRect.Width & "x" & imgRect.Height & ")")

        Main.Cap_screen(Filename, Subfix_fn)
        preview.Show()
    End Sub
    Private Sub inVisibleCapWin_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' This pen is created here and disposed after use. The second outline uses the stock
        ' Pens.Black, which must not be disposed.
        Dim myPen As New Pen(Color.Black, 1.5)
        e.Graphics.DrawRectangle(myPen, Me.drawRect)
        myPen.Dispose()
        e.Graphics.DrawRectangle(Pens.Black, Me.drawRect)
    End Sub
    
    Public Sub FinishCap()
        Me.TopMost = False
        Me.Visible = False
        Me.Close()
        If Me.FromHotkey = False Then
            Main.waitForCapFinished()
        End If
    End Sub

    Private Sub inVisibleCapWin_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub

End Class
