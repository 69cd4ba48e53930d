''' <summary>
''' START on each calculator, on its own code's worked examples, both ways and with and without
''' G92: the written program and the check program against values worked out by hand.
''' </summary>
Public Class ProgramTests
    ''' <summary>
    ''' Opening of a program without G92: absolute mode, a rapid up to Z50 and then to X0 Y0,
    ''' spindle speed, feed rate, spindle on.
    ''' </summary>
    Private Shared ReadOnly Head() As String = {"G90G00Z50.000", "G00X0Y0", "S3000", "F500", "M03"}
    ''' <summary>
    ''' With G92 the current point is declared to be X0 Y0 Z50 rather than moved to, so Head's two
    ''' rapid lines drop out.
    ''' </summary>
    Private Shared ReadOnly HeadG92() As String = {"G90G92X0Y0Z50.000", "S3000", "F500", "M03"}
    Private Shared ReadOnly Tail() As String = {"G00Z50.000", "G00X0Y0", "M05", "M02", "%"}
    ''' <summary>
    ''' The check program ends with an optional stop M01 and a spindle restart M03, followed by the
    ''' same closing lines as Tail.
    ''' </summary>
    Private Shared ReadOnly CheckTail() As String = {"M01", "M03", "G00Z50.000", "G00X0Y0", "M05", "M02", "%"}

    ''' <summary>
    ''' Across these tests, Start's second flag picks HeadG92 over Head. Its first flag picks passes
    ''' that lift to Z50 and return to Y0 after each pass, over zigzag passes that alternate Y100
    ''' and Y0 at depth.
    ''' </summary>
    <Fact>
    Public Sub RadiusCutsEachLevelInEvenPassesDownToTheCornerOfTheChamfer()
        ' Cutter 10, corner 2, 45 degrees, length 5: level Z-1 spans 5.1716 in X; standard width 1
        ' gives 5 passes of 1.0343, over the limit 1.02, so 6 passes of 0.8619. The last level is
        ' Z -(5 + 2 x 0.2929) = -5.586 at X 5 - 0.586 = 4.414.
        Dim w = Start("FormRadius", False, False)
        ' Each level is reached by a rapid to 10 above it and a feed for the last 10. At Z-1, X
        ' steps down by 0.862 (5.1716 / 6) from 4.138 to -0.172, which makes six passes.
        Holds(w(0), Head.Concat({"G00X10.000Y0.000", "G00Z9.000", "G01Z-1.000", "G01X4.138", "Y100.000", "G01X3.276", "Y0.000",
              "G01X2.414", "Y100.000", "G01X1.552", "Y0.000", "G01X0.690", "Y100.000", "G01X-0.172", "Y0.000", "G00Z50.000"}).ToArray())
        ' The last level is entered at Z4.414, which is -5.586 + 10, and is cut at X4.414, the
        ' chamfer's end point.
        Holds(w(0), {"G00Z4.414", "G01Z-5.586", "G01X4.414", "Y100.000"}.Concat(Tail).ToArray())
        ' The check program first feeds down to the final depth and stops there with M01, before
        ' running along Y at Z0.
        Holds(w(1), "G00X10.000Y0.000", "G00Z10.000", "G01Z0.000", "G01Z-5.586", "M01", "M03", "G00Z0.000", "G01X4.118", "Y100.000")
        ' It then traces the 45 degree face in steps of 1 in X and Z, starting one step above the
        ' first pass at X-1.172 Z0. The last step, to the corner point, is only 0.586.
        Holds(w(1), {"G00X-1.172Y0.000", "G00Z10.000", "G01Z0.000", "G01X-0.172Z-1.000", "G01X0.828Z-2.000", "G01X1.828Z-3.000",
              "G01X2.828Z-4.000", "G01X3.828Z-5.000", "G01X4.414Z-5.586"}.Concat(CheckTail).ToArray())

        ' One way with G92: each pass ends with a rapid to Z50 and back to Y0. The next pass is
        ' entered again from Z9, and its Y move is written with G01.
        w = Start("FormRadius", True, True)
        Holds(w(0), HeadG92.Concat({"G00X10.000Y0.000", "G00Z9.000", "G01Z-1.000", "G01X4.138", "G01Y100.000", "G00Z50.000",
              "G00Y0.000", "G00Z9.000", "G01Z-1.000", "G01X3.276", "G01Y100.000", "G00Z50.000"}).ToArray())
        Holds(w(0), {"G00Z4.414", "G01Z-5.586", "G01X4.414", "G01Y100.000", "G00Z50.000", "G00X0Y0", "M05", "M02", "%"})
    End Sub

    <Fact>
    Public Sub ChamferRadiusStepsTheLimitDownTheFortyFiveDegreeFace()
        ' Cutter 10, corner 5, length 3: the top limit is -(3 - 5 + 2.929) = -0.929, the last level
        ' Z -4.464 at X 3.536. Standard width 2 and limit 3 give 2 passes at Z-1 (4.929 / 2).
        Dim w = Start("FormCmenRadius", True, True, "txtMiniHaba", "2", "txtMaxHaba", "3")
        ' The two passes at Z-1 sit 2.465 apart (4.929 / 2), at X2.536 and X0.071. After the level
        ' the tool rapids back to X10 Y0 for the next one.
        Holds(w(0), HeadG92.Concat({"G00X10.000Y0.000", "G00Z9.000", "G01Z-1.000", "G01X2.536", "G01Y100.000", "G00Z50.000",
              "G00Y0.000", "G00Z9.000", "G01Z-1.000", "G01X0.071", "G01Y100.000", "G00Z50.000", "G00X10.000Y0.000"}).ToArray())
        ' The last level is approached at Z5.536, which is 10 above -4.464.
        Holds(w(0), "G00X10.000Y0.000", "G00Z5.536", "G01Z-4.464", "G01X3.536", "G01Y100.000", "G00Z50.000", "G00X0Y0", "M05", "M02", "%")
        ' In the check program the second pass at Z0 runs at X-0.929, the top limit worked out
        ' above.
        Holds(w(1), HeadG92.Concat({"G00X10.000Y0.000", "G00Z10.000", "G01Z0.000", "G01Z-4.464", "M01", "M03", "G00Z0.000",
              "G01X2.036", "G01Y100.000", "G00Z50.000", "G00Y0.000", "G00Z10.000", "G01Z0.000", "G01X-0.929", "G01Y100.000", "G00Z50.000"}).ToArray())
        ' The face is traced from X-0.929 Z0 in steps of 1. The last step, to X3.536 Z-4.464, is
        ' 0.465 in both axes.
        Holds(w(1), {"G00X-0.929Y0.000", "G00Z10.000", "G01Z0.000", "G01X0.071Z-1.000", "G01X1.071Z-2.000", "G01X2.071Z-3.000",
              "G01X3.071Z-4.000", "G01X3.536Z-4.464"}.Concat(CheckTail).ToArray())

        w = Start("FormCmenRadius", False, False)
        ' Zigzag without G92: the level at Z-1 also finishes at X0.071 before the rapid out to
        ' Z50.
        Holds(w(0), Head.Concat({"G00X10.000Y0.000", "G00Z9.000", "G01Z-1.000", "G01X0.071", "Y100.000", "G00Z50.000"}).ToArray())
        Holds(w(0), {"G00Z5.536", "G01Z-4.464", "G01X3.536", "Y100.000"}.Concat(Tail).ToArray())
    End Sub

    <Fact>
    Public Sub BallFollowsTheChamferFromItsFirstStepToItsEnd()
        ' Ball 10, length 5, 45 degrees: Yo -2.929, the end Z -6.464 at X 3.536; a Z down of 1
        ' moves the first pass to Z-1 and X-1.929.
        Dim w = Start("FormBall", False, False)
        ' Each zigzag step moves +1 in X and -1 in Z along the face, then runs Y the other way at
        ' depth. The last step, to X3.536 Z-6.464, is only 0.465.
        Holds(w(0), Head.Concat({"G00X-1.929Y0.000", "G00Z9.000", "G01Z-1.000", "G01Y100.000", "G01X-0.929Z-2.000", "G01Y0.000",
              "G01X0.071Z-3.000", "G01Y100.000", "G01X1.071Z-4.000", "G01Y0.000", "G01X2.071Z-5.000", "G01Y100.000",
              "G01X3.071Z-6.000", "G01Y0.000", "G01X3.536Z-6.464", "G01Y100.000"}).Concat(Tail).ToArray())
        ' The check program runs once along Y at Yo, X-2.929 Z0, then traces the same face points
        ' from there in one chain of feeds.
        Holds(w(1), {"G00X-2.929Y0.000", "G00Z10.000", "G01Z0.000", "Y100.000", "G00Z50.000", "G00Y0.000", "G00Z10.000",
              "G01X-2.929Z0.000", "G01X-1.929Z-1.000", "G01X-0.929Z-2.000", "G01X0.071Z-3.000", "G01X1.071Z-4.000",
              "G01X2.071Z-5.000", "G01X3.071Z-6.000", "G01X3.536Z-6.464"}.Concat(CheckTail).ToArray())

        w = Start("FormBall", True, True)
        ' One way, each later pass goes back down to the level of the pass before (Z-1), then
        ' feeds along the face to the next point, X-0.929 Z-2.
        Holds(w(0), HeadG92.Concat({"G00X-1.929Y0.000", "G00Z9.000", "G01Z-1.000", "G01Y100.000", "G00Z50.000",
              "G00Y0.000", "G00Z9.000", "G01Z-1.000", "G01X-0.929Z-2.000", "G01Y100.000", "G00Z50.000"}).ToArray())
        ' So the last pass is entered at Z4.000, 10 above the previous level Z-6, and its feed
        ' ends on the chamfer's end point.
        Holds(w(0), "G00Y0.000", "G00Z4.000", "G01Z-6.000", "G01X3.536Z-6.464", "G01Y100.000", "G00Z50.000", "G00X0Y0", "M05", "M02", "%")
    End Sub

    <Fact>
    Public Sub ChamferBallStartsOneStepDownAndEndsOnTheFace()
        ' Ball 10, length 2: start X 0.071, end Z -3.464 at X 3.536.
        Dim w = Start("FormCmenBall", False, True)
        ' The first pass lies one step down from the start X0.071, at X1.071 Z-1. Three steps of 1
        ' and a last step of 0.465 reach the end.
        Holds(w(0), HeadG92.Concat({"G00X1.071Y0.000", "G00Z9.000", "G01Z-1.000", "G01Y100.000", "G01X2.071Z-2.000", "G01Y0.000",
              "G01X3.071Z-3.000", "G01Y100.000", "G01X3.536Z-3.464", "G01Y0.000"}).Concat(Tail).ToArray())
        ' The check program starts at the start point itself, at Z0, one step above the first
        ' pass.
        Holds(w(1), {"G00X0.071Y0.000", "G00Z10.000", "G01Z0.000", "G01Y100.000", "G00Z50.000", "G00Y0.000", "G00Z10.000",
              "G01X0.071Z0.000", "G01X1.071Z-1.000", "G01X2.071Z-2.000", "G01X3.071Z-3.000", "G01X3.536Z-3.464"}.Concat(CheckTail).ToArray())

        w = Start("FormCmenBall", True, False)
        Holds(w(0), Head.Concat({"G00X1.071Y0.000", "G00Z9.000", "G01Z-1.000", "G01Y100.000", "G00Z50.000",
              "G00Y0.000", "G00Z9.000", "G01Z-1.000", "G01X2.071Z-2.000", "G01Y100.000", "G00Z50.000"}).ToArray())
        ' The last pass is entered at Z7, 10 above the previous level Z-3.
        Holds(w(0), "G00Y0.000", "G00Z7.000", "G01Z-3.000", "G01X3.536Z-3.464", "G01Y100.000", "G00Z50.000", "G00X0Y0", "M05", "M02", "%")
    End Sub

    <Fact>
    Public Sub UpperRadiusBallTurnsRoundTheRadiusInEqualSteps()
        ' R 2 at 45 degrees: DDx = 2 tan 22.5 = 0.828; pitch 0.2 gives 0.1 rad, 7.85 steps, so 8
        ' of 5.625 degrees on the ball centre's radius 7. First X 7 sin 5.625 - 5.828 = -5.142,
        ' Z 7 cos 5.625 - 7 = -0.034; last X -0.879, Z -2.050.
        Dim w = Start("FormRBall", True, False)
        ' Second step, at 11.25 degrees: X = 7 sin 11.25 - 5.828 = -4.463 and Z = 7 cos 11.25 - 7
        ' = -0.135. Each step is approached by a rapid to 10 above its Z.
        Holds(w(0), Head.Concat({"G00X-5.142Y0.000", "G00Z9.966", "G01Z-0.034", "G01Y100.000", "G00Z50.000",
              "G00X-4.463Y0.000", "G00Z9.865", "G01Z-0.135", "G01Y100.000", "G00Z50.000"}).ToArray())
        ' The last step is at 45 degrees: 7 sin 45 - 5.828 = -0.879 and 7 cos 45 - 7 = -2.050.
        Holds(w(0), "G00X-0.879Y0.000", "G00Z7.950", "G01Z-2.050", "G01Y100.000", "G00Z50.000", "G00X0Y0", "M05", "M02", "%")
        ' One way writes one G01Y100.000 per step, so there are eight.
        Assert.Equal(8, w(0).Count(Function(l) l = "G01Y100.000"))
        ' The check program first runs along Y at X-5 Z0, then chains all eight arc points.
        Holds(w(1), {"G00X-5.000Y0.000", "G00Z10.000", "G01Z0.000", "G01Y100.000", "G00Z50.000", "G00Y0.000", "G00Z10.000",
              "G01Z0.000", "G01X-5.142Z-0.034", "G01X-4.463Z-0.135", "G01X-3.796Z-0.301", "G01X-3.150Z-0.533",
              "G01X-2.529Z-0.827", "G01X-1.939Z-1.180", "G01X-1.388Z-1.589", "G01X-0.879Z-2.050"}.Concat(CheckTail).ToArray())

        w = Start("FormRBall", False, True)
        ' Zigzag feeds straight from one step to the next, then runs Y back to 0 at depth.
        Holds(w(0), HeadG92.Concat({"G00X-5.142Y0.000", "G00Z9.966", "G01Z-0.034", "G01Y100.000", "G01X-4.463Z-0.135", "G01Y0.000"}).ToArray())
        Holds(w(0), {"G01X-0.879Z-2.050", "G01Y0.000"}.Concat(Tail).ToArray())
    End Sub

    <Fact>
    Public Sub LowerRadiusBallTurnsFromTheChamferDownToTheSide()
        ' R 5 at 45 degrees: DDx = 2.071; the fillet turns 45 degrees in 8 steps on the ball
        ' centre's radius 10 about (-5, -7.071). First at 39.375 degrees: X 2.730, Z -5.727; last
        ' at 0: X 5, Z -12.071. The check program starts at 45 degrees: X 2.071, Z -5.
        Dim w = Start("FormRBallL", False, True)
        ' With angle a falling from 39.375 to 0, X = -5 + 10 cos a and Z = -12.071 + 10 sin a. At
        ' 33.75 degrees this gives X 3.315 and Z -6.515.
        Holds(w(0), HeadG92.Concat({"G00X2.730Y0.000", "G00Z4.273", "G01Z-5.727", "G01Y100.000", "G01X3.315Z-6.515", "G01Y0.000"}).ToArray())
        Holds(w(0), {"G01X5.000Z-12.071", "G01Y0.000"}.Concat(Tail).ToArray())
        ' At 45 degrees the same formulas give X2.071 Z-5, which is where the check program
        ' starts; it also runs along Y first.
        Holds(w(1), {"G00X2.071Y0.000", "G00Z5.000", "G01Z-5.000", "G01Y100.000", "G00Z50.000", "G00Y0.000", "G00Z5.000",
              "G01Z-5.000", "G01X2.730Z-5.727", "G01X3.315Z-6.515", "G01X3.819Z-7.357", "G01X4.239Z-8.244",
              "G01X4.569Z-9.168", "G01X4.808Z-10.120", "G01X4.952Z-11.091", "G01X5.000Z-12.071"}.Concat(CheckTail).ToArray())

        w = Start("FormRBallL", True, False)
        Holds(w(0), Head.Concat({"G00X2.730Y0.000", "G00Z4.273", "G01Z-5.727", "G01Y100.000", "G00Z50.000"}).ToArray())
        ' The last pass is entered at Z-2.071, 10 above -12.071.
        Holds(w(0), "G00X5.000Y0.000", "G00Z-2.071", "G01Z-12.071", "G01Y100.000", "G00Z50.000", "G00X0Y0", "M05", "M02", "%")
        Assert.Equal(8, w(0).Count(Function(l) l = "G01Y100.000"))
    End Sub

    <Fact>
    Public Sub UpperRadiusChamferBallEndsOnTheFortyFiveDegreeFace()
        ' R 5: DDx 2.071, 8 steps of 5.625 degrees on radius 10: first X 0.980 - 7.071 = -6.091,
        ' Z 9.952 - 10 = -0.048; last X 0, Z -2.929.
        Dim w = Start("FormRCmenBall", False, False)
        ' Second step, at 11.25 degrees: X = 10 sin 11.25 - 7.071 = -5.120 and Z = 10 cos 11.25 -
        ' 10 = -0.192.
        Holds(w(0), Head.Concat({"G00X-6.091Y0.000", "G00Z9.952", "G01Z-0.048", "G01Y100.000", "G01X-5.120Z-0.192", "G01Y0.000"}).ToArray())
        Holds(w(0), {"G01X0.000Z-2.929", "G01Y0.000"}.Concat(Tail).ToArray())
        ' The check program runs along Y at X-5 Z0 before chaining the arc points.
        Holds(w(1), "G00X-5.000Y0.000", "G00Z10.000", "G01Z0.000", "G01Y100.000", "G00Z50.000", "G00Y0.000", "G00Z10.000",
              "G01Z0.000", "G01X-6.091Z-0.048")
        ' The second-last point is at 39.375 degrees: X = 10 sin 39.375 - 7.071 = -0.727 and Z =
        ' 10 cos 39.375 - 10 = -2.270.
        Holds(w(1), {"G01X-0.727Z-2.270", "G01X0.000Z-2.929"}.Concat(CheckTail).ToArray())

        w = Start("FormRCmenBall", True, True)
        ' One way, the next pass is reached by a single rapid that sets X and returns Y to 0.
        Holds(w(0), HeadG92.Concat({"G00X-6.091Y0.000", "G00Z9.952", "G01Z-0.048", "G01Y100.000", "G00Z50.000", "G00X-5.120Y0.000"}).ToArray())
        Holds(w(0), "G00X0.000Y0.000", "G00Z7.071", "G01Z-2.929", "G01Y100.000", "G00Z50.000", "G00X0Y0", "M05", "M02", "%")
    End Sub

    <Fact>
    Public Sub LowerRadiusChamferBallEndsOnTheSide()
        ' R 5, ball 6, pitch 0.2: 0.7854 / 0.04 = 19.6, so 20 steps of 2.25 degrees on radius 8.
        ' First at 42.75 degrees: X 0.875, Z -1.641; last X 8 - 5 = 3, Z -2 - 2.071 - 3 = -7.071.
        Dim w = Start("FormRCmenBallL", True, False)
        ' With a falling in steps of 2.25 degrees, X = 8 cos a - 5 and Z = 8 sin a - 7.071. At
        ' 40.5 degrees X is 1.083.
        Holds(w(0), Head.Concat({"G00X0.875Y0.000", "G00Z8.359", "G01Z-1.641", "G01Y100.000", "G00Z50.000", "G00X1.083Y0.000"}).ToArray())
        ' The last pass is entered at Z2.929, 10 above -7.071.
        Holds(w(0), "G00X3.000Y0.000", "G00Z2.929", "G01Z-7.071", "G01Y100.000", "G00Z50.000", "G00X0Y0", "M05", "M02", "%")
        Assert.Equal(20, w(0).Count(Function(l) l = "G01Y100.000"))
        ' The check program starts at 45 degrees: X = 8 cos 45 - 5 = 0.657 and Z = 8 sin 45 -
        ' 7.071 = -1.414.
        Holds(w(1), "G00X0.657Y0.000", "G00Z8.586", "G01Z-1.414", "G01Y100.000", "G00Z50.000", "G00Y0.000", "G00Z8.586", "G01Z-1.414", "G01X0.875Z-1.641")
        ' The second-last point is at 2.25 degrees: X = 8 cos 2.25 - 5 = 2.994 and Z = 8 sin 2.25
        ' - 7.071 = -6.757.
        Holds(w(1), {"G01X2.994Z-6.757", "G01X3.000Z-7.071"}.Concat(CheckTail).ToArray())

        w = Start("FormRCmenBallL", False, True)
        Holds(w(0), HeadG92.Concat({"G00X0.875Y0.000", "G00Z8.359", "G01Z-1.641", "G01Y100.000", "G01X1.083Z-1.875", "G01Y0.000"}).ToArray())
        Holds(w(0), {"G01X3.000Z-7.071", "G01Y0.000"}.Concat(Tail).ToArray())
    End Sub
End Class
