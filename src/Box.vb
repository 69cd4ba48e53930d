''' <summary>A rectangle in the XY plane between two corners.</summary>
Public Class Box
    Private x1, y1, x2, y2 As Double

    Public Sub New(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        Me.x1 = x1
        Me.y1 = y1
        Me.x2 = x2
        Me.y2 = y2
    End Sub

    ''' <summary>
    ''' Fills lines(1) to lines(4) with the sides, going round from (x1, y1): along y1 to x2, up
    ''' x2, back along y2 and down x1. Side 2 is the one at x2.
    ''' </summary>
    Public Sub Get4Line(ByVal lines() As Line)
        lines(1) = New Line(x1, y1, x2, y1)
        lines(2) = New Line(x2, y1, x2, y2)
        lines(3) = New Line(x2, y2, x1, y2)
        lines(4) = New Line(x1, y2, x1, y1)
    End Sub
End Class
