' Preview window for a captured image: it sizes a picture box to the image inside a scrolling
' panel, centres it when it is narrower than the panel, and keeps that layout on every resize.
' Buttons copy the image to the clipboard, save it as PNG, print it or close the window, and a
' status label reports each result. Dragging with the left mouse button pans the panel through its
' auto-scroll position, measured from the point stored on mouse-down. The image must be in the
' picture box before the form loads, because loading reads its size.
Imports System.ComponentModel

Public Class preview
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Clipboard.SetImage(PictureBox1.Image)
        Label1.Text = "copied to your clipboard"
    End Sub

    Private Sub preview_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Dispose the images loaded in the picturebox
        PictureBox1.Image.Dispose()
    End Sub

    Private Sub preview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The picture box takes the image's exact pixel size, so the panel's scroll range comes
        ' from the image.
        PictureBox1.Size = PictureBox1.Image.Size

        ' When the widths are equal, neither branch runs and the picture box keeps its position.
        If PictureBox1.Width > Panel2.Width Then
            PictureBox1.Left = 0
            PictureBox1.Top = 0
            Panel2.ScrollControlIntoView(PictureBox1)

            ' Starts the view scrolled by half the client size. A 600 by 400 client area scrolls
            ' to 300 across and 200 down, with the vertical value held to the scrollbar's maximum.
            Panel2.HorizontalScroll.Value = CInt(Panel2.ClientSize.Width * 0.5)
            Panel2.VerticalScroll.Value = Math.Min(CInt(Panel2.ClientSize.Height * 0.5), Panel2.VerticalScroll.Maximum)
        ElseIf PictureBox1.Width < Panel2.Width Then
            ' A 300-pixel image in a 500-pixel client area gets Left 100. An image narrower but
            ' taller than the panel gets Top 0, where auto-scroll reaches its top.
            PictureBox1.Left = CInt((Panel2.ClientSize.Width - PictureBox1.Width) / 2)
            PictureBox1.Top = Math.Max(0, CInt((Panel2.ClientSize.Height - PictureBox1.Height) / 2))
            Panel2.ScrollControlIntoView(PictureBox1)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        SaveFileDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs only after the user confirms a file name, and the image is written as PNG whatever
    ''' extension was typed.
    ''' </summary>
    Private Sub SaveFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk
        PictureBox1.Image.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Png)
        Label1.Text = "saved to your computer"
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            PrintDocument1.DocumentName = "Tellavel"
            Label1.Text = "printing to paper..."
            PrintDocument1.Print()
        End If

    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        Label1.Text = "printing to paper complete"
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Draws the image at full size, offset 100,100 from the page origin. HasMorePages is left
        ' false, so one page prints.
        e.Graphics.DrawImage(PictureBox1.Image, New Point(100, 100))
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        PictureBox1.Image.Dispose()
        Me.Close()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Panel1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)

        Clipboard.SetImage(PictureBox1.Image)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub preview_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        ' Repeats the load layout without the half-way scroll offsets, so that centring follows
        ' the panel's new size.
        If PictureBox1.Width > Panel2.Width Then
            PictureBox1.Left = 0
            PictureBox1.Top = 0
            Panel2.ScrollControlIntoView(PictureBox1)
        ElseIf PictureBox1.Width < Panel2.Width Then
            PictureBox1.Left = CInt((Panel2.ClientSize.Width - PictureBox1.Width) / 2)
            PictureBox1.Top = Math.Max(0, CInt((Panel2.ClientSize.Height - PictureBox1.Height) / 2))
            Panel2.ScrollControlIntoView(PictureBox1)
        End If
    End Sub

    Private Sub preview_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If PictureBox1.Width > Panel2.Width Then
            PictureBox1.Left = 0
            PictureBox1.Top = 0
            Panel2.ScrollControlIntoView(PictureBox1)
        ElseIf PictureBox1.Width < Panel2.Width Then
            PictureBox1.Left = CInt((Panel2.ClientSize.Width - PictureBox1.Width) / 2)
            PictureBox1.Top = Math.Max(0, CInt((Panel2.ClientSize.Height - PictureBox1.Height) / 2))
            Panel2.ScrollControlIntoView(PictureBox1)
        End If
    End Sub

    Private Sub PictureBox1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
#Region "Panning"
    ''' <summary>
    ''' Mouse position inside the picture box where the current drag began.
    ''' </summary>
    Dim m_PanStartPoint As New Point

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then

            Dim DeltaX As Integer = m_PanStartPoint.X - e.X
            Dim DeltaY As Integer = m_PanStartPoint.Y - e.Y

            ' AutoScrollPosition reads back as negative offsets but is set with positive ones, so
            ' subtracting the current value adds the existing offset. If the panel is scrolled 200
            ' across (read as -200) and the mouse is dragged 30 pixels left, DeltaX is 30 and the
            ' new offset is 230.
            Panel2.AutoScrollPosition = New Point(DeltaX - Panel2.AutoScrollPosition.X, DeltaY - Panel2.AutoScrollPosition.Y)


        Else
            Return
        End If

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        m_PanStartPoint = New Point(e.X, e.Y)
    End Sub
#End Region

  
End Class
