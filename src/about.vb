''' <summary>
''' The about window: who wrote the program.
''' </summary>
Public Class about
    Inherits System.Windows.Forms.Form

    Friend Label1 As New System.Windows.Forms.Label

    ''' <summary>
    ''' Lays the window out in code: one auto-sized label in a fixed 300 x 80 client area that the
    ''' user cannot resize, maximise or minimise.
    ''' </summary>
    Public Sub New()
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(12, 12)
        Label1.Text = "Written by Jane Doe." + vbCrLf + _
               "(c) 2007 Sample Software Co." + vbCrLf + _
               "http://www.sample-software.example/"
        ' The label shows only once it is in Controls; the tests read its text through this Friend
        ' field.
        Me.Controls.Add(Label1)
        Me.ClientSize = New System.Drawing.Size(300, 80)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
    End Sub
End Class
