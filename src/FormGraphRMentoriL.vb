''' <summary>
''' The graph window of the chamfer with a radius at its lower edge: FormGraphRMentori's window,
''' drawing the chamfer from X -LengX at the top down to where the radius UpRad starts, and the
''' radius, centred at X -UpRad and Z -LengZ - DDx, turning through the angle of sinL and cosL in
''' Nnx steps down to the side at X 0.
''' </summary>
Public Class FormGraphRMentoriL
    Inherits FormGraphRMentori

    Protected Overrides Sub plotKozai()
        Dim carPol(4) As Pnt3D
        Dim carInf(5) As Double
        Dim arrx(3), arry(3) As Double
        Dim i As Integer
        Dim s, c, s2 As Double
        Dim ss As New Line(-LengX, StartY, 0, StartY)
        Dim ee As New Line(-LengX, EndY, 0, EndY)
        ' Where the chamfer meets the radius.
        Dim tx As Double = UpRad * cosL - UpRad
        Dim tz As Double = UpRad * sinL - LengZ - DDx

        myPen.Color = Color.Magenta
        myPen.Width = 2
        For i = 1 To 4
            carPol(i) = New Pnt3D()
        Next
        ' The chamfer face.
        carPol(1).Pt = ss.SP
        carPol(2).X = tx
        carPol(2).Y = StartY
        carPol(2).Z = tz
        carPol(3).X = tx
        carPol(3).Y = EndY
        carPol(3).Z = tz
        carPol(4).Pt = ee.SP
        FilPolygn(Brushes.Pink, carPol)

        ' The radius in Nnx strips, turned by SinG and CosG from the chamfer down to the side.
        s = sinL
        c = cosL
        carPol(1).Y = StartY
        carPol(2).Y = EndY
        carPol(3).Y = EndY
        carPol(4).Y = StartY
        For i = 1 To Nnx
            carPol(1).X = UpRad * c - UpRad
            carPol(1).Z = UpRad * s - LengZ - DDx
            carPol(2).X = carPol(1).X
            carPol(2).Z = carPol(1).Z
            s2 = s * CosG - c * SinG
            c = c * CosG + s * SinG
            s = s2
            carPol(3).X = UpRad * c - UpRad
            carPol(3).Z = UpRad * s - LengZ - DDx
            carPol(4).X = carPol(3).X
            carPol(4).Z = carPol(3).Z
            FilPolygn(Brushes.PeachPuff, carPol)
        Next

        ' The chamfer's edges, the line where the radius starts, the top edge and the line where
        ' the radius meets the side.
        arrx(1) = -LengX
        arrx(2) = StartY
        arrx(3) = 0
        arry(1) = tx
        arry(2) = StartY
        arry(3) = tz
        GoLine(arrx, arry)
        arrx(2) = EndY
        arry(2) = EndY
        GoLine(arrx, arry)
        arrx(1) = tx
        arrx(2) = StartY
        arrx(3) = tz
        GoLine(arrx, arry)
        GoLinP(ee.SP, 0, ss.SP, 0)
        arrx(1) = 0
        arrx(3) = -LengZ - DDx
        arry(1) = 0
        arry(3) = -LengZ - DDx
        GoLine(arrx, arry)
        myPenC = New Pen(Color.Magenta, 2)
        carInf(1) = -UpRad
        carInf(2) = StartY
        carInf(3) = -LengZ - DDx
        carInf(4) = UpRad
        carInf(5) = 2
        dspCir(carInf)
        carInf(2) = EndY
        dspCir(carInf)
        myPenC = New Pen(Color.Yellow, 1)

        plotBox()
    End Sub
End Class
