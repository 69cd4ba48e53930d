''' <summary>
''' The graph window of the plain chamfer: FormGraphRMentori's window, drawing a workpiece whose
''' chamfer runs from X -LengX at the top down to X 0 at Z -LengZ.
''' </summary>
Public Class FormGraphMentori
    Inherits FormGraphRMentori

    Protected Overrides Sub plotKozai()
        Dim carPol(4) As Pnt3D
        Dim i As Integer
        Dim ss As New Line(-LengX, StartY, 0, StartY)
        Dim ee As New Line(-LengX, EndY, 0, EndY)

        myPen.Color = Color.Magenta
        myPen.Width = 2
        For i = 1 To 4
            carPol(i) = New Pnt3D()
        Next
        ' The chamfer face.
        carPol(1).Pt = ss.SP
        carPol(2).Pt = ss.EP
        carPol(2).Z = -LengZ
        carPol(3).Pt = ee.EP
        carPol(3).Z = -LengZ
        carPol(4).Pt = ee.SP
        FilPolygn(Brushes.Pink, carPol)
        GoLinL(ss, 0, -LengZ)
        GoLinP(ss.EP, -LengZ, ee.EP, -LengZ)
        GoLinL(ee, 0, -LengZ)
        GoLinP(ee.SP, 0, ss.SP, 0)

        plotBox()
    End Sub
End Class
