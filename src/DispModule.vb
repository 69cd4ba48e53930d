Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' Draws in 3D on grp through the view rotation and the scale, and reads the calculators' NC
''' programs back: into File10 for the graph window, and into their machining time.
''' </summary>
Module DispModule
    Public grp As Graphics
    Public myPen As New Pen(Color.White, 1)
    Public myPenC As New Pen(Color.Yellow, 1)
    Public myPenD As New Pen(Color.Yellow, 1) With {.DashStyle = DashStyle.Dash}
    ' Pixels per mm, and the pixel position of the origin.
    Public Scal As Double = 1.0
    Public xp As Double
    Public yp As Double
    ' The extents of the drawing under the current view: (1) to (2) across, (3) to (4) up.
    Public Area1(4) As Double
    Public Ssr As StreamReader
    ' The tool's position when a program starts: X, Y and Z.
    Public Pmd(3) As Double
    ' GetNcTime's results in minutes: the feed (G01) and the rapid (G00) moves.
    Public FeedTime As Double
    Public RapidTime As Double

    ' The view rotation: row 1 is the screen's across, row 2 its up.
    Private Rm(3, 3) As Double
    ' The extents of the drawing in space, X, Y and Z.
    Private Wmin(3), Wmax(3) As Double

#Region "View and scale"
    ''' <summary>
    ''' Sets the view rotation from ia(k) and angL(k) in degrees, k = 1 up to a 0 in ia. The code
    ''' names the plane that turns, as carln's type does: 1 XY (about Z), 2 XZ (about Y), 3 YZ
    ''' (about X); each turn applies after those before it. ia(1) = 0 is the plain XY view.
    ''' </summary>
    Public Sub rot3dp(ByVal ia() As Integer, ByVal angL() As Double)
        Dim i, j, k, p, q As Integer
        For i = 1 To 3
            For j = 1 To 3
                Rm(i, j) = If(i = j, 1.0, 0.0)
            Next
        Next
        k = 1
        While k <= UBound(ia) AndAlso ia(k) <> 0
            Select Case ia(k)
                Case 1 : p = 1 : q = 2
                Case 2 : p = 3 : q = 1
                Case Else : p = 2 : q = 3
            End Select
            Dim c As Double = Math.Cos(angL(k) * Math.PI / 180.0)
            Dim s As Double = Math.Sin(angL(k) * Math.PI / 180.0)
            For j = 1 To 3
                Dim u As Double = Rm(p, j)
                Dim v As Double = Rm(q, j)
                Rm(p, j) = c * u - s * v
                Rm(q, j) = s * u + c * v
            Next
            k = k + 1
        End While
    End Sub

    ''' <summary>
    ''' Fills area(1) to area(4) with the extents, under the current view, of the workpiece, the
    ''' origin and what File10 holds.
    ''' </summary>
    Public Sub MaxMinArea(ByVal area() As Double)
        Dim i As Integer
        For i = 1 To 3
            Wmin(i) = 0.0
            Wmax(i) = 0.0
        Next
        If Kozai IsNot Nothing Then
            Dim sides(4) As Line
            Kozai.Get4Line(sides)
            For i = 1 To 4
                Extend(sides(i).SP.X, sides(i).SP.Y, 0.0)
                Extend(sides(i).SP.X, sides(i).SP.Y, -LengZ - 20.0)
            Next
        End If
        If File.Exists(Curdr & "\File10") Then
            Using sr As New StreamReader(Curdr & "\File10")
                Dim rec As String = sr.ReadLine()
                While rec IsNot Nothing AndAlso CInt(rec) <> -9999
                    Dim d() As Double = Array.ConvertAll(sr.ReadLine().Split(" "c), Function(t) CDbl(t))
                    Select Case CInt(rec)
                        Case 1011, 1012
                            Extend(d(0), d(1), d(2))
                            Extend(d(3), d(4), d(5))
                        Case 1013
                            For i = 0 To CInt(d(0)) - 1
                                Extend(d(3 * i + 1), d(3 * i + 2), d(3 * i + 3))
                            Next
                        Case 1014, -9988
                            ' The circle's plane, as dspArc takes it: 1 XY, 2 XZ, 3 YZ.
                            Dim a As Integer = If(d(4) = 3, 1, 0)
                            Dim b As Integer = If(d(4) = 1, 1, 2)
                            Dim lo() As Double = {d(0), d(1), d(2)}
                            Dim hi() As Double = {d(0), d(1), d(2)}
                            lo(a) -= d(3) : lo(b) -= d(3)
                            hi(a) += d(3) : hi(b) += d(3)
                            Extend(lo(0), lo(1), lo(2))
                            Extend(hi(0), hi(1), hi(2))
                    End Select
                    rec = sr.ReadLine()
                End While
            End Using
        End If
        area(1) = Double.MaxValue
        area(2) = Double.MinValue
        area(3) = Double.MaxValue
        area(4) = Double.MinValue
        For i = 0 To 7
            Dim x As Double = If((i And 1) = 0, Wmin(1), Wmax(1))
            Dim y As Double = If((i And 2) = 0, Wmin(2), Wmax(2))
            Dim z As Double = If((i And 4) = 0, Wmin(3), Wmax(3))
            Dim u, v As Double
            Project(x, y, z, u, v)
            area(1) = Math.Min(area(1), u)
            area(2) = Math.Max(area(2), u)
            area(3) = Math.Min(area(3), v)
            area(4) = Math.Max(area(4), v)
        Next
    End Sub

    Private Sub Extend(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Wmin(1) = Math.Min(Wmin(1), x) : Wmax(1) = Math.Max(Wmax(1), x)
        Wmin(2) = Math.Min(Wmin(2), y) : Wmax(2) = Math.Max(Wmax(2), y)
        Wmin(3) = Math.Min(Wmin(3), z) : Wmax(3) = Math.Max(Wmax(3), z)
    End Sub

    ''' <summary>Sets Scal, xp and yp so that Area1 fills that part of a picture of width x height.</summary>
    Public Sub setscale(ByVal width As Integer, ByVal height As Integer, ByVal fill As Double)
        Dim dx As Double = Math.Max(Area1(2) - Area1(1), 1.0)
        Dim dy As Double = Math.Max(Area1(4) - Area1(3), 1.0)
        Scal = Math.Min(fill * width / dx, fill * height / dy)
        xp = width / 2.0 - Scal * (Area1(1) + Area1(2)) / 2.0
        yp = height / 2.0 + Scal * (Area1(3) + Area1(4)) / 2.0
    End Sub

    ' A point under the view rotation: u across, v up, in mm.
    Private Sub Project(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByRef u As Double, ByRef v As Double)
        u = Rm(1, 1) * x + Rm(1, 2) * y + Rm(1, 3) * z
        v = Rm(2, 1) * x + Rm(2, 2) * y + Rm(2, 3) * z
    End Sub

    Private Function ToPixel(ByVal x As Double, ByVal y As Double, ByVal z As Double) As PointF
        Dim u, v As Double
        Project(x, y, z, u, v)
        Return New PointF(CSng(xp + u * Scal), CSng(yp - v * Scal))
    End Function

    Private Sub Draw(ByVal pen As Pen, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double)
        grp.DrawLine(pen, ToPixel(x1, y1, z1), ToPixel(x2, y2, z2))
    End Sub
#End Region

#Region "Grid, centre lines and axes"
    ''' <summary>A grid of pitch mm over the drawing's extents in the XY (1), XZ (2) or YZ (3) plane.</summary>
    Public Sub carln(ByVal type As Integer, ByVal pitch As Double, ByVal pen As Pen)
        ' a and b are the plane's two axes.
        Dim a As Integer = If(type = 3, 2, 1)
        Dim b As Integer = If(type = 1, 2, 3)
        Dim lo(3), hi(3) As Double
        Dim i As Integer
        For i = 1 To 3
            lo(i) = Math.Floor(Wmin(i) / pitch) * pitch
            hi(i) = Math.Ceiling(Wmax(i) / pitch) * pitch
        Next
        Dim t As Double = lo(a)
        While t <= hi(a) + pitch / 2.0
            GridLine(a, t, b, lo(b), hi(b), pen)
            t = t + pitch
        End While
        t = lo(b)
        While t <= hi(b) + pitch / 2.0
            GridLine(b, t, a, lo(a), hi(a), pen)
            t = t + pitch
        End While
    End Sub

    ' A line at coordinate at of axis fixed, running along axis along from t1 to t2.
    Private Sub GridLine(ByVal fixedAxis As Integer, ByVal at As Double, ByVal along As Integer, ByVal t1 As Double, ByVal t2 As Double, ByVal pen As Pen)
        Dim p1(3), p2(3) As Double
        p1(fixedAxis) = at
        p2(fixedAxis) = at
        p1(along) = t1
        p2(along) = t2
        Draw(pen, p1(1), p1(2), p1(3), p2(1), p2(2), p2(3))
    End Sub

    ''' <summary>Dash-dot lines through the origin along X, Y and Z, over the drawing's extents.</summary>
    Public Sub cenln(ByVal pen As Pen)
        Using p As Pen = CType(pen.Clone(), Pen)
            p.DashStyle = DashStyle.DashDot
            Draw(p, Wmin(1) - 5.0, 0, 0, Wmax(1) + 5.0, 0, 0)
            Draw(p, 0, Wmin(2) - 5.0, 0, 0, Wmax(2) + 5.0, 0)
            Draw(p, 0, 0, Wmin(3) - 5.0, 0, 0, Wmax(3) + 5.0)
        End Using
    End Sub

    ''' <summary>The X, Y and Z axes at the origin, 40 pixels long, with their letters.</summary>
    Public Sub zahyokei(ByVal pen As Pen)
        Dim o As PointF = ToPixel(0, 0, 0)
        Dim names() As String = {"X", "Y", "Z"}
        Dim i As Integer
        For i = 1 To 3
            Dim dx As Double = Rm(1, i)
            Dim dy As Double = -Rm(2, i)
            Dim e As New PointF(CSng(o.X + 40.0 * dx), CSng(o.Y + 40.0 * dy))
            grp.DrawLine(pen, o, e)
            Using br As New SolidBrush(pen.Color)
                grp.DrawString(names(i - 1), SystemFonts.DefaultFont, br, e)
            End Using
        Next
    End Sub
#End Region

#Region "Lines, polygons, circles"
    ''' <summary>A solid line between the points p1(1..3) and p2(1..3).</summary>
    Public Sub GoLine(ByVal p1() As Double, ByVal p2() As Double)
        Draw(myPen, p1(1), p1(2), p1(3), p2(1), p2(2), p2(3))
    End Sub

    ''' <summary>A dashed line between the points p1(1..3) and p2(1..3).</summary>
    Public Sub GoLineD(ByVal p1() As Double, ByVal p2() As Double)
        Draw(myPenD, p1(1), p1(2), p1(3), p2(1), p2(2), p2(3))
    End Sub

    ''' <summary>A Line drawn from its SP at height z1 to its EP at height z2.</summary>
    Public Sub GoLinL(ByVal ln As Line, ByVal z1 As Double, ByVal z2 As Double)
        Draw(myPen, ln.SP.X, ln.SP.Y, z1, ln.EP.X, ln.EP.Y, z2)
    End Sub

    ''' <summary>A line from the XY point pt1 at height z1 to pt2 at height z2.</summary>
    Public Sub GoLinP(ByVal pt1 As Pnt3D, ByVal z1 As Double, ByVal pt2 As Pnt3D, ByVal z2 As Double)
        Draw(myPen, pt1.X, pt1.Y, z1, pt2.X, pt2.Y, z2)
    End Sub

    ''' <summary>A polygon through pts(1) onward, filled with brush.</summary>
    Public Sub FilPolygn(ByVal brush As Brush, ByVal pts() As Pnt3D)
        Dim pix(UBound(pts) - 1) As PointF
        Dim i As Integer
        For i = 1 To UBound(pts)
            pix(i - 1) = ToPixel(pts(i).X, pts(i).Y, pts(i).Z)
        Next
        grp.FillPolygon(brush, pix)
    End Sub

    ''' <summary>A circle: centre data(1..3), radius data(4), in the XY (1), XZ (2) or YZ (3) plane data(5).</summary>
    Public Sub dspCir(ByVal data() As Double)
        Dim arc(7) As Double
        movf2(5, data, 1, arc, 1)
        arc(6) = 0.0
        arc(7) = 360.0
        dspArc(arc)
    End Sub

    ''' <summary>
    ''' An arc: centre data(1..3), radius data(4), plane data(5) as dspCir's, from the angle
    ''' data(6) to data(7) in degrees, counted from the plane's first axis toward its second.
    ''' </summary>
    Public Sub dspArc(ByVal data() As Double)
        Dim n As Integer = Math.Max(2, CInt(Math.Ceiling(Math.Abs(data(7) - data(6)) / 5.0)))
        Dim pix(n) As PointF
        Dim i As Integer
        For i = 0 To n
            Dim t As Double = (data(6) + (data(7) - data(6)) * i / n) * Math.PI / 180.0
            Dim c As Double = data(4) * Math.Cos(t)
            Dim s As Double = data(4) * Math.Sin(t)
            Select Case CInt(data(5))
                Case 1 : pix(i) = ToPixel(data(1) + c, data(2) + s, data(3))
                Case 2 : pix(i) = ToPixel(data(1) + c, data(2), data(3) + s)
                Case Else : pix(i) = ToPixel(data(1), data(2) + c, data(3) + s)
            End Select
        Next
        grp.DrawLines(myPenC, pix)
    End Sub

    ''' <summary>A polyline through data(1) points, given from data(2) on as X, Y and Z each.</summary>
    Public Sub pltArr(ByVal data() As Double)
        Dim n As Integer = CInt(data(1))
        Dim i As Integer
        For i = 1 To n - 1
            Draw(myPen, data(3 * i - 1), data(3 * i), data(3 * i + 1), data(3 * i + 2), data(3 * i + 3), data(3 * i + 4))
        Next
    End Sub

    ''' <summary>Copies n values from src(i) onward to dst(j) onward.</summary>
    Public Sub movf2(ByVal n As Integer, ByVal src() As Double, ByVal i As Integer, ByVal dst() As Double, ByVal j As Integer)
        Dim k As Integer
        For k = 0 To n - 1
            dst(j + k) = src(i + k)
        Next
    End Sub
#End Region

#Region "NC programs"
    ''' <summary>
    ''' Reads a program as the calculators write it into its moves, from the tool position start
    ''' (1..3): each move is {1 for G01 or 0 for G00, X1, Y1, Z1, X2, Y2, Z2, F}. Returns Nothing
    ''' when the file can't be read or a line holds what such a program doesn't.
    ''' </summary>
    Private Function ReadMoves(ByVal path As String, ByVal start() As Double) As List(Of Double())
        Dim moves As New List(Of Double())
        Dim pos() As Double = {0.0, start(1), start(2), start(3)}
        Dim motion As Integer = -1
        Dim f As Double = 0.0
        Try
            For Each rec As String In File.ReadAllLines(path)
                Dim s As String = Regex.Replace(rec, "\([^)]*\)", "").Replace(" ", "").ToUpperInvariant()
                If s = "" Or s = "%" Then Continue For
                Dim words As MatchCollection = Regex.Matches(s, "([A-Z])([-+]?(\d+\.?\d*|\.\d+))")
                Dim used As Integer = 0
                Dim target() As Double = CType(pos.Clone(), Double())
                Dim moved As Boolean = False
                Dim setOnly As Boolean = False
                For Each w As Match In words
                    used = used + w.Length
                    Dim v As Double = Double.Parse(w.Groups(2).Value, CultureInfo.InvariantCulture)
                    Select Case w.Groups(1).Value
                        Case "G"
                            Select Case v
                                Case 0, 1 : motion = CInt(v)
                                Case 90
                                Case 92 : setOnly = True
                                Case Else : Return Nothing
                            End Select
                        Case "X" : target(1) = v : moved = True
                        Case "Y" : target(2) = v : moved = True
                        Case "Z" : target(3) = v : moved = True
                        Case "F" : f = v
                        Case "S", "M"
                        Case Else : Return Nothing
                    End Select
                Next
                If used <> s.Length Then Return Nothing
                If moved And Not setOnly Then
                    If motion < 0 Then Return Nothing
                    moves.Add(New Double() {motion, pos(1), pos(2), pos(3), target(1), target(2), target(3), f})
                End If
                pos = target
            Next
        Catch ex As Exception
            Return Nothing
        End Try
        Return moves
    End Function

    ''' <summary>
    ''' Writes a program's moves into File10 for the graph window: 1011 for a feed move, 1012 for
    ''' a rapid one, and after each feed move a 1014 circle of radius r for the tool at the cut,
    ''' its centre offsetX behind the tip's X and r above its Z. Returns 1 when the program can't
    ''' be read.
    ''' </summary>
    Private Function NcPlot(ByVal path As String, ByVal offsetX As Double, ByVal r As Double) As Integer
        Dim moves As List(Of Double()) = ReadMoves(path, New Double() {0.0, 0.0, 0.0, RapidZ})
        If moves Is Nothing Then Return 1
        Using sw As New StreamWriter(Curdr & "\File10")
            For Each m As Double() In moves
                sw.WriteLine(If(m(0) = 1, "1011", "1012"))
                sw.WriteLine(NumLine(m(1), m(2), m(3), m(4), m(5), m(6)))
                If m(0) = 1 Then
                    sw.WriteLine("1014")
                    sw.WriteLine(NumLine(m(4) - offsetX, m(5), m(6) + r, r, 2))
                End If
            Next
            sw.WriteLine("-9999")
        End Using
        Return 0
    End Function

    ' One File10 line of numbers, separated by single spaces.
    Private Function NumLine(ByVal ParamArray v() As Double) As String
        Return Join(Array.ConvertAll(v, Function(x) CStr(Math.Round(x, 4))), " ")
    End Function

    ''' <summary>File10 from a program for a ball end mill of radius CutR2. Returns 1 when it can't be read.</summary>
    Public Function ncplot1(ByVal path As String) As Integer
        Return NcPlot(path, 0.0, CutR2)
    End Function

    ''' <summary>
    ''' File10 from a program for an end mill of diameter CutterD with the corner radius Corner; the
    ''' circle is the corner on the side toward -X, which cuts the chamfer. Returns 1 when it
    ''' can't be read.
    ''' </summary>
    Public Function ncplot2(ByVal path As String) As Integer
        Return NcPlot(path, CutterD / 2.0 - Corner, Corner)
    End Function

    ''' <summary>
    ''' The machining time of a program in minutes, from the tool position Pmd: feed moves at their
    ''' F, times G01Hosei, into FeedTime; rapid moves with each axis at its rate FastX, FastY or
    ''' FastZ and the slowest one taken, times G00Hosei, into RapidTime. Returns 1 when the
    ''' program can't be read.
    ''' </summary>
    Public Function GetNcTime(ByVal path As String) As Integer
        Dim moves As List(Of Double()) = ReadMoves(path, Pmd)
        If moves Is Nothing Then Return 1
        Try
            Dim rates() As Double = {0.0, CDbl(FastX), CDbl(FastY), CDbl(FastZ)}
            FeedTime = 0.0
            RapidTime = 0.0
            For Each m As Double() In moves
                If m(0) = 1 Then
                    If m(7) <= 0 Then Return 1
                    FeedTime = FeedTime + Math.Sqrt((m(4) - m(1)) ^ 2 + (m(5) - m(2)) ^ 2 + (m(6) - m(3)) ^ 2) / m(7)
                Else
                    Dim t As Double = 0.0
                    Dim k As Integer
                    For k = 1 To 3
                        If m(k + 3) <> m(k) Then t = Math.Max(t, Math.Abs(m(k + 3) - m(k)) / rates(k))
                    Next
                    RapidTime = RapidTime + t
                End If
            Next
            FeedTime = FeedTime * CDbl(G01Hosei)
            RapidTime = RapidTime * CDbl(G00Hosei)
        Catch ex As Exception
            Return 1
        End Try
        Return 0
    End Function
#End Region
End Module
