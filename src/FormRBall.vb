''' <summary>
''' Generates two NC programs for a ball end mill that cuts a rounded top edge blending into an
''' angled chamfer, and lets the user view, edit or time them. analysis reads and checks every text
''' box, then fills the shared variables that btnExe_Click, the display buttons and the time button
''' rely on, so each of them calls it first. btnExe_Click walks a unit vector around the round one
''' angular step per pass and writes the cutting passes to the first file and a single profile trace
''' to the check file. Load and FormClosing keep the inputs between sessions in RMentoriB.ini, and
''' both must use the same line order.
''' </summary>
Public Class FormRBall

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    ''' <summary>
    ''' Full path of the cutting program. It is set from the folder and file boxes only by analysis
    ''' and btnEdit_Click, so callers run one of them before using it.
    ''' </summary>
    Private FilePath As String
    ''' <summary>
    ''' Full path of the check program, set the same way by analysis and btnEditC_Click.
    ''' </summary>
    Private FilePath2 As String

    ''' <summary>
    ''' Validates all inputs, stores them in shared variables and derives the arc geometry. It
    ''' returns True only when every check passes. Each failure shows a message in the language
    ''' chosen by English and returns without changing any variable that comes after the failing
    ''' check.
    ''' </summary>
    Private Function analysis() As Boolean

        ' Every box is tested before any conversion, so one blank field stops the run before any
        ' shared value is overwritten.
        If (txtDia.Text = "" Or txtNokosi.Text = "" Or txtCLen.Text = "" Or txtAngle.Text = "" Or txtDepth.Text = "" Or _
        txtZrapid.Text = "" Or txtFeed.Text = "" Or txtSpeed.Text = "" Or txtYstart.Text = "" Or _
        txtYend.Text = "" Or txtZkirikomi.Text = "" Or txtDir.Text = "" Or txtFile.Text = "" Or txtFile2.Text = "" Or txtRad.Text = "") Then
            If English Then
                MsgBox("Fill out the Blank.", MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox("空白の項目があります。空白を埋めてください。", MsgBoxStyle.OkOnly, "エラー！")
            End If
            Return False
        End If

        Try
            ' CDbl and CInt throw on non-numeric text, and the Catch below reports it.
            AngD = CDbl(txtAngle.Text)
            ' Both ends are excluded: tan is zero at 0 degrees and unbounded at 90, and the
            ' geometry below divides by it.
            If (AngD <= 0 Or AngD >= 90) Then
                If English Then
                    MsgBox("Input Angle while 0 < Angle < 90 degrees.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("角度は０＜角度＜９０度　の範囲で入力して下さい。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                Return False
            End If

            CutterD = CDbl(txtDia.Text)
            If (CutterD <= 0) Then
                If English Then
                    MsgBox("Cutter Diameter is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("工具径が入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                Return False
            End If
            ' Half the diameter; it is later subtracted so that Z values place the ball tip rather
            ' than the ball centre.
            CutR2 = CutterD / 2.0# '' 工具半径
            ' Zero is allowed here, unlike the other sizes; it then leaves no stock and only
            ' enlarges Kr by the ball radius.
            NokosiRyo = CDbl(txtNokosi.Text) ''  荒加工後の残し量
            If NokosiRyo < 0 Then
                If English Then
                    MsgBox("Remainder is Minus Value. Input Plus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("残し量に、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                Return False
            End If

            LengX = CDbl(txtCLen.Text)
            If LengX <= 0 Then
                If English Then
                    MsgBox("C Length is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("Ｃ面長さが入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                Return False
            End If

            LengZ = CDbl(txtDepth.Text)
            If LengZ <= 0 Then
                If English Then
                    MsgBox("Depth is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("深さが入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                ' Exit Function leaves the Boolean result at its default, False, so callers stop
                ' here just as they do on the other checks.
                Exit Function
            End If

            RapidZ = CDbl(txtZrapid.Text)
            If RapidZ <= 0 Then ''　早送り高さ
                If English Then
                    MsgBox("Rapid Move Z Height is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("早送り高さ＞０ で入力してください。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                Return False
            End If

            ' CInt rounds, so a feed typed as 0.4 becomes 0 and is rejected by the next check.
            Feed = CInt(txtFeed.Text) ''   送り速度
            Speed = CInt(txtSpeed.Text) ''  回転数
            If Feed <= 0 Or Speed <= 0 Then
                If English Then
                    MsgBox("Feed Rate or Spindle Speed is Zero, or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("送り速度、または回転数が、０かマイナスです。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                Return False
            End If

            ' These two values are not range-checked; they only set where each pass starts and
            ' ends along Y.
            StartY = CDbl(txtYstart.Text) ''　Y軸開始点
            EndY = CDbl(txtYend.Text) '' Y軸終了点

            Zkirikomi = CDbl(txtZkirikomi.Text) ''  表面ピッチ
            If Zkirikomi <= 0 Then
                If English Then
                    MsgBox("Interval of Surface is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("表面ピッチが入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                Return False
            End If

            ' UpRad divides the pitch below, so it must be above zero.
            UpRad = CDbl(txtRad.Text)
            If UpRad <= 0 Then
                If English Then
                    MsgBox("Surface Radias is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("Ｒ取半径が入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                Return False
            End If

            ' way 1 lifts the tool after every pass; way 2 runs back and forth without lifting
            ' between passes.
            If RdoBtn1way.Checked Then
                way = 1
            Else
                way = 2
            End If

            ' G92 = 1 makes the programs start with a G92 that sets the current position as X0 Y0
            ' Z at the rapid height, instead of rapid moves to that position.
            If RdoBtnYes.Checked Then
                G92 = 1
            Else
                G92 = 0
            End If

            ' Both paths are rebuilt on each call, so later file checks use the folder and names
            ' that are currently in the boxes.
            FilePath = txtDir.Text & "\" & txtFile.Text
            FilePath2 = txtDir.Text & "\" & txtFile2.Text

            AngR = AngD * System.Math.PI / 180.0#

            TanG = System.Math.Tan(AngR)
            ' Length, angle and depth are entered separately, so this check rejects them unless
            ' tan(angle) × length is within 0.01 of depth. The LostFocus handlers below keep them
            ' consistent. For example, length 10 at 30 degrees needs a depth of about 5.774.
            If (Math.Abs(TanG * LengX - LengZ) > 0.01) Then
                If English Then
                    MsgBox("Relation of Length,Angle,Depth is broken. Because Length is changed last." & vbCrLf & "Input Angle or Depth Once more.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("長さ、角度、深さの関係が壊れています。後から、基準となる長さを変更しました。" & vbCrLf & "角度または深さを入れ直して下さい。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                Return False
            End If

            ' AngR is reused for a new purpose: the angle step whose arc length on the round
            ' radius equals the surface pitch. A pitch of 0.5 on radius 5 gives 0.1 rad.
            AngR = Zkirikomi / UpRad
            Dim AngRd As Double = AngD * System.Math.PI / 180.0#
            Dim Bx As Double
            Dim Atg As Double = System.Math.Tan(AngRd)
            sinL = System.Math.Sin(AngRd)
            cosL = System.Math.Cos(AngRd)
            ' Ax and Bx fix where the round's centre sits in X. With radius 5 at 45 degrees, Ax =
            ' 3.5355, Bx = 5 × 0.2929 / 1 = 1.4645 and DDx = 2.0711.
            Dim Ax As Double = UpRad * sinL
            Bx = UpRad * (1.0# - cosL) / Atg
            ' Because tan × Bx equals UpRad × (1 − cos), the arc that ends at the chamfer angle
            ' lands on the line from X = −LengX, Z = 0 down to X = 0, Z = −LengZ. The arc starts
            ' on Z = 0 at X = −LengX − DDx.
            DDx = Ax - Bx

            ' CInt rounds to the nearest whole number of steps. The next line then recomputes the step
            ' so that Nnx steps span exactly the chamfer angle. For 45 degrees (0.7854 rad) at 0.1 rad
            ' this gives 7.854, so Nnx = 8 and the step is 0.09817 rad. A pitch longer than the arc
            ' still takes one step.
            Nnx = Math.Max(1, CInt(AngRd / AngR))
            ' From here on, AngR, TanG, SinG and CosG describe the adjusted step that btnExe_Click
            ' applies once per pass.
            AngR = AngRd / Nnx
            TanG = System.Math.Tan(AngR)
            SinG = System.Math.Sin(AngR)
            CosG = System.Math.Cos(AngR)

            ' Kozai is built from the X extent of the chamfer length plus 40 and the Y range
            ' entered. Other code reads it; it is not used again in this form.
            Kozai = New Box(-LengX - 40.0#, StartY, 0.0#, EndY)

            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes the cutting program and then the check program from the values set by analysis. Both
    ''' files share the same header, and the positions in both are derived from the same rotation.
    ''' </summary>
    Private Sub btnExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExe.Click
        Dim Zpos As Double, Xpos As Double
        Dim YDir As Integer

        Dim sw As System.IO.StreamWriter

        Try
            If analysis() = False Then
                Exit Sub
            End If

            ' A single confirmation covers both files. OK lets both be overwritten, because a
            ' StreamWriter opened on a path replaces any existing content.
            If System.IO.File.Exists(FilePath) Or System.IO.File.Exists(FilePath2) Then
                If English Then
                    If MessageBox.Show("File Name is already exist.  Over Write? ", "Confirmation", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                Else
                    'キャンセルされたとき
                    If MessageBox.Show("ファイル名が既に存在します。上書きしますか？", "確認", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                End If
            End If

            Dim x1 As Double, y1 As Double, z1 As Double
            Dim x2 As Double, y2 As Double
            Dim Kr As Double

            Dim Sheet As Integer
            sw = New System.IO.StreamWriter(FilePath)

            ' z1 is the ball radius plus the remaining stock. Adding it to UpRad gives Kr, the
            ' radius on which the ball centre travels around the round.
            z1 = CutterD / 2.0# + NokosiRyo
            Kr = UpRad + z1
            ' (x1, y1) is a unit vector starting straight up, at angle 0. Each pass rotates it by
            ' the step angle, so after k passes it equals (sin kθ, cos kθ).
            y1 = 1.0#
            x1 = 0.0#
            YDir = 1

            ' Header lines in parentheses record the inputs as comments in the program. The
            ' spindle start, M03, follows the speed and feed words.
            sw.WriteLine("%")
            sw.WriteLine("(" & Format(UpRad, "0.00") & " R ANY ANGLE CHAMFER BALL)")
            sw.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.000") & "  ANGLE " & Format(AngD, "0.000") & "  DEPTH " & Format(LengZ, "0.000") & ")")
            sw.WriteLine("(BALL " & Format(CutterD, "0.00") & " PAI " & Format(NokosiRyo, "0.00") & " REMAINDER)")
            sw.WriteLine("(SURFACE INTERVAL " & Format(Zkirikomi, "0.00") & ")")
            sw.WriteLine("(Y START " & Format(StartY, "0.00") & "  Y END " & Format(EndY, "0.00") & ")")
            If G92 = 1 Then
                sw.WriteLine("G90G92X0Y0Z" & Format(RapidZ, "0.000"))
            Else
                sw.WriteLine("G90G00Z" & Format(RapidZ, "0.000"))
                sw.WriteLine("G00X0Y0")
            End If
            sw.WriteLine("S" & Format(Speed, "0"))
            sw.WriteLine("F" & Format(Feed, "0"))
            sw.WriteLine("M03")

            ' The loop runs Nnx passes, from one step past the top of the round to the full
            ' chamfer angle. The top position at angle 0 is not cut here; the check file traces
            ' it.
            For Sheet = 1 To Nnx
                ' This is a standard 2D rotation by the step angle. For a step of 0.1 rad from (0,
                ' 1), it gives x2 = 0.0998 and y2 = 0.9950.
                y2 = (y1 * CosG - x1 * SinG)
                x2 = (x1 * CosG + y1 * SinG)
                ' Kr is the round radius plus the ball radius plus the remainder. Subtracting CutR2
                ' gives the ball tip height rather than the ball centre height.
                Xpos = Kr * x2 - LengX - DDx
                ' At angle 0 this would give Kr − UpRad − CutR2, which equals the remaining stock.
                ' Larger angles drop the tip along the round. For example, with radius 5, ball 6
                ' and no stock at 45 degrees, the result is 8 × 0.7071 − 5 − 3 = −2.343.
                Zpos = (Kr * y2 - UpRad - CutR2)

                ' Each one-way pass rapids to 10 above the cut height, feeds down, feeds along Y
                ' to EndY and then rapids back up to the safe height.
                If way = 1 Then
                    sw.WriteLine("G00X" & Format(Xpos, "0.000") & "Y" & Format(StartY, "0.000"))
                    sw.WriteLine("G00Z" & Format(Zpos + 10.0#, "0.000"))
                    sw.WriteLine("G01Z" & Format(Zpos, "0.000"))
                    sw.WriteLine("G01Y" & Format(EndY, "0.000"))
                    sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                Else
                    ' Only the first back-and-forth pass approaches from above. Later passes step
                    ' to the next X and Z with a feed move, while still at the Y end where the
                    ' previous pass stopped.
                    If Sheet = 1 Then
                        sw.WriteLine("G00X" & Format(Xpos, "0.000") & "Y" & Format(StartY, "0.000"))
                        sw.WriteLine("G00Z" & Format(Zpos + 10.0#, "0.000"))
                        sw.WriteLine("G01Z" & Format(Zpos, "0.000"))
                    Else
                        sw.WriteLine("G01X" & Format(Xpos, "0.000") & "Z" & Format(Zpos, "0.000"))
                    End If
                    ' YDir flips sign each pass, so odd passes run toward EndY and even passes
                    ' toward StartY.
                    If YDir > 0.0# Then
                        sw.WriteLine("G01Y" & Format(EndY, "0.000"))
                    Else
                        sw.WriteLine("G01Y" & Format(StartY, "0.000"))
                    End If
                    YDir = YDir * -1.0#
                End If
                y1 = y2
                x1 = x2
            Next Sheet

            ' Back-and-forth passes never retract, so the tool is lifted once here before
            ' returning to X0 Y0.
            If way = 2 Then
                sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            End If
            sw.WriteLine("G00X0Y0")
            sw.WriteLine("M05")
            sw.WriteLine("M02")
            sw.WriteLine("%")
            sw.Close()


            ''' 確認用 チェック ファイル
            sw = New System.IO.StreamWriter(FilePath2)

            ' The check program repeats the same header, apart from the word CHECK, so both files
            ' can be told apart but describe the same inputs.
            sw.WriteLine("%")
            sw.WriteLine("(CHECK " & Format(UpRad, "0.00") & " R ANY ANGLE CHAMFER BALL)")
            sw.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.000") & "  ANGLE " & Format(AngD, "0.000") & "  DEPTH " & Format(LengZ, "0.000") & ")")
            sw.WriteLine("(BALL " & Format(CutterD, "0.00") & " PAI " & Format(NokosiRyo, "0.00") & " REMAINDER)")
            sw.WriteLine("(SURFACE INTERVAL " & Format(Zkirikomi, "0.00") & ")")
            sw.WriteLine("(Y START " & Format(StartY, "0.00") & "  Y END " & Format(EndY, "0.00") & ")")
            If G92 = 1 Then
                sw.WriteLine("G90G92X0Y0Z" & Format(RapidZ, "0.000"))
            Else
                sw.WriteLine("G90G00Z" & Format(RapidZ, "0.000"))
                sw.WriteLine("G00X0Y0")
            End If
            sw.WriteLine("S" & Format(Speed, "0"))
            sw.WriteLine("F" & Format(Feed, "0"))
            sw.WriteLine("M03")
            ' The vector is reset because the cutting loop left it at the full chamfer angle.
            y1 = 1.0#
            x1 = 0.0#
            ' Pass 0 is extra compared with the cutting loop. It cuts one straight line at the top
            ' height, then returns to StartY and descends again, so that the rest of the loop
            ' traces the round in X and Z at StartY only.
            For Sheet = 0 To Nnx
                If Sheet = 0 Then
                    ' This start uses −LengX rather than the arc start −LengX − DDx, so the first
                    ' arc move also moves DDx in X.
                    Xpos = -LengX
                    Zpos = Kr - UpRad - CutR2
                    sw.WriteLine("G00X" & Format(Xpos, "0.000") & "Y" & Format(StartY, "0.000"))
                    sw.WriteLine("G00Z" & Format(Zpos + 10.0#, "0.000"))
                    sw.WriteLine("G01Z" & Format(Zpos, "0.000"))
                    sw.WriteLine("G01Y" & Format(EndY, "0.000"))
                    sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                    sw.WriteLine("G00Y" & Format(StartY, "0.000"))
                    sw.WriteLine("G00Z" & Format(Zpos + 10.0#, "0.000"))
                    sw.WriteLine("G01Z" & Format(Zpos, "0.000"))
                Else
                    ' Same rotation and position formulas as the cutting loop, so each point of
                    ' the check trace matches a cutting pass.
                    y2 = (y1 * CosG - x1 * SinG)
                    x2 = (x1 * CosG + y1 * SinG)
                    Xpos = Kr * x2 - LengX - DDx
                    Zpos = (Kr * y2 - UpRad - CutR2)
                    y1 = y2
                    x1 = x2
                    sw.WriteLine("G01X" & Format(Xpos, "0.000") & "Z" & Format(Zpos, "0.000"))

                End If
            Next Sheet
            ' M01 is the optional stop code. The spindle is restarted with M03 before the retract
            ' and the return home.
            sw.WriteLine("M01")
            sw.WriteLine("M03")
            sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            sw.WriteLine("G00X0Y0")
            sw.WriteLine("M05")
            sw.WriteLine("M02")
            sw.WriteLine("%")
            sw.Close()

            If English Then
                MessageBox.Show("finished!", "Confirmation")
            Else
                MessageBox.Show("完了！", "確認")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the folder dialog at the folder currently typed, and copies the choice back only when
    ''' the user confirms.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        FolderBrowserDialog1.SelectedPath = txtDir.Text
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Closing runs FormClosing, which saves the inputs.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves every input to RMentoriB.ini in the application folder, one per line. FormRBall_Load
    ''' reads them back in exactly this order, so both methods must change together.
    ''' </summary>
    Private Sub FormRBall_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim sw As System.IO.StreamWriter
        ' RBallFlag is cleared on closing and set in Load.
        RBallFlag = False
        Try
            sw = New System.IO.StreamWriter(Curdr & "\RMentoriB.ini")
            sw.WriteLine(txtDia.Text)
            sw.WriteLine(txtFeed.Text)
            sw.WriteLine(txtSpeed.Text)
            sw.WriteLine(txtZkirikomi.Text)
            sw.WriteLine(txtNokosi.Text)
            sw.WriteLine(txtZrapid.Text)
            sw.WriteLine(txtCLen.Text)
            sw.WriteLine(txtAngle.Text)
            sw.WriteLine(txtDepth.Text)
            sw.WriteLine(txtYstart.Text)
            sw.WriteLine(txtYend.Text)
            sw.WriteLine(txtRad.Text)

            sw.WriteLine(txtDir.Text)
            sw.WriteLine(txtFile.Text)
            sw.WriteLine(txtFile2.Text)

            ' The flags are saved as the radio button states, not as the G92 and way variables, so
            ' they are current even if analysis never ran.
            If RdoBtnYes.Checked Then
                sw.WriteLine("1")
            Else
                sw.WriteLine("0")
            End If

            If RdoBtn1way.Checked Then
                sw.WriteLine("1")
            Else
                sw.WriteLine("2")
            End If

            sw.Close()
        Catch ex As Exception
            If English Then
                MsgBox(Curdr & "RMentoriB.ini file is can't Write." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox(Curdr & "RMentoriB.iniファイルが書き込めません。" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "エラー！")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Restores the saved inputs, then switches the captions to English when English is set. Curdr
    ''' is set here to the startup folder, and the ini reads and writes in this form depend on it.
    ''' </summary>
    Private Sub FormRBall_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sr As System.IO.StreamReader
        Curdr = Application.StartupPath
        RBallFlag = True
        Try
            ' The read order must match the write order in FormRBall_Load's counterpart,
            ' FormRBall_FormClosing: twelve numeric fields, folder, two file names, the G92 flag
            ' and the way flag.
            If System.IO.File.Exists(Curdr & "\RMentoriB.ini") Then
                sr = New System.IO.StreamReader(Curdr & "\RMentoriB.ini")
                txtDia.Text = sr.ReadLine
                txtFeed.Text = sr.ReadLine
                txtSpeed.Text = sr.ReadLine
                txtZkirikomi.Text = sr.ReadLine
                txtNokosi.Text = sr.ReadLine
                txtZrapid.Text = sr.ReadLine
                txtCLen.Text = sr.ReadLine
                txtAngle.Text = sr.ReadLine
                txtDepth.Text = sr.ReadLine
                txtYstart.Text = sr.ReadLine
                txtYend.Text = sr.ReadLine
                txtRad.Text = sr.ReadLine

                txtDir.Text = sr.ReadLine
                txtFile.Text = sr.ReadLine
                txtFile2.Text = sr.ReadLine
                ' Any value other than 1 selects No, and any way other than 1 selects 2way.
                G92 = CInt(sr.ReadLine)
                If G92 = 1 Then
                    RdoBtnYes.Checked = True
                Else
                    RdoBtnNo.Checked = True
                End If

                way = CInt(sr.ReadLine) ''   1 = 一方向   2 = 往復
                If way = 1 Then
                    RdoBtn1way.Checked = True
                Else
                    RdoBtn2way.Checked = True
                End If

                sr.Close()
            End If

            ' The captions are set inside the same Try, so an error while reading the ini skips
            ' them and leaves the designer text.
            If English Then
                Me.Text = "UPPER R ANGLE CHAMFER  BALL TOOL"
                Label1.Text = "UPPER R ANGLE  BALL"
                Label2.Text = "A. Diameter:"
                Label7.Text = "Feed Rate:"
                Label25.Text = "Spindle Speed:"
                Label9.Text = "C. Surface Interval:"
                Label31.Text = "D. Remainder:"

                Label4.Text = "Y Axis Start Point is Free."

                Label19.Text = "I. Rapid Move Height"
                Label20.Text = "J. Chamfer Length"
                Label34.Text = "J. Angle"
                Label36.Text = "J. Depth"
                Label27.Text = "K. Y Start Point"
                Label18.Text = "L. Y End Point"
                Label13.Text = "M. RADIUS"

                RdoBtnYes.Text = "Yes"
                RdoBtnNo.Text = "No"
                RdoBtn1way.Text = "1way"
                RdoBtn2way.Text = "2way"

                Label11.Text = "Check File:"

                Label16.Text = "File Name:"
                Label17.Text = "Write Folder:"

                btnRead.Text = "READ DATA"
                btnEditC.Text = "EDIT"
                btnEdit.Text = "EDIT"
                BtnTimeA.Text = "TIME"
                btnSelect.Text = "SELECT"
                BtnDisp.Text = "NC DISPLAY"
                BtnDispCheck.Text = "NC CHECK"
                btnExe.Text = "START"
                btnCancel.Text = "CANCEL"
            End If
        Catch ex As Exception
            If English Then
                MsgBox(Curdr & "\RMentoriB.ini can't read." & vbCrLf & ex.Message)
            Else
                MsgBox(Curdr & "\RMentoriB.iniファイルが読めません。" & vbCrLf & ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows the cutting program graphically. analysis runs first so that FilePath reflects the
    ''' current boxes. The file must already exist, because nothing is written here.
    ''' </summary>
    Private Sub BtnDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDisp.Click
        Dim FormNcGraphF As New FormGraphRMentori
        If analysis() = False Then
            Exit Sub
        End If

        If System.IO.File.Exists(FilePath) = False Then
            If English Then
                MessageBox.Show("There is no NC file.", "Confirmation")
            Else
                MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
            End If
            Exit Sub
        End If

        ' ncplot1 returning 1 means the file could not be processed, and the graph window is then
        ' not shown.
        If ncplot1(FilePath) = 1 Then
            If English Then
                MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Exit Sub
        End If

        FormNcGraphF.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same as BtnDisp_Click but for the check program at FilePath2.
    ''' </summary>
    Private Sub BtnDispCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDispCheck.Click
        Dim FormNcGraphF As New FormGraphRMentori
        If analysis() = False Then
            Exit Sub
        End If

        If System.IO.File.Exists(FilePath2) = False Then
            If English Then
                MessageBox.Show("There is no NC Check file.", "Confirmation")
            Else
                MessageBox.Show("ＮＣチェック ファイル名が存在しません。", "確認")
            End If
            Exit Sub
        End If

        If ncplot1(FilePath2) = 1 Then
            If English Then
                MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Exit Sub
        End If

        FormNcGraphF.ShowDialog()
    End Sub

    ''' <summary>
    ''' Treats the chamfer length as the reference: a new angle recomputes the depth as tan(angle) ×
    ''' length. For example, length 10 at 30 degrees gives 5.77350, which keeps analysis's
    ''' consistency check satisfied.
    ''' </summary>
    Private Sub txtAngle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAngle.LostFocus
        Try
            If Not txtAngle.Text = "" Then
                If txtCLen.Text = "" Then
                    If English Then
                        MessageBox.Show("First Input Length.", "Confirmation")
                    Else
                        MessageBox.Show("面長さを基準にしています。先に面長さを入力して下さい。", "確認")
                    End If
                    Exit Sub
                End If
                LengX = CDbl(txtCLen.Text)
                If LengX <= 0.0# Then
                    If English Then
                        MsgBox("Length is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("面長さが入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    Exit Sub
                End If
                AngD = CDbl(txtAngle.Text)
                If AngD <= 0 Or AngD >= 90 Then
                    If English Then
                        MsgBox("Input Angle while 0 < Angle < 90 degrees.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("角度は０＜角度＜９０度　の範囲で入力して下さい。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    Exit Sub
                End If
                AngR = AngD * System.Math.PI / 180.0#
                LengZ = System.Math.Tan(AngR) * LengX
                ' Five decimals keep the rounding far below the 0.01 tolerance that analysis
                ' allows.
                txtDepth.Text = Format(LengZ, "0.00000")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of txtAngle_LostFocus: a new depth recomputes the angle from the length. Length
    ''' 10 with depth 10 gives 45.00000 degrees.
    ''' </summary>
    Private Sub txtDepth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDepth.LostFocus
        Try
            If Not txtDepth.Text = "" Then
                If txtCLen.Text = "" Then
                    If English Then
                        MessageBox.Show("First Input Length.", "Confirmation")
                    Else
                        MessageBox.Show("面長さを基準にしています。先に面長さを入力して下さい。", "確認")
                    End If
                    Exit Sub
                End If
                LengX = CDbl(txtCLen.Text)
                If LengX <= 0 Then
                    If English Then
                        MsgBox("Length is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("面長さが入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    Exit Sub
                End If
                LengZ = CDbl(txtDepth.Text)
                If LengZ <= 0 Then
                    If English Then
                        MsgBox("Depth is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("深さが入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    Exit Sub
                End If
                ' Atan2 with both values positive always gives an angle strictly between 0 and 90
                ' degrees, the range analysis accepts.
                AngR = System.Math.Atan2(LengZ, LengX)
                AngD = AngR * 180.0# / System.Math.PI
                txtAngle.Text = Format(AngD, "0.00000")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the check program in the configured editor. The path is rebuilt from the boxes without
    ''' validating the other inputs.
    ''' </summary>
    Private Sub btnEditC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditC.Click
        If txtDir.Text = "" Or txtFile2.Text = "" Then
            If English Then
                MsgBox("Fill out the Directory & FileName.", MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", MsgBoxStyle.OkOnly, "エラー！")
            End If
            Exit Sub
        End If
        FilePath2 = txtDir.Text & "\" & txtFile2.Text
        ' The path is quoted so that folders containing spaces reach the editor as one argument.
        Shell(UseEditor & " """ & FilePath2 & """ ", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' Opens the cutting program in the configured editor, in the same way as btnEditC_Click.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If txtDir.Text = "" Or txtFile.Text = "" Then
            If English Then
                MsgBox("Fill out the Directory & FileName.", MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", MsgBoxStyle.OkOnly, "エラー！")
            End If
            Exit Sub
        End If
        FilePath = txtDir.Text & "\" & txtFile.Text
        Shell(UseEditor & " """ & FilePath & """ ", AppWinStyle.NormalFocus)

    End Sub

    ''' <summary>
    ''' Estimates the machining time of the cutting program. It needs analysis to succeed and the
    ''' file to already exist.
    ''' </summary>
    Private Sub BtnTimeA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTimeA.Click
        Dim FormNcTimeC As New FormNcTime
        If analysis() = False Then
            Exit Sub
        End If

        If System.IO.File.Exists(FilePath) = False Then
            If English Then
                MessageBox.Show("There is no NC file.", "Confirmation")
            Else
                MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
            End If
            Exit Sub
        End If

        ' The validated rapid height is passed in Pmd(3) before GetNcTime runs. GetNcTime
        ' returning 1 is treated as an error.
        DispModule.Pmd(3) = CommonModule.RapidZ
        If DispModule.GetNcTime(FilePath) = 1 Then
            If English Then
                MessageBox.Show("Ther is an Error. and Can't Excecute.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので実行できません。", "確認")
            End If
            Exit Sub
        End If

        FormNcTimeC.LblFile.Text = txtFile.Text
        FormNcTimeC.ShowDialog()
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim S As String
        ' Lines are stored from index 1, so the array holds at most 20 lines. A longer file goes
        ' out of range, and the Catch reports it as a read error.
        Dim Record(20) As String
        Dim I As Integer
        Dim sr As System.IO.StreamReader

        Try
            If System.IO.File.Exists(Curdr & "\Mentori.ini") Then
                sr = New System.IO.StreamReader(Curdr & "\Mentori.ini")
                I = 0
                Do
                    S = sr.ReadLine
                    If S Is Nothing Then Exit Do
                    I = I + 1
                    Record(I) = S
                Loop While S IsNot Nothing
                sr.Close()
                ' A line count other than 20 only warns; the fields are filled anyway. Records
                ' beyond the end of a short file stay Nothing.
                If I <> 20 Then
                    MsgBox("データの数が違うので、確認が必要です。")
                End If
                txtZrapid.Text = Record(10)
                txtCLen.Text = Record(11)
                txtAngle.Text = Record(12)
                txtDepth.Text = Record(13)
                txtYstart.Text = Record(14)
                txtYend.Text = Record(15)

            End If
        Catch ex As Exception
            If English Then
                MsgBox(Curdr & "\Mentori.ini can't read." & vbCrLf & ex.Message)
            Else
                MsgBox(Curdr & "\Mentori.iniファイルが読めません。" & vbCrLf & ex.Message)
            End If

        End Try
    End Sub

End Class
