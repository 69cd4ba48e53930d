Imports Mentori

''' <summary>The written programs read back: into File10 for the graph window, and into their time.</summary>
Public Class ReaderTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own fresh temporary folder, and Dispose deletes it with everything in it.
    ''' </summary>
    Private ReadOnly dir As String = NewFolder()

    <Fact>
    Public Sub TimeTakesFeedAtFAndRapidAtTheSlowestAxisTimesTheCorrections()
        ' FormCmenBall one way, length 2: feed 4 x 10 down, 4 x 100 along Y, 2 x sqrt 2 and 0.657
        ' across, 443.485 mm at F500; rapid X 1.071 at 10000, Z 376.464 at 5000, Y 3 x 100 at
        ' 10000, and the return to X0 Y0 at the slower Y: 0.1154 min.
        CommonModule.FastX = "10000" : CommonModule.FastY = "10000" : CommonModule.FastZ = "5000"
        ' The time is scaled by these corrections: feed minutes by G01Hosei (1.5) and rapid
        ' minutes by G00Hosei (2), as the two asserts below show.
        CommonModule.G00Hosei = "2" : CommonModule.G01Hosei = "1.5"
        Dim f As Form = Open("FormCmenBall", dir)
        CType(Field(f, "RdoBtn1way"), RadioButton).Checked = True
        ' The program has to be written to PROG.NC in dir before the time button can read it.
        Click(CType(Field(f, "btnExe"), Button))
        Dim shown As String() = Nothing
        ' The labels are read inside onDialog because Answered closes the window straight after
        ' calling it.
        Click(CType(Field(f, "BtnTimeA"), Button), onDialog:=Sub(d)
                                                                Dim t = CType(d, FormNcTime)
                                                                shown = {t.LblFile.Text, t.LblTotal.Text, t.LblFeed.Text, t.LblRapid.Text}
                                                            End Sub)
        f.Close()
        Assert.Equal(443.48533 / 500 * 1.5, DispModule.FeedTime, 5)
        Assert.Equal(0.1154 * 2, DispModule.RapidTime, 5)
        ' Feed is 443.485 / 500 x 1.5 = 1.3305 minutes and rapid is 0.1154 x 2 = 0.2308 minutes,
        ' each shown to two places. Their total, 1.5613, shows as 1.56.
        Assert.Equal({"PROG.NC", "1.56 分", "1.33 分", "0.23 分"}, shown)
    End Sub

    <Fact>
    Public Sub DisplayWritesFeedAndRapidMovesAndTheToolAtEachCut()
        ' A ball of radius 5 sits on the tip's Z; the corner radius 2 of a cutter of 10 stands
        ' 5 - 2 behind the tip's X.
        Dim f As Form = Open("FormCmenBall", dir)
        Click(CType(Field(f, "btnExe"), Button))
        Click(CType(Field(f, "BtnDisp"), Button))
        f.Close()
        ' Code 1012 heads a rapid line and 1011 a feed line, each given as start X Y Z then end X
        ' Y Z. Code 1014 places the ball at the point just cut, with Z raised by the ball radius
        ' 5, from -1 to 4.
        Holds(File.ReadAllLines(Path.Combine(Application.StartupPath, "File10")),
              "1012", "0 0 50 1.071 0 50", "1012", "1.071 0 50 1.071 0 9", "1011", "1.071 0 9 1.071 0 -1", "1014", "1.071 0 4 5 2",
              "1011", "1.071 0 -1 1.071 100 -1", "1014", "1.071 100 4 5 2")
        Assert.Equal("-9999", File.ReadAllLines(Path.Combine(Application.StartupPath, "File10")).Last())

        f = Open("FormRadius", dir)
        Click(CType(Field(f, "btnExe"), Button))
        Click(CType(Field(f, "BtnDisp"), Button))
        f.Close()
        ' For the corner radius the tool sits at X = 10 - 3 = 7 and Z = -1 + 2 = 1. After the cut
        ' to X4.138 it sits at X 1.138.
        Holds(File.ReadAllLines(Path.Combine(Application.StartupPath, "File10")),
              "1011", "10 0 9 10 0 -1", "1014", "7 0 1 2 2", "1011", "10 0 -1 4.138 0 -1", "1014", "1.138 0 1 2 2")
    End Sub

    <Fact>
    Public Sub UnreadableLineMakesEachReaderFailAndItsCallerSaySo()
        Dim bad As String = Path.Combine(dir, "BAD.NC")
        ' Each line on its own, between a valid start and end, must make both plot readers and the
        ' time reader return 1.
        For Each line In {"G01X1.000Q5.000", "G02X1.000Y1.000", "G01X1.0.0", "X1.000"}
            File.WriteAllLines(bad, {"%", "(BAD)", line, "M02", "%"})
            Assert.Equal({1, 1, 1}, {DispModule.ncplot1(bad), DispModule.ncplot2(bad), DispModule.GetNcTime(bad)})
        Next

        CommonModule.FastX = "10000" : CommonModule.FastY = "10000" : CommonModule.FastZ = "5000"
        CommonModule.G00Hosei = "1" : CommonModule.G01Hosei = "1"
        For Each name In {"FormBall", "FormCmenRadius"}
            Dim f As Form = Open(name, dir)
            Click(CType(Field(f, "btnExe"), Button))
            ' The bad line is appended after the closing %, and both written files must still fail
            ' to read. Each button then shows a single message box with its own text.
            File.AppendAllText(Path.Combine(dir, "PROG.NC"), "G01X1.000Q5.000" & vbLf)
            File.AppendAllText(Path.Combine(dir, "CHECK.NC"), "G01X1.000Q5.000" & vbLf)
            Assert.Equal({"エラーがあるので描画できません。"}, Click(CType(Field(f, "BtnDisp"), Button)))
            Assert.Equal({"エラーがあるので描画できません。"}, Click(CType(Field(f, "BtnDispCheck"), Button)))
            Assert.Equal({"エラーがあるので実行できません。"}, Click(CType(Field(f, "BtnTimeA"), Button)))
            f.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub
End Class
