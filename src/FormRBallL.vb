' Builds two G-code text files for machining a rounded edge on an angled chamfer with a ball-end
' cutter, and keeps the form's settings between sessions. analysis checks every input and fills
' shared module-level variables: the geometry, feed, speed, step angle, pass count and plot box.
' btnExe_Click, the display buttons and the time button then read those variables, so each of them
' calls analysis first. The two LostFocus handlers keep angle and depth consistent with the
' chamfer length, which analysis later checks again. Settings are saved to RMentoriBL.ini on
' closing and read back on load, in the same line order.
Imports System.IO

Public Class FormRBallL
    ''' <summary>
    ''' Full path of the cutting program, built from the folder box and the first file name by
    ''' analysis and btnEdit_Click.
    ''' </summary>
    Private FilePath As String
    ''' <summary>
    ''' Full path of the check program, built from the folder box and the second file name by
    ''' analysis and btnEditC_Click.
    ''' </summary>
    Private FilePath2 As String

    ''' <summary>
    ''' Returns True only when every field is filled and in range. On the way it sets all the shared
    ''' values that the writers, plot and time routines use. Each failed check shows a message in
    ''' the selected language and returns False at once, so later values are left as they were.
    ''' </summary>
    Private Function analysis() As Boolean
        ' Or evaluates every operand, so all fifteen boxes are tested. A single blank stops the
        ' run before any numeric conversion.
        If txtDia.Text = "" Or txtNokosi.Text = "" Or txtCLen.Text = "" Or _
        txtAngle.Text = "" Or txtDepth.Text = "" Or txtZrapid.Text = "" Or txtFeed.Text = "" Or _
        txtSpeed.Text = "" Or txtYstart.Text = "" Or txtYend.Text = "" Or _
        txtZkirikomi.Text = "" Or txtDir.Text = "" Or txtFile.Text = "" Or txtFile2.Text = "" Or _
        txtRad.Text = "" Then
            If English Then
                Call MsgBox("Fill out the Blank.", , "Error!")
            Else
                Call MsgBox("空白の項目があります。空白を埋めてください。", , "エラー！")
            End If
            Return False
        End If

        ' Each assignment below converts box text to a number implicitly. Non-numeric text throws,
        ' and the Catch at the end shows the exception message and returns False.
        Try
            AngD = txtAngle.Text
            If AngD <= 0.0 Or AngD >= 90.0 Then
                If English Then
                    Call MsgBox("Input Angle while 0 < Angle < 90 degrees.", , "Error!")
                Else
                    Call MsgBox("角度は０＜角度＜９０度　の範囲で入力して下さい。", , "エラー！")
                End If
                Return False
            End If
            CutterD = txtDia.Text
            If CutterD <= 0.0 Then
                If English Then
                    Call MsgBox("Cutter Diameter is 0 or Minus Value.", , "Error!")
                Else
                    Call MsgBox("工具径が入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If
            ' Ball radius; it is subtracted from every Z so that the written Z refers to the ball
            ' tip rather than its centre.
            CutR2 = CutterD / 2.0
            NokosiRyo = txtNokosi.Text
            If NokosiRyo < 0.0 Then
                If English Then
                    Call MsgBox("Remainder is Minus Value. Input Plus Value.", , "Error!")
                Else
                    Call MsgBox("残し量に、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If
            LengX = txtCLen.Text
            If LengX <= 0.0 Then
                If English Then
                    Call MsgBox("C Length is 0 or Minus Value.", , "Error!")
                Else
                    Call MsgBox("Ｃ面長さが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If
            LengZ = txtDepth.Text
            If LengZ <= 0.0 Then
                If English Then
                    Call MsgBox("Depth is 0 or Minus Value.", , "Error!")
                Else
                    Call MsgBox("深さが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If
            RapidZ = txtZrapid.Text
            If RapidZ <= 0.0 Then
                If English Then
                    Call MsgBox("Rapid Move Z Height is 0 or Minus Value.", , "Error!")
                Else
                    Call MsgBox("早送り高さ＞０ で入力してください。", , "エラー！")
                End If
                Return False
            End If
            Feed = txtFeed.Text
            Speed = txtSpeed.Text
            If Feed <= 0 Or Speed <= 0 Then
                If English Then
                    Call MsgBox("Feed Rate or Spindle Speed is Zero, or Minus Value.", , "Error!")
                Else
                    Call MsgBox("送り速度、または回転数が、０かマイナスです。", , "エラー！")
                End If
                Return False
            End If
            StartY = txtYstart.Text
            EndY = txtYend.Text
            Zkirikomi = txtZkirikomi.Text
            If Zkirikomi <= 0.0 Then
                If English Then
                    Call MsgBox("Interval of Surface is 0 or Minus Value.", , "Error!")
                Else
                    Call MsgBox("表面ピッチが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If
            UpRad = txtRad.Text
            If UpRad <= 0.0 Then
                If English Then
                    Call MsgBox("Surface Radias is 0 or Minus Value.", , "Error!")
                Else
                    Call MsgBox("Ｒ取半径が入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If

            ' way 1 retracts after every pass; way 2 stays down and alternates Y direction. G92
            ' selects which program header is written.
            If RdoBtn1way.Checked Then
                way = 1
            Else
                way = 2
            End If
            If RdoBtnYes.Checked Then
                G92 = 1
            Else
                G92 = 0
            End If

            ' Paths are plain folder + backslash + name joins, so a folder ending in a backslash
            ' gives a doubled separator.
            FilePath = txtDir.Text + "\" & txtFile.Text
            FilePath2 = txtDir.Text + "\" & txtFile2.Text
            AngR = AngD * Math.PI / 180.0
            TanG = Math.Tan(AngR)
            ' Depth must equal tan(angle) x length within 0.01. Example: length 5 at 45 degrees
            ' needs depth 5, so 5.005 passes and 5.02 fails. Values written by the LostFocus
            ' handlers carry five decimals and stay well inside this tolerance.
            If Math.Abs(TanG * LengX - LengZ) > 0.01 Then
                If English Then
                    Call MsgBox("Relation of Length,Angle,Depth is broken. Because Length is changed last." + vbCrLf + "Input Angle or Depth Once more.", , "Error!")
                Else
                    Call MsgBox("長さ、角度、深さの関係が壊れています。後から、基準となる長さを変更しました。" + vbCrLf + "角度または深さを入れ直して下さい。", , "エラー！")
                End If
                Return False
            End If

            '-----------------------------------------------------------------------------
            AngR = Zkirikomi / UpRad
            ' LAng is the complement of the chamfer angle: the arc the fillet turns through
            ' between the chamfer face and the vertical.
            Dim LAng, Ltan, Lx, Lz As Double
            LAng = (90.0 - AngD) * Math.PI / 180.0
            Ltan = Math.Tan(LAng)
            sinL = Math.Sin(LAng)
            cosL = Math.Cos(LAng)
            Lx = UpRad * sinL
            Lz = UpRad * (1.0 - cosL) / Ltan
            ' Example with R5 at 45 degrees: LAng 0.7854, so Lx = 5 x 0.7071 = 3.5355 and Lz = 5 x
            ' 0.2929 / 1 = 1.4645. DDx is then 2.0711, and every Z below is lowered by it.
            DDx = Lx - Lz '基準の工具位置のずれ
            ' AngR is the step angle here: an arc of Zkirikomi on radius UpRad. Example: pitch 0.5 on
            ' R5 gives 0.1 rad; at 45 degrees LAng is 0.7854, so Nnx is about 7.85. A pitch longer
            ' than the arc still takes one step.
            Nnx = Math.Max(1, LAng / AngR)
            ' The step angle is taken back from Nnx, so the passes that count up to Nnx advance LAng /
            ' Nnx each. SinG and CosG below are used by both writers in btnExe_Click.
            AngR = LAng / Nnx
            TanG = Math.Tan(AngR)
            SinG = Math.Sin(AngR)
            CosG = Math.Cos(AngR)
            'グラフ作成に使うので、座標軸の位置は最大加工点からのマージンをとる
            Kozai = New Box(-(LengX + 40.0), StartY, 0.0, EndY)

            ' Reaching here means FilePath, FilePath2 and every derived value belong to the
            ' current inputs.
            Return True
        Catch ex As Exception
            Call MsgBox(ex.Message)
            Return False
        End Try
    End Function

    Private Sub btnExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExe.Click
        Try
            ' analysis reports non-numeric input itself and returns False.
            If analysis() = False Then Return

            'ファイルが同じ名前で存在していたら警告を出す
            If File.Exists(FilePath) = True Or File.Exists(FilePath2) = True Then
                If English Then
                    If MessageBox.Show("File Name is already exist.  Over Write? ", "Confirmation", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                        Return
                    End If
                Else
                    If MessageBox.Show("ファイル名が既に存在します。上書きしますか？", "確認", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                        Return
                    End If
                End If
            End If

            Dim Xpos, Zpos, sinN, cosN, sinA, cosA, Xr2, Xr3 As Double
            Dim Sheet As Integer
            ' The cutting program is written completely and closed before the check program is
            ' opened, and both reuse the same sw variable.
            Dim sw As StreamWriter = New StreamWriter(FilePath)
            '----------------------------------------------------------
            Xr2 = CutterD / 2.0 + NokosiRyo
            Xr3 = UpRad + Xr2
            sinA = sinL
            cosA = cosL
            Dim YDir As Integer = 1

            sw.WriteLine("%")
            sw.WriteLine("(LOWER " & Format(UpRad, "0.00") & " R ANY ANGLE CHAMFER BALL)")
            sw.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.000") _
                            & "  ANGLE " & Format(AngD, "0.000") & "  DEPTH " & Format(LengZ, "0.000") & ")")
            sw.WriteLine("(BALL " & Format(CutterD, "0.00") & " PAI " _
                         & Format(NokosiRyo, "0.00") & " REMAINDER)")
            sw.WriteLine("(SURFACE INTERVAL " & Format(Zkirikomi, "0.00") & ")")
            sw.WriteLine("(Y START " & Format(StartY, "0.00") & "  Y END " & Format(EndY, "0.00") & ")")

            ' With G92 the current position is declared as X0 Y0 at the rapid height. Otherwise
            ' the program moves there in absolute coordinates, rising in Z first and then moving
            ' in X and Y.
            If G92 = 1 Then
                sw.WriteLine("G90G92X0Y0Z" & Format(RapidZ, "0.000"))
            Else
                sw.WriteLine("G90G00Z" & Format(RapidZ, "0.000"))
                sw.WriteLine("G00X0Y0")
            End If
            ' Speed and feed are written as whole numbers ("0" format), followed by M03 to start
            ' the spindle.
            sw.WriteLine("S" & Format(Speed, "0"))
            sw.WriteLine("F" & Format(Feed, "0"))
            sw.WriteLine("M03")

            'サークルカットの計算
            For Sheet = 1 To Nnx
                ' Angle-difference identities: sinN = sin(A - AngR) and cosN = cos(A - AngR), where
                ' A starts at LAng. Each pass turns the ball centre AngR further round the fillet,
                ' towards angle zero.
                sinN = sinA * CosG - cosA * SinG
                cosN = cosA * CosG + sinA * SinG
                ' Example: diameter 6, stock 0, R5, 45 degrees, length 5, depth 5 gives Xr3 = 8.
                ' At the last pass, where the angle has reached 0, Xpos = 8 - 5 = 3 and Zpos = 0 -
                ' 5 - 2.0711 - 3 = -10.0711.
                Xpos = Xr3 * cosN - UpRad
                Zpos = Xr3 * sinN - LengZ - DDx - CutR2
                ' In one-way mode every pass is the same: rapid to the pass X at StartY, rapid to
                ' 10 above the cut, feed down, cut to EndY, then rapid back up to RapidZ.
                If way = 1 Then
                    sw.WriteLine("G00X" & Format(Xpos, "0.000") & "Y" & Format(StartY, "0.000"))
                    sw.WriteLine("G00Z" & Format(Zpos + 10, "0.000"))
                    sw.WriteLine("G01Z" & Format(Zpos, "0.000"))
                    sw.WriteLine("G01Y" & Format(EndY, "0.000"))
                    sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                Else '往復の場合
                    ' In two-way mode only the first pass approaches from above. Later passes feed
                    ' X and Z together from wherever the previous pass ended in Y, with no retract
                    ' between passes.
                    If Sheet = 1 Then
                        sw.WriteLine("G00X" & Format(Xpos, "0.000") & "Y" & Format(StartY, "0.000"))
                        sw.WriteLine("G00Z" & Format(Zpos + 10, "0.000"))
                        sw.WriteLine("G01Z" & Format(Zpos, "0.000"))
                    Else
                        ' This stepover is a straight feed move between two points of the arc, not
                        ' a circular move.
                        sw.WriteLine("G01X" & Format(Xpos, "0.000") & "Z" & Format(Zpos, "0.000"))
                    End If

                    ' YDir starts at 1 and flips each pass, so odd passes cut towards EndY and even
                    ' ones back to StartY.
                    If YDir > 0 Then
                        sw.WriteLine("G01Y" & Format(EndY, "0.000"))
                    Else
                        sw.WriteLine("G01Y" & Format(StartY, "0.000"))
                    End If
                    YDir = YDir * -1.0
                End If
                sinA = sinN
                cosA = cosN
            Next

            ' Only two-way mode is still down at the cut here; one-way mode has already retracted
            ' inside the loop.
            If way = 2 Then
                sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            End If
            ' The program returns to X0 Y0, stops the spindle (M05), ends the program (M02) and
            ' closes the tape block with %.
            sw.WriteLine("G00X0Y0")
            sw.WriteLine("M05")
            sw.WriteLine("M02")
            sw.WriteLine("%")
            sw.Close()

            'チェック用
            sw = New StreamWriter(FilePath2)

            sw.WriteLine("%")
            sw.WriteLine("(CHECK LOWER " & Format(UpRad, "0.00") & " R ANY ANGLE CHAMFER BALL)")
            sw.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.000") _
                            & "  ANGLE " & Format(AngD, "0.000") & "  DEPTH " & Format(LengZ, "0.000") & ")")
            sw.WriteLine("(BALL " & Format(CutterD, "0.00") & " PAI " _
                         & Format(NokosiRyo, "0.00") & " REMAINDER)")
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

            ' The start angle is reset because the first loop left sinA and cosA at the end of the
            ' arc.
            sinA = sinL
            cosA = cosL

            'サークルカットの計算
            For Sheet = 0 To Nnx
                ' Pass 0 cuts at the start angle LAng itself, a position the cutting program never
                ' visits because it steps first. In the example above this is X 0.657, Z -4.414.
                ' The tool cuts along Y there, returns to StartY and plunges again, ready for the
                ' profile trace.
                If Sheet = 0 Then
                    Xpos = Xr3 * cosA - UpRad
                    Zpos = Xr3 * sinA - LengZ - DDx - CutR2

                    sw.WriteLine("G00X" & Format(Xpos, "0.000") & "Y" & Format(StartY, "0.000"))
                    sw.WriteLine("G00Z" & Format(Zpos + 10, "0.000"))
                    sw.WriteLine("G01Z" & Format(Zpos, "0.000"))
                    sw.WriteLine("G01Y" & Format(EndY, "0.000"))
                    sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                    sw.WriteLine("G00Y" & Format(StartY, "0.000"))
                    sw.WriteLine("G00Z" & Format(Zpos + 10, "0.000"))
                    sw.WriteLine("G01Z" & Format(Zpos, "0.000"))
                Else
                    ' The same rotation as the cutting loop, so each later pass lands on the same
                    ' X and Z as the corresponding pass there, joined by straight feed moves.
                    sinN = sinA * CosG - cosA * SinG
                    cosN = cosA * CosG + sinA * SinG
                    Xpos = Xr3 * cosN - UpRad
                    Zpos = Xr3 * sinN - LengZ - DDx - CutR2
                    sinA = sinN
                    cosA = cosN
                    sw.WriteLine("G01X" & Format(Xpos, "0.000") & "Z" & Format(Zpos, "0.000"))
                End If
            Next

            ' M01 is an optional stop after the trace. M03 is then issued again before the retract
            ' and the usual ending.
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
    ''' The dialog opens at the folder currently typed, and the box changes only when OK is pressed.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        FolderBrowserDialog1.SelectedPath = txtDir.Text
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            txtDir.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the boxes and both option choices so that FormRBallL_Load can restore them. RBallLFlag
    ''' is cleared here and set on load.
    ''' </summary>
    Private Sub FormRBallL_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        RBallLFlag = False

        Try
            ' The line order here must match the reads in FormRBallL_Load: 15 text fields, then G92
            ' as 1 or 0, then way as 1 or 2.
            Dim sw As StreamWriter = New StreamWriter(Curdr + "\RMentoriBL.ini")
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
                MsgBox(Curdr + "RMentoriBL.ini file is can't Write." + vbCrLf + ex.Message, , "Error!")
            Else
                MsgBox(Curdr + "RMentoriBL.iniファイルが書き込めません。" + vbCrLf + ex.Message, , "エラー！")
            End If
        End Try
    End Sub

    Private Sub FormRBallL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Curdr is set here, before any file access, because both ini files and the save on
        ' closing depend on it.
        Curdr = Application.StartupPath
        RBallLFlag = True

        Try
            If System.IO.File.Exists(Curdr + "\RMentoriBL.ini") = True Then
                Dim sr As StreamReader = New StreamReader(Curdr + "\RMentoriBL.ini")
                txtDia.Text = sr.ReadLine()
                txtFeed.Text = sr.ReadLine()
                txtSpeed.Text = sr.ReadLine()
                txtZkirikomi.Text = sr.ReadLine()
                txtNokosi.Text = sr.ReadLine()
                txtZrapid.Text = sr.ReadLine()
                txtCLen.Text = sr.ReadLine()
                txtAngle.Text = sr.ReadLine()
                txtDepth.Text = sr.ReadLine()
                txtYstart.Text = sr.ReadLine()
                txtYend.Text = sr.ReadLine()
                txtRad.Text = sr.ReadLine()
                txtDir.Text = sr.ReadLine()
                txtFile.Text = sr.ReadLine()
                txtFile2.Text = sr.ReadLine()
                ' G92 and way are read as text and converted. Any G92 value other than 1 selects
                ' No, and any way value other than 1 selects two-way.
                G92 = sr.ReadLine()
                If G92 = 1 Then
                    RdoBtnYes.Checked = True
                Else
                    RdoBtnNo.Checked = True
                End If
                way = sr.ReadLine()
                If way = 1 Then
                    RdoBtn1way.Checked = True
                Else
                    RdoBtn2way.Checked = True
                End If

                sr.Close()
            End If

            ' The English captions are set inside the same Try after the ini read. A read
            ' exception therefore skips this block and leaves the default captions.
            If English Then 'English Version
                Me.Text = "LOWER R ANGLE CHAMFER  BALL TOOL"
                Label1.Text = "LOWER R ANGLE  BALL"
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
                MsgBox(Curdr + "\RMentoriBL.ini can't read." + vbCrLf + ex.Message)
            Else
                MsgBox(Curdr + "\RMentoriBL.iniファイルが読めません。" + vbCrLf + ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs analysis first so that the shared values, including Kozai, match the current boxes. The
    ''' cutting file must already exist; a return of 1 from ncplot1 is treated as a failure and the
    ''' graph form is not shown.
    ''' </summary>
    Private Sub BtnDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDisp.Click
        'ncplot用

        Dim formG As FormGraphRMentoriL = New FormGraphRMentoriL()
        If analysis() = False Then Exit Sub
        If ((File.Exists(FilePath) = False)) Then
            If English Then
                MessageBox.Show("There is no NC file.", "Confirmation")
            Else
                MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
            End If
            Exit Sub
        End If
        If ncplot1(FilePath) = 1 Then
            If English Then
                MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Exit Sub
        End If
        Call formG.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same sequence as BtnDisp_Click, but it checks and plots the check program in FilePath2.
    ''' </summary>
    Private Sub BtnDispCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDispCheck.Click
        'ncplot用

        Dim formG As FormGraphRMentoriL = New FormGraphRMentoriL()
        If analysis() = False Then Exit Sub
        If ((File.Exists(FilePath2) = False)) Then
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
        Call formG.ShowDialog()
    End Sub

    '角度からデプスの再計算
    Private Sub txtAngle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAngle.LostFocus
        ' The chamfer length is the reference. Leaving the angle box recomputes depth = tan(angle)
        ' x length, and the depth is written with five decimals so that analysis accepts it.
        Try
            If txtAngle.Text = "" Then Exit Sub
            If txtCLen.Text = "" Then
                If English Then
                    Call MessageBox.Show("First Input Length.", "Confirmation")
                Else
                    Call MessageBox.Show("面長さを基準にしています。先に面長さを入力して下さい。", "確認")
                End If
                Exit Sub
            End If
            LengX = txtCLen.Text
            If LengX <= 0.0 Then
                If English Then
                    Call MsgBox("Length is 0 or Minus Value.", , "Error!")
                Else
                    Call MsgBox("面長さが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Exit Sub
            End If
            AngD = txtAngle.Text
            If AngD <= 0.0 Or AngD >= 90.0 Then
                If English Then
                    Call MsgBox("Input Angle while 0 < Angle < 90 degrees.", , "Error!")
                Else
                    Call MsgBox("角度は０＜角度＜９０度　の範囲で入力して下さい。", , "エラー！")
                End If
                Exit Sub
            End If
            AngR = AngD * Math.PI / 180.0
            ' Example: length 5 at 30 degrees gives 5 x 0.57735 = 2.88675, written as 2.88675.
            ' These globals are overwritten again whenever analysis runs.
            LengZ = Math.Tan(AngR) * LengX
            txtDepth.Text = Format(LengZ, "0.00000")

        Catch ex As Exception
            Call MsgBox(ex.Message)
        End Try
    End Sub

    '深さから角度の再計算
    Private Sub txtDepth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDepth.LostFocus
        Try
            If txtDepth.Text = "" Then Exit Sub
            If txtCLen.Text = "" Then
                If English Then
                    Call MessageBox.Show("First Input Length.", "Confirmation")
                Else
                    Call MessageBox.Show("面長さを基準にしています。先に面長さを入力して下さい。", "確認")
                End If
                Exit Sub
            End If
            LengX = txtCLen.Text
            If LengX <= 0.0 Then
                If English Then
                    Call MsgBox("Length is 0 or Minus Value.", , "Error!")
                Else
                    Call MsgBox("面長さが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Exit Sub
            End If
            LengZ = txtDepth.Text
            If LengZ <= 0.0 Then
                If English Then
                    Call MsgBox("Depth is 0 or Minus Value.", , "Error!")
                Else
                    Call MsgBox("深さが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Exit Sub
            End If
            ' Atan2 of two positive values lies strictly between 0 and 90 degrees, so no range
            ' check is needed here. Example: depth 5 and length 5 gives 45.00000.
            AngR = Math.Atan2(LengZ, LengX)
            AngD = AngR * 180.0 / Math.PI
            txtAngle.Text = Format(AngD, "0.00000")
        Catch ex As Exception
            Call MsgBox(ex.Message)
        End Try
    End Sub

    'エディタの起動
    Private Sub btnEditC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditC.Click
        'チェック用
        If txtDir.Text = "" Or txtFile2.Text = "" Then
            If English Then
                MsgBox("Fill out the Directory & FileName.", , "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", , "エラー！")
            End If
            Exit Sub
        End If
        FilePath2 = txtDir.Text + "\" & txtFile2.Text
        ' The path is wrapped in double quotes so that a path containing spaces reaches the editor
        ' as one argument.
        Shell(UseEditor + " """ & FilePath2 & """ ", vbNormalFocus)

    End Sub
    'エディタの起動
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' Same as btnEditC_Click, but for the cutting program file.
        If txtDir.Text = "" Or txtFile.Text = "" Then
            If English Then
                MsgBox("Fill out the Directory & FileName.", , "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", , "エラー！")
            End If
            Exit Sub
        End If
        FilePath = txtDir.Text + "\" & txtFile.Text
        Shell(UseEditor + " """ & FilePath & """ ", vbNormalFocus)

    End Sub

    ''' <summary>
    ''' The cutting file must exist. A return of 1 from GetNcTime is treated as a failure; otherwise
    ''' the result form opens showing the file name.
    ''' </summary>
    Private Sub BtnTimeA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTimeA.Click
        'ncplot用
        Dim formT As FormNcTime = New FormNcTime()

        If analysis() = False Then Exit Sub
        If ((File.Exists(FilePath) = False)) Then
            If English Then
                MessageBox.Show("There is no NC file.", "Confirmation")
            Else
                MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
            End If
            Exit Sub
        End If
        ' The rapid height from analysis is handed over through slot 3 of the shared Pmd array
        ' before GetNcTime reads the file.
        Pmd(3) = RapidZ
        If GetNcTime(FilePath) = 1 Then
            If English Then
                MessageBox.Show("Ther is an Error. and Can't Excecute.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので実行できません。", "確認")
            End If
            Exit Sub
        End If
        formT.LblFile.Text = txtFile.Text
        Call formT.ShowDialog()
    End Sub

    'Mentori.iniファイルからデータ引用
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' Indices 0 to 20 exist, and lines are stored from index 1. A file of 20 lines fits
        ' exactly; a 21st line raises an index error that the Catch reports.
        Dim dats(20) As String

        Try
            If File.Exists(Curdr + "\Mentori.ini") = True Then
                Dim sr As StreamReader = New StreamReader(Curdr + "\Mentori.ini")
                Dim line As String
                Dim cnt As Integer
                'データを取り出す
                cnt = 0
                ' Reads until ReadLine returns Nothing, so cnt ends as the number of lines in the
                ' file.
                While True
                    line = sr.ReadLine()
                    If line Is Nothing Then Exit While
                    cnt = cnt + 1
                    dats(cnt) = line
                End While
                sr.Close()
                ' A count other than 20 only warns, in Japanese regardless of the language
                ' setting. The boxes are still filled, and missing lines give empty boxes.
                If cnt <> 20 Then
                    MsgBox("データの数が違うので、確認が必要です。")
                End If
                txtZrapid.Text = dats(10)
                txtCLen.Text = dats(11)
                txtAngle.Text = dats(12)
                txtDepth.Text = dats(13)
                txtYstart.Text = dats(14)
                txtYend.Text = dats(15)
            End If
            Exit Sub
        Catch ex As Exception
            If English Then
                MsgBox(Curdr + "\Mentori.ini can't read." + vbCrLf + ex.Message)
            Else
                MsgBox(Curdr + "\Mentori.iniファイルが読めません。" + vbCrLf + ex.Message)
            End If
        End Try
    End Sub
End Class
