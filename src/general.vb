Module general
    ''' <summary>
    ''' The rectangle between two corners, whichever way the mouse went from the first to the
    ''' second.
    ''' </summary>
    Public Function makeRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Rectangle
        Return New Rectangle(Math.Min(x1, x2), Math.Min(y1, y2), Math.Abs(x2 - x1), Math.Abs(y2 - y1))
    End Function
End Module
