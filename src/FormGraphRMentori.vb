' Draws a chamfered workpiece and a process path read from a file into a picture box, with fixed
' view directions, layer toggles and drag-to-zoom. Every redraw goes through MentoriPlot, which
' clears the surface, optionally refits the scale, then paints the workpiece, grid, center line,
' axes and finally the path from File10, so later layers lie on top. Callers must set the shared
' grp surface first: the Paint handler uses the event's Graphics, the other handlers create one
' from the picture box. View buttons fill the ia/angL lists and pass reset 1 to refit, while
' toggles and zoom pass 0 and keep the current Scal, xp and yp.
Imports System.IO
Public Class FormGraphRMentori
    '----------------------------------------- プログラムスタート
    Private icl As Boolean         'Flag For Car Line
    Private ictr As Boolean        'FLag For Center Line
    Private ixyz As Boolean        'FLag For Axis
    Private icir As Boolean        'FLag For Circle
    ''' <summary>
    ''' ia and angL are filled from index 1 by the view handlers, an ia entry of 0 marking the end
    ''' of the list before rot3dp is called; index 0 is never set here.
    ''' </summary>
    Private ia(6) As Integer
    Private angL(6) As Double
    ''' <summary>
    ''' Passed to carln; it is 1 for the XY and all oblique views, 2 for XZ and 3 for YZ.
    ''' </summary>
    Private type As Integer
    '
    ' For Zoom And Move
    '
    Private nxtPen As Pen = New Pen(Color.Silver, 1)
    Private myBrush As New SolidBrush(Color.Red)
    Private Pwidth As Integer
    Private Pheight As Integer
    Private isDrag As Boolean = False
    ''' <summary>
    ''' Screen coordinates, because DrawReversibleFrame draws in screen space; MouseUp empties it
    ''' after each drag.
    ''' </summary>
    Private theRectangle As New Rectangle(New Point(0, 0), New Size(0, 0))
    ''' <summary>
    ''' startPoint and endPoint hold screen coordinates, with (0, 0) meaning unset, while Pos1 and
    ''' Pos2 hold the same corners converted to picture box coordinates.
    ''' </summary>
    Private startPoint As Point
    Private endPoint As Point
    Private Pos1 As Point
    Private Pos2 As Point
    '
    Private Sub FormGraphRMentori_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Screen Initialization
        icl = True
        ictr = True
        ixyz = True
        icir = True
        ToolBtnCarline.Checked = True
        ToolBtnCentLine.Checked = True
        ToolBtnAxis.Checked = True
        ToolBtnCir.Checked = True
        'initial view is XY
        type = 1
        ia(1) = 0
        rot3dp(ia, angL)
        'Initial Data Setting
        MaxMinArea(Area1)
        'Set Initial Scale
        Pwidth = PictureBox1.Width
        Pheight = PictureBox1.Height
        ' The 0.9 factor is passed to setscale on both this first fit and every refit in
        ' MentoriPlot.
        setscale(Pwidth, Pheight, 0.9)
        If English Then
            Me.Text = "Chanfer  Draw  ( Grid 10mm )"
            ToolDisplay.Text = "ReDraw"
            ToolBtnCarline.Text = " Grid "
            ToolBtnCentLine.Text = "Center Line"
            ToolBtnAxis.Text = "  Axis  "
            ToolBtnCir.Text = "Circle"
            ToolEnd.Text = "Close"
        End If
    End Sub
    '----------------------------------------- デスプレイとインタフェース
    Private Sub ToolDisplay_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolDisplay.Click
        ' Drawing through CreateGraphics paints at once without waiting for a Paint event.
        grp = PictureBox1.CreateGraphics
        MentoriPlot(0)
    End Sub
    Private Sub MentoriPlot(ByVal reset As Integer)
        Dim dd As Double
        Dim wid, hgt As Integer
        Try
            ' Clearing first means a redraw with reset 0 repaints at the current zoom instead of
            ' stacking on the old image.
            grp.Clear(Color.Black)
            ' Only the view buttons pass 1; refitting here would undo a drag zoom, so toggles and
            ' Paint pass 0.
            If reset = 1 Then
                'Initial Data Setting
                MaxMinArea(Area1)
                'Set Initial Scale
                wid = PictureBox1.Width
                hgt = PictureBox1.Height
                setscale(wid, hgt, 0.9)
            End If
            ' Draw Kozai with Scaling **********
            plotKozai()
            ' *************************
            dd = 10#
            ' Draw Car Line
            If icl Then
                nxtPen.Color = Color.MediumBlue
                nxtPen.Width = 1
                carln(type, dd, nxtPen)
            End If
            ' Draw Central Axis
            If ictr Then
                nxtPen.Color = Color.GreenYellow
                nxtPen.Width = 2
                cenln(nxtPen)
            End If
            ' Draw Coordinate On X-Y
            If ixyz Then
                nxtPen.Color = Color.Red
                nxtPen.Width = 3
                zahyokei(nxtPen)
            End If
            'Draw process *************
            ncplot20()
            '*****************************

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Protected Overridable Sub plotKozai()             'Draw
        Dim ss As Line
        Dim ee As Line
        Dim arrx(3) As Double
        Dim arry(3) As Double
        ' Slots 1 to 4 are used, so only they are created in the loop below.
        Dim carPol(4) As Pnt3D
        Dim i As Integer
        Dim carInf(5) As Double         'CarData for Display
        '
        myPen.Color = Color.Magenta
        myPen.Width = 2
        For i = 1 To 4
            carPol(i) = New Pnt3D()
        Next
        '
        ' Draw Upper Radius Line
        'Draw Rectangle

        ss = New Line(-LengX, StartY, 0, StartY)
        ee = New Line(-LengX, EndY, 0, EndY)
        ' Corners 1 and 4 sit at the point reached along the upper radius by angle L, at StartY
        ' and EndY, and corners 2 and 3 at the ends of the straight lines ss and ee, lowered to
        ' -LengZ.
        carPol(1).X = UpRad * sinL - LengX - DDx
        carPol(1).Y = StartY
        carPol(1).Z = UpRad * cosL - UpRad
        carPol(2).Pt = ss.EP
        carPol(2).Z = -LengZ
        carPol(3).Pt = ee.EP
        carPol(3).Z = -LengZ
        carPol(4).X = UpRad * sinL - LengX - DDx
        carPol(4).Y = EndY
        carPol(4).Z = UpRad * cosL - UpRad
        FilPolygn(Brushes.Pink, carPol)


        'plot box lines ----------------------
        Dim x1 As Double, y1 As Double
        Dim x, y, x2, y2 As Double
        Dim i1 As Integer

        x1 = 1 : y1 = 0

        ' Corners 1 and 2 start on the top edge at z = 0 and carry the previous arc point through
        ' the loop, while 3 and 4 take the new one, so each pass fills one strip across Y from
        ' StartY to EndY.
        carPol(1).X = -LengX - DDx
        carPol(1).Y = StartY
        carPol(1).Z = 0
        carPol(2).X = -LengX - DDx
        carPol(2).Y = EndY
        carPol(2).Z = 0
        carPol(3).Y = EndY
        carPol(4).Y = StartY

        ' Each pass turns the unit vector (x1, y1) by angle G. Example with UpRad 10 and G 30
        ' degrees: from (1, 0) it becomes (0.866, 0.5), giving x2 = 5 - LengX - DDx and z = 8.66 -
        ' 10 = -1.34.
        For i1 = 1 To Nnx
            x = x1 * CosG - y1 * SinG
            y = y1 * CosG + x1 * SinG

            x2 = UpRad * y - LengX - DDx
            y2 = UpRad * x - UpRad

            carPol(3).X = x2
            carPol(3).Z = y2
            carPol(4).X = x2
            carPol(4).Z = y2
            FilPolygn(Brushes.PeachPuff, carPol)

            x1 = x
            y1 = y
            carPol(1).X = x2
            carPol(1).Z = y2
            carPol(2).X = x2
            carPol(2).Z = y2

        Next i1
        '
        'Draw Rear Radius
        '
        'plot R15 line
        GoLinL(ss, 0, -LengZ)
        GoLinP(ss.EP, -LengZ, ee.EP, -LengZ)
        GoLinL(ee, 0, -LengZ)
        'Draw Rear Line
        GoLinP(ee.SP, 0, ss.SP, 0)

        'Draw Top Line
        '
        arrx(1) = -LengX - DDx
        arrx(2) = StartY
        arrx(3) = 0
        arry(1) = -LengX - DDx
        arry(2) = EndY
        arry(3) = 0
        GoLine(arrx, arry)
        ' Draw Up Radius
        arrx(1) = UpRad * sinL - LengX - DDx
        arrx(3) = UpRad * cosL - UpRad
        arry(1) = UpRad * sinL - LengX - DDx
        arry(3) = UpRad * cosL - UpRad
        GoLine(arrx, arry)
        ' myPenC is magenta and 2 wide only for these two dspCir calls, and is left yellow and 1
        ' wide for what is drawn after.
        myPenC = New Pen(Color.Magenta, 2)
        carInf(1) = -LengX - DDx  'x
        carInf(2) = StartY ' y
        carInf(3) = -UpRad ' start angle
        carInf(4) = +UpRad ' end angle
        carInf(5) = 2 ' radius
        dspCir(carInf)
        carInf(2) = EndY ' y
        dspCir(carInf)
        myPenC = New Pen(Color.Yellow, 1)

        plotBox()
    End Sub
    ' The workpiece's outline in white: its top sides but the one at the chamfer, and its two
    ' side lines there.
    Protected Sub plotBox()
        Dim currnt(4) As Line
        'Initialization
        myPen.Color = Color.White

        ' Get4Line fills currnt(1) to currnt(4); sides 1, 3 and 4 are drawn at z = 0 and side 2 is
        ' skipped.
        Kozai.Get4Line(currnt)
        GoLinL(currnt(1), 0, 0)
        GoLinL(currnt(3), 0, 0)
        GoLinL(currnt(4), 0, 0)
        ' These two vertical lines run from z = 0 down to 20 below -LengZ, past the bottom of the
        ' straight lines drawn in plotKozai.
        GoLinP(currnt(1).EP, 0, currnt(1).EP, -LengZ - 20)
        GoLinP(currnt(3).SP, 0, currnt(3).SP, -LengZ - 20)
    End Sub
    Private Sub ncplot20()      'Draw Process
        '
        Dim rec As String
        Dim cd As Integer
        Dim ii As Integer
        Dim field As String
        Dim dta(10) As Double
        Dim arc(3) As Double


        ' File10 holds pairs of lines, a numeric code then its values; a code of -9999 or the end
        ' of the file stops the loop.
        Ssr = New StreamReader(Curdr & "\File10")
        myPen.Color = Color.Cyan
        myPen.Width = 1
        myPenD.Color = Color.Yellow
        myPenD.Width = 1
        Do
            rec = Ssr.ReadLine
            If rec Is Nothing Then
                Exit Do
            End If
            cd = CInt(rec)
            If cd = -9999 Then
                Exit Do 'END
            End If
            rec = Ssr.ReadLine 'SUUZI
            Dim fields() As String
            ' Values must be separated by single spaces and there may be at most 10, because dta
            ' holds indexes 1 to 10; an empty field or an eleventh value throws, and MentoriPlot's
            ' handler reports it.
            fields = rec.Split(" "c)
            ii = 0
            For Each field In fields
                ii = ii + 1
                ' dta is not cleared between records, so entries past this record's count keep the
                ' previous record's values.
                dta(ii) = CDbl(field)
            Next
            '

            If cd = 1011 Or cd = 1012 Then 'Line Plot
                movf2(3, dta, 4, arc, 1) 'ROT,DSPとH

                If cd = 1011 Then
                    GoLine(dta, arc)
                Else

                    GoLineD(dta, arc)
                End If
            ElseIf cd = 1013 Then 'Line Plot Many

                pltArr(dta)
            ElseIf cd = 1014 And icir = True Then 'Circle Plot
                dspCir(dta)
            ElseIf cd = -9988 Then 'Arc
                dspArc(dta)
            End If
        Loop While rec IsNot Nothing
        Ssr.Close()
    End Sub

    '-----------------------------------------View Angle Set
    Private Sub ToolXY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolXY.Click
        type = 1
        ' No rotation is listed, so the view stays in plain XY.
        ia(1) = 0
        rot3dp(ia, angL)
        grp = PictureBox1.CreateGraphics
        MentoriPlot(1)
    End Sub

    Private Sub ToolXZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolXZ.Click
        type = 2
        ' One rotation of -90 degrees with axis code 3, then the 0 end marker.
        ia(1) = 3
        angL(1) = -90
        ia(2) = 0
        rot3dp(ia, angL)
        grp = PictureBox1.CreateGraphics
        MentoriPlot(1)
    End Sub

    Private Sub ToolYZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolYZ.Click
        type = 3
        ' Two rotations, axis 1 then axis 3, each -90 degrees; the order of entries is the order
        ' passed to rot3dp.
        ia(1) = 1
        angL(1) = -90
        ia(2) = 3
        angL(2) = -90
        ia(3) = 0
        rot3dp(ia, angL)
        grp = PictureBox1.CreateGraphics
        MentoriPlot(1)
    End Sub

    Private Sub ToolView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolView1.Click
        type = 1
        ' The oblique views all use axis 1 then axis 3; View1, View2, View3 and View4 use 30, -30,
        ' -150 and 150 for the first angle, and the "a" variants use -30 instead of -60 for the
        ' second.
        ia(1) = 1
        angL(1) = 30
        ia(2) = 3
        angL(2) = -60
        ia(3) = 0
        rot3dp(ia, angL)
        grp = PictureBox1.CreateGraphics
        MentoriPlot(1)
    End Sub
    ''' <summary>
    ''' angL entries past the 0 marker keep values from earlier views; only the entries before the
    ''' marker are set here.
    ''' </summary>
    Private Sub ToolView1a_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolView1a.Click
        type = 1
        ia(1) = 1
        angL(1) = 30
        ia(2) = 3
        angL(2) = -30
        ia(3) = 0
        rot3dp(ia, angL)
        grp = PictureBox1.CreateGraphics
        MentoriPlot(1)
    End Sub

    Private Sub ToolView2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolView2.Click
        type = 1
        ia(1) = 1
        angL(1) = -30
        ia(2) = 3
        angL(2) = -60
        ia(3) = 0
        rot3dp(ia, angL)
        grp = PictureBox1.CreateGraphics
        MentoriPlot(1)
    End Sub

    Private Sub ToolView3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolView3.Click
        type = 1
        ia(1) = 1
        angL(1) = -150
        ia(2) = 3
        angL(2) = -60
        ia(3) = 0
        rot3dp(ia, angL)
        grp = PictureBox1.CreateGraphics
        MentoriPlot(1)
    End Sub
    Private Sub ToolView3a_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolView3a.Click
        type = 1
        ia(1) = 1
        angL(1) = -150
        ia(2) = 3
        angL(2) = -30
        ia(3) = 0
        rot3dp(ia, angL)
        grp = PictureBox1.CreateGraphics
        MentoriPlot(1)
    End Sub

    Private Sub ToolView4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolView4.Click
        type = 1
        ia(1) = 1
        angL(1) = 150
        ia(2) = 3
        angL(2) = -60
        ia(3) = 0
        rot3dp(ia, angL)
        grp = PictureBox1.CreateGraphics
        MentoriPlot(1)
    End Sub
    '----------------------------------------- View Angle

    Private Sub ToolBtnCarline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnCarline.Click
        ' Redraws with reset 0 so the current zoom and view are kept.
        If ToolBtnCarline.Checked Then
            icl = True
        Else
            icl = False
        End If

        grp = PictureBox1.CreateGraphics
        MentoriPlot(0)
    End Sub

    Private Sub ToolBtnCentLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnCentLine.Click
        If ToolBtnCentLine.Checked Then
            ictr = True
        Else
            ictr = False
        End If

        grp = PictureBox1.CreateGraphics
        MentoriPlot(0)
    End Sub

    Private Sub ToolBtnAxis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnAxis.Click
        If ToolBtnAxis.Checked Then
            ixyz = True
        Else
            ixyz = False
        End If

        grp = PictureBox1.CreateGraphics
        MentoriPlot(0)
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' During Paint the event's Graphics must be used, so grp is replaced here before the
        ' redraw.
        grp = e.Graphics
        MentoriPlot(0)
    End Sub

    Private Sub ToolEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolEnd.Click
        Me.Close()
    End Sub

    Private Sub ToolBtnCir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnCir.Click
        If ToolBtnCir.Checked Then
            icir = True
        Else
            icir = False
        End If

        grp = PictureBox1.CreateGraphics
        MentoriPlot(0)
    End Sub
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' isDrag is set only for the left button, but startPoint is stored for any button.
        If e.Button = MouseButtons.Left Then
            isDrag = True
        End If
        Dim myControl As Control = CType(sender, Control)
        startPoint = myControl.PointToScreen(New Point(e.X, e.Y))
        ' Clearing endPoint lets MouseUp tell a click from a drag, since only MouseMove sets it.
        endPoint = New Point(0, 0)
    End Sub


    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If isDrag Then
            ' A reversible frame is drawn by inverting pixels, so drawing the old rectangle again
            ' erases it before the new one is drawn.
            ControlPaint.DrawReversibleFrame(theRectangle, Me.BackColor, FrameStyle.Dashed)
            Dim myControl As Control = CType(sender, Control)
            endPoint = myControl.PointToScreen(New Point(e.X, e.Y))
            Dim owid As Integer = endPoint.X - startPoint.X
            Dim ohgt As Integer = endPoint.Y - startPoint.Y
            theRectangle = New Rectangle(startPoint.X, startPoint.Y, owid, ohgt)
            ControlPaint.DrawReversibleFrame(theRectangle, Me.BackColor, FrameStyle.Dashed)
        End If
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Try
            isDrag = False
            ' Drawing the last frame once more erases it from the screen.
            ControlPaint.DrawReversibleFrame(theRectangle, Me.BackColor, FrameStyle.Dashed)
            Dim ii As Integer
            ' Each form control whose screen area meets the dragged frame gets a BurlyWood
            ' background.
            For ii = 0 To Me.Controls.Count - 1
                Dim cRect As Rectangle = Me.Controls(ii).RectangleToScreen(Me.Controls(ii).ClientRectangle)
                If cRect.IntersectsWith(theRectangle) Then
                    Me.Controls(ii).BackColor = Color.BurlyWood
                End If
            Next

            Me.theRectangle = New Rectangle(0, 0, 0, 0)
            ' A point of (0, 0) means no drag. Both points are reset to it after each zoom, and
            ' endPoint also at each MouseDown; only MouseMove sets it, so a click without movement
            ' stops here.
            If startPoint.X = 0 And startPoint.Y = 0 Then
                Exit Sub
            End If
            If endPoint.X = 0 And endPoint.Y = 0 Then
                Exit Sub
            End If
            ' Drags shorter than 10 pixels in either direction are taken as clicks and leave the
            ' scale unchanged.
            If Math.Abs(startPoint.X - endPoint.X) < 10 Or Math.Abs(startPoint.Y - endPoint.Y) < 10 Then
                Exit Sub
            End If
            '
            Pos1 = PictureBox1.PointToClient(startPoint)
            Pos2 = PictureBox1.PointToClient(endPoint)
            If Math.Abs(Pos1.X - Pos2.X) < 10 Or Math.Abs(Pos1.Y - Pos2.Y) < 10 Then
                Exit Sub
            End If
            '
            Pwidth = PictureBox1.Width
            Pheight = PictureBox1.Height
            Dim mx, my As Integer
            mx = CInt(Pwidth / 2.0)
            my = CInt(Pheight / 2.0)
            ' ratio is the larger share of the picture box the frame covers, so after the zoom the
            ' frame's larger side fills the box. Example: box 400 x 300, drag from (100, 100) to
            ' (200, 160): dix = 0.25, diy = 0.2, ratio = 0.25, Scal grows 4 times.
            Dim dix As Double = Math.Abs(Pos2.X - Pos1.X) / Pwidth
            Dim diy As Double = Math.Abs(Pos2.Y - Pos1.Y) / Pheight
            Dim ratio As Double
            If dix > diy Then
                ratio = dix
            Else
                ratio = diy
            End If
            ' OLD center (Pixel)
            Dim ovx, ovy As Double
            ' OLD center (real world)
            ovx = (CInt((Pos1.X + Pos2.X) / 2) - xp) / Scal
            ovy = CInt((Pos1.Y + Pos2.Y) / 2)
            ovy = (yp - ovy) / Scal
            '
            Scal = Scal / ratio
            'New origin = updtX+mx
            xp = mx - ovx * Scal
            yp = my + ovy * Scal
            grp = PictureBox1.CreateGraphics
            MentoriPlot(0)
            ' Resetting both points makes the next MouseUp exit early unless a new drag sets them.
            startPoint = New Point(0, 0)
            endPoint = New Point(0, 0)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
End Class
