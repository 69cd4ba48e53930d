Imports System.Drawing
Imports System.Reflection
Imports Mentori

''' <summary>The graph window, opened by NC DISPLAY on the program that FormBall wrote.</summary>
Public Class GraphTests
    Implements IDisposable

    ''' <summary>
    ''' Each test case gets a folder for the program that START writes; Dispose removes it.
    ''' </summary>
    Private ReadOnly dir As String = NewFolder()

    ' Runs check on the graph window that NC DISPLAY opens after START.
    Private Sub OnGraph(ByVal check As Action(Of FormGraphRMentori))
        ' FormBall with good input writes PROG.NC, which NC DISPLAY then draws.
        Dim f As Form = Open("FormBall", dir)
        Click(CType(Field(f, "btnExe"), Button))
        ' seen proves that the graph window was shown and check really ran; without it, a window
        ' that never opened would pass.
        Dim seen As Boolean = False
        Click(CType(Field(f, "BtnDisp"), Button), onDialog:=Sub(g)
                                                               seen = True
                                                               check(CType(g, FormGraphRMentori))
                                                           End Sub)
        f.Close()
        Assert.True(seen)
    End Sub

    ' How many pixels of each colour the picture shows.
    Private Shared Function Colours(ByVal g As FormGraphRMentori) As Dictionary(Of Color, Integer)
        Dim pb As PictureBox = g.PictureBox1
        Dim counts As New Dictionary(Of Color, Integer)
        ' The bitmap matches the picture box, and DrawToBitmap copies what the box shows at that
        ' moment, so each call reflects the latest toggles.
        Using bmp As New Bitmap(pb.Width, pb.Height)
            pb.DrawToBitmap(bmp, New Rectangle(0, 0, pb.Width, pb.Height))
            For Each c In {Color.Pink, Color.Magenta, Color.Cyan, Color.Yellow, Color.MediumBlue, Color.GreenYellow, Color.Red}
                ' Seeding every colour at zero makes a colour that is drawn nowhere read as 0
                ' instead of a missing key.
                counts(c) = 0
            Next
            For x As Integer = 0 To bmp.Width - 1
                For y As Integer = 0 To bmp.Height - 1
                    ' The colour is rebuilt from its ARGB value and compared as ARGB integers
                    ' because Color equality also compares names, so Color.Pink would not equal a
                    ' pixel of the same shade.
                    Dim c As Color = Color.FromArgb(bmp.GetPixel(x, y).ToArgb())
                    ' The keys are copied first, since changing a count while enumerating the
                    ' dictionary's own key collection would throw.
                    For Each k In counts.Keys.ToList()
                        If k.ToArgb() = c.ToArgb() Then counts(k) += 1
                    Next
                Next
            Next
        End Using
        Return counts
    End Function

    <Fact>
    Public Sub DisplayDrawsWorkpiecePathAndGuidesAndEachToggleHidesItsPart()
        OnGraph(Sub(g)
                    Dim all = Colours(g)
                    ' All seven colours must appear in the first drawing, or the toggles below
                    ' would have nothing to hide.
                    Assert.All(all, Sub(kv) Assert.True(kv.Value > 0, kv.Key.Name))
                    ' Each button must hide its colour completely, and a second click must bring
                    ' back exactly the first count.
                    For Each t In {(g.ToolBtnCarline, Color.MediumBlue), (g.ToolBtnCentLine, Color.GreenYellow), (g.ToolBtnAxis, Color.Red)}
                        t.Item1.PerformClick()
                        Assert.Equal(0, Colours(g)(t.Item2))
                        t.Item1.PerformClick()
                        Assert.Equal(all(t.Item2), Colours(g)(t.Item2))
                    Next
                    g.ToolBtnCir.PerformClick()
                    ' The circle toggle only has to lower the yellow count, not remove it.
                    Assert.True(Colours(g)(Color.Yellow) < all(Color.Yellow))
                    g.ToolBtnCir.PerformClick()
                    Assert.Equal(all(Color.Yellow), Colours(g)(Color.Yellow))
                End Sub)
    End Sub

    <Fact>
    Public Sub ViewButtonsShowTheirPlaneAndFitIt()
        ' Across and up, the drawing spans X -25 (the workpiece) to 8.536 (the ball at the end of
        ' the chamfer), Y 0 to 100 and Z -25 (the workpiece) to 50 (the rapid height).
        OnGraph(Sub(g)
                    ' From index 1, Area1 holds the least and greatest value across and then the
                    ' least and greatest value up; XZ, YZ and XY each take the spans given above.
                    For Each v In {(g.ToolXZ, {-25, 8.536, -25, 50.0}), (g.ToolYZ, {0, 100, -25, 50.0}), (g.ToolXY, {-25, 8.536, 0, 100.0})}
                        v.Item1.PerformClick()
                        For i As Integer = 1 To 4
                            Assert.Equal(v.Item2(i - 1), DispModule.Area1(i), 6)
                        Next
                        ' The scale fits the larger span with a 10% margin: if the picture were
                        ' 500 by 300 px, YZ would give min(0.9 × 500 / 100, 0.9 × 300 / 75) =
                        ' min(4.5, 3.6) = 3.6.
                        Dim fit As Double = Math.Min(0.9 * g.PictureBox1.Width / (v.Item2(1) - v.Item2(0)), 0.9 * g.PictureBox1.Height / (v.Item2(3) - v.Item2(2)))
                        Assert.Equal(fit, DispModule.Scal, 6)
                    Next
                End Sub)
    End Sub

    <Fact>
    Public Sub DragZoomsIntoTheBoxAndRedrawKeepsTheZoom()
        OnGraph(Sub(g)
                    Dim pb As PictureBox = g.PictureBox1
                    ' Calls the protected mouse handlers by reflection with a left-button event at
                    ' the given pixel.
                    Dim mouse = Sub(name As String, x As Integer, y As Integer) GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).
                                    Invoke(pb, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
                    Dim scal0 As Double = DispModule.Scal
                    ' A drag under 10 px, then a click: neither zooms.
                    mouse("OnMouseDown", 100, 100)
                    mouse("OnMouseMove", 105, 105)
                    mouse("OnMouseUp", 105, 105)
                    mouse("OnMouseDown", 300, 250)
                    mouse("OnMouseUp", 300, 250)
                    Assert.Equal(scal0, DispModule.Scal)
                    ' The world point at the middle of the box (100, 100) to (300, 250).
                    Dim wx As Double = (200 - DispModule.xp) / scal0
                    Dim wy As Double = (DispModule.yp - 175) / scal0
                    mouse("OnMouseDown", 100, 100)
                    mouse("OnMouseMove", 300, 250)
                    mouse("OnMouseUp", 300, 250)
                    ' The box is 200 by 150 px; dividing by the larger of its two fractions of the
                    ' picture makes the whole box fit, so for a 600 by 400 picture max(1/3, 0.375)
                    ' = 0.375 and the scale grows by 8/3.
                    Dim scal1 As Double = scal0 / Math.Max(200.0 / pb.Width, 150.0 / pb.Height)
                    Assert.Equal(scal1, DispModule.Scal, 6)
                    ' After the zoom, the middle of the box must sit at the rounded centre of the
                    ' picture.
                    Assert.Equal(CInt(pb.Width / 2.0), DispModule.xp + wx * scal1, 6)
                    Assert.Equal(CInt(pb.Height / 2.0), DispModule.yp - wy * scal1, 6)
                    g.ToolDisplay.PerformClick()
                    ' Redrawing must keep the zoomed scale instead of fitting the view again.
                    Assert.Equal(scal1, DispModule.Scal, 6)
                    Dim closing As Boolean = False
                    AddHandler g.FormClosing, Sub() closing = True
                    ' END must close the graph window, which raises FormClosing.
                    g.ToolEnd.PerformClick()
                    Assert.True(closing)
                End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub
End Class
