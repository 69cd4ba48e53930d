''' <summary>
''' Generates NC programs for a 45° chamfer with a rounded (fillet) edge cut by a ball end mill, and
''' manages this form's inputs. analysis validates the text boxes and leaves the geometry in shared
''' variables. btnExe_Click reads those variables to write two files: a cutting program made of
''' parallel passes along Y, and a check program that traces the profile once. The display, time and
''' edit buttons work on files already written to the paths that analysis builds. Load restores the
''' inputs from RCMentoriBL.ini in the startup folder, and FormClosing saves them there in the same
''' line order.
''' </summary>
Public Class FormRCmenBallL

    ''' <summary>
    ''' Full path of the cutting program, built from the folder and file-name boxes by analysis and
    ''' btnEdit_Click, and read by the write, display and time handlers.
    ''' </summary>
    Dim FilePath As String
    ''' <summary>
    ''' Full path of the check program, built by analysis and btnEditC_Click, and read by
    ''' btnExe_Click and BtnDispCheck_Click.
    ''' </summary>
    Dim FilePath2 As String

    '-----------------------------------------------------------
    '   角度計算
    '-----------------------------------------------------------
    Private Function analysis() As Boolean
        ' First checks that all thirteen boxes are non-empty, then parses and range-checks the
        ' values one at a time. At the first bad value it shows a message in the selected language
        ' and returns False, but values parsed before that point stay in the shared variables. It
        ' returns True only after the paths, step count and step-angle trig values are all set.
        If txtDia.Text = "" Or txtNokosi.Text = "" Or txtCLen.Text = "" Or txtRad.Text = "" Or txtZrapid.Text = "" _
            Or txtFeed.Text = "" Or txtSpeed.Text = "" Or txtYstart.Text = "" Or txtYend.Text = "" Or txtZkirikomi.Text = "" _
            Or txtDir.Text = "" Or txtFile.Text = "" Or txtFile2.Text = "" Then
            If English Then
                MsgBox("Fill out the Blank.", MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox("空白の項目があります。空白を埋めてください。", MsgBoxStyle.OkOnly, "エラー！")
            End If
            analysis = False
            Exit Function
        End If
        Try
            ' The chamfer angle is fixed at 45° rather than read from the form, and it also
            ' appears in the header comments of both files.
            AngD = 45.0   'deg
            CutterD = CDbl(txtDia.Text)
            If CutterD <= 0 Then
                If English Then
                    MsgBox("Cutter Diameter is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("工具径が入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            End If
            ' Half the tool diameter. btnExe_Click subtracts it from every Z, which moves the
            ' reference from the ball centre down to the ball tip.
            CutR2 = CutterD / 2.0
            ' Zero is accepted here and only negative values are rejected. btnExe_Click adds this
            ' remainder to the ball radius, so the cut surface stands off the profile by this
            ' amount.
            NokosiRyo = CDbl(txtNokosi.Text)
            If NokosiRyo < 0 Then
                If English Then
                    MsgBox("Remainder is Minus Value. Input Plus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("残し量に、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            End If
            LengX = CDbl(txtCLen.Text)
            ' A 45° chamfer has equal legs, so the Z length is taken to be the same as the X
            ' length.
            LengZ = LengX
            If LengX <= 0 Then
                If English Then
                    MsgBox("C Length is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("Ｃ面長さが入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            End If
            RapidZ = CDbl(txtZrapid.Text)
            If RapidZ <= 0 Then
                If English Then
                    MsgBox("Rapid Move Z Height is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("早送り高さ＞０ で入力してください。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            End If
            ' CInt rounds a fractional feed or speed to a whole number. Text that is not a number
            ' makes CDbl or CInt throw, and the Catch below reports that as a message.
            Feed = CInt(txtFeed.Text)
            Speed = CInt(txtSpeed.Text)
            If Feed <= 0 Or Speed <= 0 Then
                If English Then
                    MsgBox("Feed Rate or Spindle Speed is Zero, or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("送り速度、または回転数が、０かマイナスです。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            End If
            ' The Y start and end points are not range-checked, so either order is accepted. Equal
            ' values make every Y cut a zero-length move.
            StartY = CDbl(txtYstart.Text)
            EndY = CDbl(txtYend.Text)
            Zkirikomi = CDbl(txtZkirikomi.Text)
            If Zkirikomi <= 0 Then
                If English Then
                    MsgBox("Interval of Surface is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("表面ピッチが入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            End If
            UpRad = CDbl(txtRad.Text)
            If UpRad <= 0 Then
                If English Then
                    MsgBox("Surface Radias is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("Ｒ取半径が入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            End If
            ' way 1 makes one-direction passes that retract after each cut. way 2 zigzags along Y
            ' without retracting. G92 chooses how the program header sets the origin.
            If RdoBtn1way.Checked = True Then
                way = 1
            Else
                way = 2
            End If
            If RdoBtnYes.Checked = True Then
                G92 = 1
            Else
                G92 = 0
            End If
            FilePath = txtDir.Text & "\" & txtFile.Text
            FilePath2 = txtDir.Text & "\" & txtFile2.Text

            Dim TanL As Double

            Dim Angle As Double         'rad
            ' 90 − 45 leaves a 45° arc, which is π/4 rad. TanL is therefore 1, and sinL and cosL
            ' are both about 0.7071.
            Angle = (90.0 - AngD) * Math.PI / 180.0
            TanL = Math.Tan(Angle)
            sinL = Math.Sin(Angle)
            cosL = Math.Cos(Angle)

            Dim TX1 As Double
            Dim TZ1 As Double

            ' For radius 5, TX1 is 5 × 0.7071 = 3.536 and TZ1 is 5 × 0.2929 / 1 = 1.464.
            TX1 = UpRad * sinL
            TZ1 = UpRad * (1.0 - cosL) / TanL

            ' DDx is radius × (0.7071 − 0.2929) = radius × 0.4142, which is 2.071 for radius 5. It
            ' is subtracted from every Z in both generated files.
            DDx = TX1 - TZ1

            ' This first value treats the surface pitch as arc length on the fillet, giving the
            ' angle it subtends in radians.
            AngR = Zkirikomi / UpRad
            ' Rounds the step count over the 45° arc, taking the pitch as arc length on the fillet
            ' radius. For example, radius 5 and pitch 0.2 give 0.7854/0.04 = 19.6, so Nnx = 20. A
            ' pitch above about 1.57 times the radius still takes one step.
            Nnx = Math.Max(1, CInt(Angle / AngR))

            ' The step angle is recomputed so that Nnx equal steps cover exactly the 45° arc.
            ' Radius 5 and pitch 0.2 give Nnx = 20 and AngR = 0.03927 rad (2.25°).
            AngR = Angle / Nnx

            ' SinG and CosG of the step angle let the loops in btnExe_Click rotate one step at a
            ' time with angle-subtraction identities instead of calling trig functions on each
            ' pass.
            TanG = Math.Tan(AngR)
            SinG = Math.Sin(AngR)
            CosG = Math.Cos(AngR)

            ' Kozai is rebuilt on every successful run from the chamfer length and the Y range.
            Kozai = New Box(-LengX - 40.0, StartY, 0.0, EndY)

            analysis = True
        Catch ex As Exception
            MsgBox(ex.Message)
            analysis = False
        End Try

    End Function

    '-----------------------------------------------------------
    '   実行ボタン処理部
    '-----------------------------------------------------------
    Private Sub btnExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExe.Click
        ' Does nothing unless analysis succeeds. It then writes the cutting file completely and
        ' closes it before it writes the check file. Both files use the values analysis just
        ' stored, and any exception is shown as a message.
        Try
            If analysis() = False Then
                Exit Sub
            End If

            ' A single prompt covers both files. Cancel exits before either file is opened, so
            ' neither one changes.
            If System.IO.File.Exists(FilePath) = True Or System.IO.File.Exists(FilePath2) = True Then
                If English Then
                    If MessageBox.Show("File Name is already exist.  Over Write? ", "Confirmation", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                Else
                    If MessageBox.Show("ファイル名が既に存在します。上書きしますか？", "確認", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                End If
            End If

            ' Opening the writer with only a path replaces any existing content instead of
            ' appending to it.
            Dim fs As New System.IO.StreamWriter(FilePath)

            Dim I As Integer

            Dim SinN, CosN, RRR, Gamma As Double
            Dim Z3 As Double
            Dim X, Z As Double
            Dim SinB, CosB As Double

            ' Gamma is the radius of the arc followed by the ball centre. A 6 mm ball with 0.1
            ' remainder gives RRR = 3.1, and with a fillet radius of 5 that gives Gamma = 8.1.
            RRR = CutterD / 2.0 + NokosiRyo
            Gamma = UpRad + RRR
            SinB = sinL
            CosB = cosL

            ' Sign of the next Y cut in the 2way zigzag: positive cuts toward EndY, negative cuts
            ' back toward StartY.
            Dim YDir As Integer = 1

            ' The parenthesised lines are NC comments that record the inputs used for this
            ' program.
            fs.WriteLine("%")
            fs.WriteLine("(LOWER " & Format(UpRad, "0.00") & " R CHAMFER BALL)")
            fs.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.000") & "  ANGLE " & Format(AngD, "0.000") & ")")
            fs.WriteLine("(BALL " & Format(CutterD, "0.00") & " PAI " & Format(NokosiRyo, "0.00") & " REMAINDER)")
            fs.WriteLine("(SURFACE INTERVAL " & Format(Zkirikomi, "0.00") & ")")
            fs.WriteLine("(Y START " & Format(StartY, "0.00") & "  Y END " & Format(EndY, "0.00") & ")")
            ' With G92, the current position is declared to be X0 Y0 at the rapid height. Without
            ' it, the program rapids up to that height and then moves to X0 Y0 in absolute mode.
            If G92 = 1 Then
                fs.WriteLine("G90G92X0Y0Z" & Format(RapidZ, "0.000"))
            Else
                fs.WriteLine("G90G00Z" & Format(RapidZ, "0.000"))
                fs.WriteLine("G00X0Y0")
            End If
            ' S sets the spindle speed and F sets the feed rate before M03 starts the spindle.
            fs.WriteLine("S" & Format(Speed, "0"))
            fs.WriteLine("F" & Format(Feed, "0"))
            fs.WriteLine("M03")

            For I = 1 To Nnx
                ' Angle-subtraction identities: SinN and CosN are the sine and cosine of the
                ' previous angle minus AngR. The first pass therefore sits one step below 45°, and
                ' the last (I = Nnx) lands on 0°, where SinN = 0 and CosN = 1.
                SinN = SinB * CosG - CosB * SinG
                CosN = CosB * CosG + SinB * SinG
                ' Example with fillet radius 5, a 6 mm ball, remainder 0 and chamfer length 2:
                ' Gamma = 8, DDx = 2.071 and CutR2 = 3. At the last pass (angle 0) X = 8 − 5 = 3
                ' and Z = 0 − 2 − 2.071 − 3 = −7.071.
                X = Gamma * CosN - UpRad
                Z3 = Gamma * SinN
                Z = Z3 - LengZ - DDx - CutR2

                ' Each 1way pass rapids to the pass X at StartY and then to 10 above the cut
                ' depth. It feeds down, cuts to EndY and retracts to the rapid height, so every
                ' cut runs in the same Y direction.
                If way = 1 Then
                    fs.WriteLine("G00X" & Format(X, "0.000") & "Y" & Format(StartY, "0.000"))
                    fs.WriteLine("G00Z" & Format(Z + 10.0, "0.000"))
                    fs.WriteLine("G01Z" & Format(Z, "0.000"))
                    fs.WriteLine("G01Y" & Format(EndY, "0.000"))
                    fs.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                Else
                    ' In 2way mode only the first pass approaches from above. Each later pass
                    ' feeds diagonally in X and Z from where the previous cut ended, so the tool
                    ' stays down between passes.
                    If I = 1 Then
                        fs.WriteLine("G00X" & Format(X, "0.000") & "Y" & Format(StartY, "0.000"))
                        fs.WriteLine("G00Z" & Format(Z + 10.0, "0.000"))
                        fs.WriteLine("G01Z" & Format(Z, "0.000"))
                    Else
                        fs.WriteLine("G01X" & Format(X, "0.000") & "Z" & Format(Z, "0.000"))
                    End If
                    If YDir > 0 Then
                        fs.WriteLine("G01Y" & Format(EndY, "0.000"))
                    Else
                        fs.WriteLine("G01Y" & Format(StartY, "0.000"))
                    End If
                    YDir = YDir * (-1)
                End If

                ' The current angle becomes the base for the next subtraction, which walks the
                ' angle down by AngR on each pass.
                SinB = SinN
                CosB = CosN
            Next I

            ' The 2way loop leaves the tool at cutting depth, so it retracts once here. The 1way
            ' passes have already retracted.
            If way = 2 Then
                fs.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            End If
            ' Returns to X0 Y0, stops the spindle (M05), ends the program (M02) and closes the
            ' tape with %.
            fs.WriteLine("G00X0Y0")
            fs.WriteLine("M05")
            fs.WriteLine("M02")
            fs.WriteLine("%")

            fs.Close()

            ' The check file gets the same header as the cutting file, marked CHECK in its first
            ' comment.
            fs = New System.IO.StreamWriter(FilePath2)

            fs.WriteLine("%")
            fs.WriteLine("(CHECK LOWER " & Format(UpRad, "0.00") & " R CHAMFER BALL)")
            fs.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.000") & "  ANGLE " & Format(AngD, "0.000") & ")")
            fs.WriteLine("(BALL " & Format(CutterD, "0.00") & " PAI " & Format(NokosiRyo, "0.00") & " REMAINDER)")
            fs.WriteLine("(SURFACE INTERVAL " & Format(Zkirikomi, "0.00") & ")")
            fs.WriteLine("(Y START " & Format(StartY, "0.00") & "  Y END " & Format(EndY, "0.00") & ")")
            If G92 = 1 Then
                fs.WriteLine("G90G92X0Y0Z" & Format(RapidZ, "0.000"))
            Else
                fs.WriteLine("G90G00Z" & Format(RapidZ, "0.000"))
                fs.WriteLine("G00X0Y0")
            End If
            fs.WriteLine("S" & Format(Speed, "0"))
            fs.WriteLine("F" & Format(Feed, "0"))
            fs.WriteLine("M03")

            ' The first loop left these at 0°, so the second loop must start again from 45°.
            SinB = sinL
            CosB = cosL

            ' Pass 0 sits at exactly 45°, which the cutting file never reaches. It cuts along Y
            ' once, returns to StartY and plunges again. Passes 1 to Nnx then feed along the arc
            ' at StartY, so the profile is traced through Nnx + 1 points; with 20 steps that is 21
            ' points.
            For I = 0 To Nnx
                If I = 0 Then
                    X = Gamma * CosB - UpRad
                    Z3 = Gamma * SinB
                    Z = Z3 - LengZ - DDx - CutR2

                    fs.WriteLine("G00X" & Format(X, "0.000") & "Y" & Format(StartY, "0.000"))
                    fs.WriteLine("G00Z" & Format(Z + 10.0, "0.000"))
                    fs.WriteLine("G01Z" & Format(Z, "0.000"))
                    fs.WriteLine("G01Y" & Format(EndY, "0.000"))
                    fs.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                    fs.WriteLine("G00Y" & Format(StartY, "0.000"))
                    fs.WriteLine("G00Z" & Format(Z + 10.0, "0.000"))
                    fs.WriteLine("G01Z" & Format(Z, "0.000"))
                Else
                    SinN = SinB * CosG - CosB * SinG
                    CosN = CosB * CosG + SinB * SinG
                    X = Gamma * CosN - UpRad
                    Z3 = Gamma * SinN
                    Z = Z3 - LengZ - DDx - CutR2

                    SinB = SinN
                    CosB = CosN

                    fs.WriteLine("G01X" & Format(X, "0.000") & "Z" & Format(Z, "0.000"))
                End If

            Next I
            ' M01 is an optional stop with the tool at the bottom of the arc, before the retract.
            ' The spindle command is issued again after it.
            fs.WriteLine("M01")
            fs.WriteLine("M03")
            fs.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            fs.WriteLine("G00X0Y0")
            fs.WriteLine("M05")
            fs.WriteLine("M02")
            fs.WriteLine("%")

            fs.Close()

            ' This message is shown only after both files have been written and closed.
            If English Then
                MessageBox.Show("finished!", "Confirmation")
            Else
                MessageBox.Show("完了！", "確認")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '-----------------------------------------------------------
    '   フォルダ選択
    '-----------------------------------------------------------
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        ' The dialog opens at the folder already in the box. If it is cancelled, the box keeps its
        ' text.
        FolderBrowserDialog1.SelectedPath = txtDir.Text
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub

    '-----------------------------------------------------------
    '   キャンセル
    '-----------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing the form raises FormClosing, which saves the current inputs to the ini file.
        Me.Close()
    End Sub

    '-----------------------------------------------------------
    '   initialファイル書き込み
    '-----------------------------------------------------------
    Private Sub FormRCmenBallL_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The flag is cleared here and set again in Load, so it is True only while this form is
        ' open.
        CRBallLFlag = False
        ' The file goes in Curdr, the startup folder that Load sets.
        Try
            ' The line order must match the ReadLine order in FormRCmenBallL_Load: 13 text fields,
            ' then the G92 flag (1/0), then the way flag (1/2).
            Dim fs As New System.IO.StreamWriter(Curdr & "\RCMentoriBL.ini")
            fs.WriteLine(txtDia.Text)
            fs.WriteLine(txtFeed.Text)
            fs.WriteLine(txtSpeed.Text)
            fs.WriteLine(txtZkirikomi.Text)
            fs.WriteLine(txtNokosi.Text)
            fs.WriteLine(txtZrapid.Text)
            fs.WriteLine(txtCLen.Text)
            fs.WriteLine(txtYstart.Text)
            fs.WriteLine(txtYend.Text)
            fs.WriteLine(txtRad.Text)
            fs.WriteLine(txtDir.Text)
            fs.WriteLine(txtFile.Text)
            fs.WriteLine(txtFile2.Text)
            If RdoBtnYes.Checked = True Then
                fs.WriteLine("1")
            Else
                fs.WriteLine("0")
            End If
            If RdoBtn1way.Checked = True Then
                fs.WriteLine("1")
            Else
                fs.WriteLine("2")
            End If
            fs.Close()
        Catch ex As Exception
            If English Then
                MsgBox(Curdr & "RCMentoriBL.ini file is can't Write." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox(Curdr & "RCMentoriBL.iniファイルが書き込めません。" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "エラー！")
            End If
        End Try

    End Sub

    '-----------------------------------------------------------
    '   initializeファイル読み込み
    '-----------------------------------------------------------
    Private Sub FormRCmenBallL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Curdr is set here before the ini is read, and FormClosing later writes back to the same
        ' folder.
        Curdr = Application.StartupPath
        CRBallLFlag = True
        Try
            ' Without the ini file, the boxes keep their designer values.
            If System.IO.File.Exists(Curdr & "\RCMentoriBL.ini") Then

                Dim fs As New System.IO.StreamReader(Curdr & "\RCMentoriBL.ini")
                txtDia.Text = fs.ReadLine
                txtFeed.Text = fs.ReadLine
                txtSpeed.Text = fs.ReadLine
                txtZkirikomi.Text = fs.ReadLine
                txtNokosi.Text = fs.ReadLine
                txtZrapid.Text = fs.ReadLine
                txtCLen.Text = fs.ReadLine
                txtYstart.Text = fs.ReadLine
                txtYend.Text = fs.ReadLine
                txtRad.Text = fs.ReadLine
                txtDir.Text = fs.ReadLine
                txtFile.Text = fs.ReadLine
                txtFile2.Text = fs.ReadLine

                ' Any stored value other than 1 selects No for G92. In the same way, any way value
                ' other than 1 selects 2way.
                G92 = CInt(fs.ReadLine)
                If G92 = 1 Then
                    RdoBtnYes.Checked = True
                Else
                    RdoBtnNo.Checked = True
                End If
                way = CInt(fs.ReadLine)
                If way = 1 Then
                    RdoBtn1way.Checked = True
                Else
                    RdoBtn2way.Checked = True
                End If

                fs.Close()
            End If

            ' The English relabelling is inside the same Try as the ini read. If reading throws,
            ' the relabelling is skipped and the form keeps its Japanese labels.
            If English Then
                Me.Text = "LOWER R CHAMFER  BALL TOOL"
                Label1.Text = "LOWER R CHAMFER  BALL"
                Label2.Text = "A. Diameter:"

                Label7.Text = "Feed Rate:"
                Label25.Text = "Spindle Speed:"

                Label9.Text = "C. Surface Interval:"
                Label31.Text = "D. Remainder:"
                Label4.Text = "Y Axis Start Point is Free."
                Label19.Text = "I. Rapid Move Height"
                Label20.Text = "J. Chamfer Length"
                Label27.Text = "K. Y Start Point"
                Label18.Text = "L. Y End Point"
                Label12.Text = "M. RADIUS"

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
                MsgBox(Curdr & "\RCMentoriBL.ini can't read." & vbCrLf & ex.Message)
            Else
                MsgBox(Curdr & "\RCMentoriBL.iniファイルが読めません。" & vbCrLf & ex.Message)
            End If
        End Try


    End Sub

    '-----------------------------------------------------------
    '   NC表示 ボタンクリック
    '-----------------------------------------------------------
    Private Sub BtnDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDisp.Click
        ' Plots the cutting file as it exists on disk without regenerating it. analysis runs only
        ' to refresh FilePath and the shared values, so edits made since the last START are not
        ' reflected. A return of 1 from ncplot1 means the file could not be plotted.
        Dim frm As New FormGraphRMentoriL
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
        If ncplot1(FilePath) = 1 Then
            If English Then
                MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Exit Sub
        End If
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Same steps as BtnDisp_Click, but it plots the check file at FilePath2.
    ''' </summary>
    Private Sub BtnDispCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDispCheck.Click
        Dim frm As New FormGraphRMentoriL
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
        frm.ShowDialog()

    End Sub

    '-----------------------------------------------------------
    '   Ｃ編集ボタンクリック
    '-----------------------------------------------------------
    Private Sub btnEditC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditC.Click
        ' Opens the check file in the configured editor without calling analysis, so only the
        ' folder and file name have to be filled in. The path is quoted so that it can contain
        ' spaces.
        If txtDir.Text = "" Or txtFile2.Text = "" Then
            If English Then
                MsgBox("Fill out the Directory & FileName.", MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", MsgBoxStyle.OkOnly, "エラー！")
            End If
            Exit Sub
        End If
        FilePath2 = txtDir.Text & "\" & txtFile2.Text
        Shell(UseEditor & " """ & FilePath2 & """ ", vbNormalFocus)

    End Sub

    '-----------------------------------------------------------
    '   編集ボタンクリック
    '-----------------------------------------------------------
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' Same as btnEditC_Click, but it opens the cutting file.
        If txtDir.Text = "" Or txtFile.Text = "" Then
            If English Then
                MsgBox("Fill out the Directory & FileName.", MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", MsgBoxStyle.OkOnly, "エラー！")
            End If
            Exit Sub
        End If
        FilePath = txtDir.Text & "\" & txtFile.Text
        Shell(UseEditor & " """ & FilePath & """ ", vbNormalFocus)

    End Sub

    ''' <summary>
    ''' Estimates the machining time of the existing cutting file and shows the result in
    ''' FormNcTime. It runs analysis first so that FilePath and RapidZ are current.
    ''' </summary>
    Private Sub BtnTimeA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTimeA.Click
        Dim frm As New FormNcTime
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
        ' RapidZ is stored in slot 3 of Pmd before GetNcTime is called, so the value is in place
        ' when that call runs. A return of 1 means the estimate failed.
        Pmd(3) = RapidZ
        If GetNcTime(FilePath) = 1 Then
            If English Then
                MessageBox.Show("Ther is an Error. and Can't Excecute.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので実行できません。", "確認")
            End If
            Exit Sub
        End If
        frm.LblFile.Text = txtFile.Text
        frm.ShowDialog()
    End Sub

    '-----------------------------------------------------------
    '   データ読み込み
    '-----------------------------------------------------------
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' Imports shared values from CMentori.ini. Sdat is filled from index 1, so Sdat(n) holds
        ' line n of the file. A file longer than 20 lines overruns the array, and that error is
        ' reported by the Catch as a read failure.
        Dim Sdat(20) As String
        Try
            If System.IO.File.Exists(Curdr & "\CMentori.ini") Then

                Dim fs As New System.IO.StreamReader(Curdr & "\CMentori.ini")
                Dim n As Integer
                Dim s As String

                n = 0
                Do
                    s = fs.ReadLine
                    If s Is Nothing Then Exit Do
                    n = n + 1
                    Sdat(n) = s
                Loop While s IsNot Nothing
                fs.Close()
                ' A line count other than 18 only shows a warning, and the values are copied
                ' anyway. If the file has fewer than 13 lines, the missing entries are Nothing and
                ' the matching boxes end up empty.
                If n <> 18 Then MsgBox("データの数が違うので、確認が必要です。")
                txtZrapid.Text = Sdat(10)
                txtCLen.Text = Sdat(11)
                txtYstart.Text = Sdat(12)
                txtYend.Text = Sdat(13)

            End If

        Catch ex As Exception
            If English Then
                MsgBox(Curdr & "\CMentori.ini can't read." & vbCrLf & ex.Message)
            Else
                MsgBox(Curdr & "\CMentori.iniファイルが読めません。" & vbCrLf & ex.Message)
            End If
        End Try
    End Sub

End Class
