''' <summary>
''' Reads chamfer and ball-tool values from the form, checks them in analysis, and writes two NC
''' programs: a stepped chamfer cut and a check program that traces the chamfer profile once.
''' analysis sets shared variables such as AngD, CutterD, LengX, LengZ, Zkirikomi, Feed, Speed, way
''' and G92, and builds both file paths. btnExe_Click, the display buttons and the time button
''' therefore call analysis first and stop when it returns False. FormBall_Load restores field
''' values from MentoriB.ini in the same line order that FormBall_FormClosing writes them.
''' btnRead_Click copies only the chamfer fields from Mentori.ini. The angle and depth boxes
''' recompute each other, using the chamfer length as the reference.
''' </summary>
Public Class FormBall
#Region "MyData"
    ''' <summary>
    ''' Path of the main NC file, built as folder\name by analysis and btnEdit_Click, and read by
    ''' the display and time buttons.
    ''' </summary>
    Dim FilePath As String
    ''' <summary>
    ''' Path of the check NC file, built the same way by analysis and btnEditC_Click.
    ''' </summary>
    Dim FilePath2 As String
#End Region
#Region "Analysis"
    ''' <summary>
    ''' Returns True only when every field parses and passes its range check. On the first failure
    ''' it shows one message, in English or Japanese depending on English, and returns False. Shared
    ''' values are assigned as they are checked, so a failed call leaves the earlier ones already
    ''' updated.
    ''' </summary>
    Private Function analysis() As Boolean
        ' Every box must be filled before conversion. Non-numeric text makes CDbl or CInt throw,
        ' and the Catch below shows that as a message.
        If txtDia.Text = "" Or txtNokosi.Text = "" Or txtCLen.Text = "" Or txtAngle.Text = "" _
             Or txtDepth.Text = "" Or txtZrapid.Text = "" Or txtFeed.Text = "" Or txtSpeed.Text = "" _
            Or txtYstart.Text = "" Or txtYend.Text = "" Or txtZkirikomi.Text = "" Or txtDir.Text = "" _
             Or txtFile.Text = "" Or txtFile2.Text = "" Then
            If English = True Then
                MsgBox("Fill out the Blank.", , "Error!")
            Else
                MsgBox("空白の項目があります。空白を埋めてください。", , "エラー！")
            End If
            Return False
        End If
        Try
            AngD = CDbl(txtAngle.Text)
            ' Keeping the angle strictly between 0 and 90 keeps TanG positive and finite, which
            ' the later divisions by TanG in btnExe_Click rely on.
            If AngD <= 0 Or AngD >= 90 Then
                If English = True Then
                    MsgBox("Input Angle while 0 < Angle < 90 degrees.", , "Error!")
                Else
                    MsgBox("角度は０＜角度＜９０度　の範囲で入力して下さい。", , "エラー！")
                End If
                Return False
            End If

            CutterD = CDbl(txtDia.Text)
            If CutterD <= 0 Then
                If English = True Then
                    MsgBox("Cutter Diameter is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("工具径が入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If
            CutR2 = CutterD / 2.0
            NokosiRyo = CDbl(txtNokosi.Text)
            ' A remainder of zero is allowed, unlike the sizes checked above and below, which must
            ' be greater than zero.
            If NokosiRyo < 0 Then
                If English = True Then
                    MsgBox("Remainder is Minus Value. Input Plus Value.", , "Error!")
                Else
                    MsgBox("残し量に、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If

            LengX = CDbl(txtCLen.Text)
            If LengX <= 0 Then
                If English = True Then
                    MsgBox("C Length is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("Ｃ面長さが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If
            LengZ = CDbl(txtDepth.Text)
            If LengZ <= 0 Then
                If English = True Then
                    MsgBox("Depth is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("深さが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If

            RapidZ = CDbl(txtZrapid.Text)
            If RapidZ <= 0 Then
                If English = True Then
                    MsgBox("Rapid Move Z Height is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("早送り高さ＞０ で入力してください。", , "エラー！")
                End If
                Return False
            End If

            Feed = CInt(txtFeed.Text)
            Speed = CInt(txtSpeed.Text)
            If Feed <= 0 Or Speed <= 0 Then
                If English = True Then
                    MsgBox("Feed Rate or Spindle Speed is Zero, or Minus Value.", , "Error!")
                Else
                    MsgBox("送り速度、または回転数が、０かマイナスです。", , "エラー！")
                End If
                Return False
            End If
            ' StartY and EndY get no range check, so either order is accepted and they may be
            ' equal.
            StartY = CDbl(txtYstart.Text)
            EndY = CDbl(txtYend.Text)

            Zkirikomi = CDbl(txtZkirikomi.Text)
            If Zkirikomi <= 0 Then
                If English = True Then
                    MsgBox("Z Down Value is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("Ｚ切り込み量が入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If
            ' way 1 cuts every pass in the same Y direction; way 2 alternates direction. G92 1
            ' makes the header set the current position as the origin instead of moving there.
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

            ' Paths are joined with a backslash. A missing folder only shows up later, as an
            ' exception from the StreamWriter that btnExe_Click's Catch reports.
            FilePath = txtDir.Text & "\" & txtFile.Text
            FilePath2 = txtDir.Text & "\" & txtFile2.Text

            '工具データ初期化
            AngR = AngD * Math.PI / 180.0
            TanG = Math.Tan(AngR)
            SinG = Math.Sin(AngR)
            CosG = Math.Cos(AngR)

            ' Length, angle and depth must agree to within 0.01. For example, length 5 at 45
            ' degrees needs a depth of about 5, so a depth of 4.9 differs by 0.1 and is rejected.
            If Math.Abs(TanG * LengX - LengZ) > 0.01 Then
                If English = True Then
                    MsgBox("Relation of Length,Angle,Depth is broken. Because Length is changed last." & ControlChars.CrLf & "Input Angle or Depth Once more.", , "Error!")
                Else
                    MsgBox("長さ、角度、深さの関係が壊れています。後から、基準となる長さを変更しました。" & ControlChars.CrLf & "角度または深さを入れ直して下さい。", , "エラー！")
                End If
                Return False
            End If
            ' A Z down larger than the depth would place the very first pass below the final
            ' depth.
            If Zkirikomi > LengZ Then
                If English = True Then
                    MsgBox("Z Down Value is greater than Depth.", , "Error!")
                Else
                    MsgBox("Ｚ切り込み量が深さより大きいです。", , "エラー！")
                End If
                Return False
            End If
            ' Kozai is rebuilt on every successful call, from the chamfer length and the two Y
            ' limits.
            Kozai = New Box(-LengX - 20, StartY, 0, EndY)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
#End Region
#Region "Btn Execution NC"
    ''' <summary>
    ''' Runs analysis, asks before overwriting, then writes the main program and the check program
    ''' in turn from the same geometry. Any exception, such as an unwritable path, is shown by the
    ''' Catch at the end.
    ''' </summary>
    Private Sub btnExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExe.Click
        Try
            If analysis() = False Then Exit Sub
            ' One confirmation covers both files. Cancel leaves both files untouched.
            If System.IO.File.Exists(FilePath) Or System.IO.File.Exists(FilePath2) Then
                '# 上書き確認
                If English = True Then
                    If MessageBox.Show("File Name is already exist.  Over Write? ", "Confirmation", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then Exit Sub
                Else
                    If MessageBox.Show("ファイル名が既に存在します。上書きしますか？", "確認", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then Exit Sub
                End If
            End If

            Dim SaC, CzX, CxZ, SaMk, CzR, Cx, Cz, Xo, Xend, Z As Double
            Dim HyoN, UpN, RdX As Integer
            Dim StackK As Double
            Dim sw As New System.IO.StreamWriter(FilePath) 'ファイルのオープン

            ' 補助変数
            Cx = CutterD / 2.0 + NokosiRyo
            SaC = Cx * (1 - SinG)     '接点までの差
            CzR = Cx * (1 - CosG) / TanG
            CxZ = Cx * (1 - CosG)
            SaMk = SaC + CzR
            '一回切り込み量計算
            CzX = 1.0 / TanG
            ' Worked numbers: ball 10, remainder 0, length 5, 45 degrees gives Cx 5, SaC, CzR and
            ' CxZ each 1.464, and SaMk 2.929. So Xo is -2.929, Cz is -6.464 and Xend is 3.536.
            ' With CzX = 1, a Z down of 1 moves the first pass to Z -1 and X -1.929.
            Xo = -(LengX - Cx + SaMk)
            Z = 0
            '円の中心は面の最後からの円中心複点
            Cz = -(TanG * LengX + CxZ)
            '終点
            Xend = Xo + LengX + CzR
            ' RdX counts passes, so the first pass skips the step-down move. UpN turns positive
            ' once the final depth has been used.
            HyoN = 1    '往復する時の表裏の区別
            RdX = 1
            UpN = -1    '上か下か
            '初期の切り込み
            Z = Z - Zkirikomi
            Xo = Xo + CzX * Zkirikomi
            '================
            '= ヘッダー部分 =
            '================
            sw.WriteLine("%")
            sw.WriteLine("(ANY ANGLE CHAMFER BALL)")
            sw.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.000") & "  ANGLE " & Format(AngD, "0.000") & "  DEPTH " & Format(LengZ, "0.000") & ")")
            sw.WriteLine("(BALL " & Format(CutterD, "0.00") & " PAI " & Format(NokosiRyo, "0.00") & " REMAINDER)")
            sw.WriteLine("(Z DOWN " & Format(Zkirikomi, "0.00") & ")")
            sw.WriteLine("(Y START " & Format(StartY, "0.00") & "  Y END " & Format(EndY, "0.00") & ")")
            ' With G92 the current position becomes X0 Y0 at the rapid height. Otherwise the tool
            ' moves to the rapid height and then to X0 Y0 in absolute mode.
            If G92 = 1 Then
                sw.WriteLine("G90G92X0Y0Z" & Format(RapidZ, "0.000"))
            Else
                sw.WriteLine("G90G00Z" & Format(RapidZ, "0.000"))
                sw.WriteLine("G00X0Y0")
            End If
            sw.WriteLine("S" & Format(Speed, "0"))
            sw.WriteLine("F" & Format(Feed, "0"))
            sw.WriteLine("M03")
            ' The tool rapids to the start X and Y, rapids to 10 above the cut height, then feeds
            ' down. Every output Z includes NokosiRyo.
            sw.WriteLine("G00X" & Format(Xo, "0.000") & "Y" & Format(StartY, "0.000"))
            sw.WriteLine("G00Z" & Format(Z + NokosiRyo + 10.0, "0.000"))
            ' The 0.01 tolerance in the loop below lets the pass at exactly Cz run despite
            ' rounding. With the worked numbers the passes run at Z -1, -2, -3, -4, -5, -6 and
            ' -6.464, seven in all.
            sw.WriteLine("G01Z" & Format(Z + NokosiRyo, "0.000"))  '一点端末の切り込み
            '====================
            '= ＮＣデータ部分  =
            '====================
            While (Z + 0.01 >= Cz)
                '一方向
                If way = 1 Then
                    ' Later one-way passes rapid back to StartY, rapid down to 10 above the
                    ' previous depth StackK, and feed to it. They then feed diagonally to the new
                    ' X and Z, since only Y and Z moved after the last cut.
                    If RdX > 1 Then
                        sw.WriteLine("G00Y" & Format(StartY, "0.000"))
                        sw.WriteLine("G00Z" & Format(StackK + NokosiRyo + 10.0, "0.000"))
                        sw.WriteLine("G01Z" & Format(StackK + NokosiRyo, "0.000"))  '一点端末の切り込み
                        sw.WriteLine("G01X" & Format(Xo, "0.000") & "Z" & Format(Z + NokosiRyo, "0.000"))
                    End If
                    sw.WriteLine("G01Y" & Format(EndY, "0.000"))   '切削 y
                    ' Retracting after each cut keeps the return travel along Y above the part.
                    sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                    StackK = Z
                Else '往復加工
                    ' Two-way passes keep the tool down and step diagonally to the next X and Z at
                    ' whichever Y end the tool reached.
                    If RdX > 1 Then
                        sw.WriteLine("G01X" & Format(Xo, "0.000") & "Z" & Format(Z + NokosiRyo, "0.000"))
                    End If
                    ' HyoN starts positive, so the first pass cuts toward EndY. Flipping its sign
                    ' after each pass alternates the direction.
                    If HyoN > 0# Then
                        sw.WriteLine("G01Y" & Format(EndY, "0.000"))   '切削 Y
                    Else
                        sw.WriteLine("G01Y" & Format(StartY, "0.000"))   '切削 Y
                    End If
                    HyoN = HyoN * (-1.0)
                End If
                '====================
                '= 一深さの計算    =
                '====================
                RdX = RdX + 1     '切り込みの回数を計算
                ' After the last full step, Z snaps to the final depth Cz and X to Xend, so one
                ' pass runs exactly on the chamfer end. UpN = 1 then forces a full step below Cz,
                ' which ends the loop.
                If (UpN > 0) Or (Z - Cz > Zkirikomi) Then
                    Z = Z - Zkirikomi   '一切り込み
                    Xo = Xo + CzX * Zkirikomi   '一切り込み
                Else
                    Z = Cz
                    Xo = Xend
                    UpN = 1
                End If
            End While
            ' One-way mode has already retracted after its last cut, so only two-way mode needs
            ' this lift.
            If way = 2 Then sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            ' Returns to the origin, stops the spindle with M05 and ends the program with M02.
            sw.WriteLine("G00X0Y0")
            sw.WriteLine("M05")
            sw.WriteLine("M02")
            sw.WriteLine("%")
            sw.Close()


            '========================
            '= Ｃ面Ｅ面チェック用   =
            '========================
            sw = New System.IO.StreamWriter(FilePath2)

            '### 補助変数がリセットされないので以下を追記し調整 (20110612)
            Xo = -(LengX - Cx + SaMk)
            ' No initial Z down is applied here, so the check profile starts at the chamfer top: Z
            ' 0, and X -2.929 with the worked numbers.
            Z = 0
            UpN = -1    '上か下か
            '
            sw.WriteLine("%")
            sw.WriteLine("(CHECK ANY ANGLE CHAMFER BALL)")
            sw.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.000") & "  ANGLE " & Format(AngD, "0.000") & "  DEPTH " & Format(LengZ, "0.000") & ")")
            sw.WriteLine("(BALL " & Format(CutterD, "0.00") & " PAI " & Format(NokosiRyo, "0.00") & " REMAINDER)")
            sw.WriteLine("(Z DOWN " & Format(Zkirikomi, "0.00") & ")")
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
            sw.WriteLine("G00X" & Format(Xo, "0.000") & "Y" & Format(StartY, "0.000"))
            sw.WriteLine("G00Z" & Format(Z + NokosiRyo + 10.0, "0.000"))
            sw.WriteLine("G01Z" & Format(Z + NokosiRyo, "0.000"))  '一点端末の切り込み
            ' The modal G01 from the line above makes this a feed along Y at the top height before
            ' the profile is traced.
            sw.WriteLine("Y" & Format(EndY, "0.000"))
            sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            ' The tool goes back to StartY above the part, then down to 10 above the top, ready to
            ' feed into the profile.
            sw.WriteLine("G00Y" & Format(StartY, "0.000"))
            sw.WriteLine("G00Z" & Format(Z + NokosiRyo + 10.0, "0.000"))
            ' The profile is traced at fixed Y StartY, one feed per point. With the worked numbers
            ' the points are Z 0, -1 through -6, and -6.464, eight in all.
            While (Z + 0.01 >= Cz)
                sw.WriteLine("G01X" & Format(Xo, "0.000") & "Z" & Format(Z + NokosiRyo, "0.000"))
                '====================
                '= 一深さの計算    =
                '====================
                If (UpN > 0) Or (Z - Cz > Zkirikomi) Then
                    Z = Z - Zkirikomi   '一切り込み
                    Xo = Xo + CzX * Zkirikomi   '一切り込み
                Else
                    Z = Cz
                    Xo = Xend
                    UpN = 1
                End If
            End While
            ' The M01 optional stop comes before the retract and the program end.
            sw.WriteLine("M01")
            sw.WriteLine("M03")
            sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            sw.WriteLine("G00X0Y0")
            sw.WriteLine("M05")
            sw.WriteLine("M02")
            sw.WriteLine("%")
            sw.Close()
            If English = True Then
                MessageBox.Show("finished!", "Confirmation")
            Else
                MessageBox.Show("完了！", "確認")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "Btn Select DIR"
    ''' <summary>
    ''' The dialog opens at the folder currently typed in txtDir and writes back only when OK is
    ''' pressed.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        FolderBrowserDialog1.SelectedPath = txtDir.Text
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
#End Region
#Region "Btn Cancel"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region
#Region " FormClosing"
    ''' <summary>
    ''' Saves 16 lines in a fixed order that FormBall_Load reads back by position, so any new field
    ''' must take the same position in both. The G92 choice is stored as 1 or 0, and the direction
    ''' as 1 or 2.
    ''' </summary>
    Private Sub FormBall_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        BallFlag = False
        '差分をセーブする
        '***起動ディレクトリ
        Try
            ' Curdr is the startup folder set in FormBall_Load.
            Dim sw As New System.IO.StreamWriter(Curdr & "\MentoriB.ini")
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
            sw.WriteLine(txtDir.Text)
            sw.WriteLine(txtFile.Text)
            sw.WriteLine(txtFile2.Text)
            If RdoBtnYes.Checked Then sw.WriteLine("1") Else sw.WriteLine("0")
            If RdoBtn1way.Checked Then sw.WriteLine("1") Else sw.WriteLine("2")
            sw.Close()
        Catch ex As Exception
            If English = True Then
                MsgBox(Curdr & "\MentoriB.ini file is can't Write." & ControlChars.CrLf & ex.Message, , "Error!")
            Else
                MsgBox(Curdr & "\MentoriB.iniファイルが書き込めません。" & ControlChars.CrLf & ex.Message, , "エラー！")
            End If
        End Try
    End Sub
#End Region
#Region "LoadMentori.ini"
    ''' <summary>
    ''' Sets Curdr and BallFlag, restores saved fields when MentoriB.ini exists, then applies
    ''' English labels when English is True.
    ''' </summary>
    Private Sub FormBall_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '***起動ディレクトリ
        Curdr = System.Windows.Forms.Application.StartupPath
        BallFlag = True
        Try
            ' Without the file, the fields keep their designer values.
            If System.IO.File.Exists(Curdr & "\MentoriB.ini") Then
                Dim sr As New System.IO.StreamReader(Curdr & "\MentoriB.ini")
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
                txtDir.Text = sr.ReadLine()
                txtFile.Text = sr.ReadLine()
                txtFile2.Text = sr.ReadLine()
                ' Any G92 value other than 1 selects No, and any way value other than 1 selects
                ' 2way.
                G92 = CInt(sr.ReadLine())
                If G92 = 1 Then RdoBtnYes.Checked = True Else RdoBtnNo.Checked = True
                way = CInt(sr.ReadLine())
                If way = 1 Then RdoBtn1way.Checked = True Else RdoBtn2way.Checked = True
                sr.Close()
            End If
            ' The relabelling sits inside the Try, so a read error above skips it along with the
            ' remaining fields.
            If English = True Then
                Me.Text = "CHAMFER  BALL TOOL"
                Label1.Text = "CHAMFER"
                Label3.Text = "BALL TOOL"
                Label2.Text = "A. Diameter:"
                Label7.Text = "Feed Rate:"
                Label25.Text = "Spindle Speed:"
                Label9.Text = "C. Z Down Value:"
                Label31.Text = "D. Remainder:"
                Label4.Text = "Y Axis Start Point is Free."
                Label19.Text = "I. Rapid Move Height"
                Label20.Text = "J. Chamfer Length"
                Label34.Text = "K. Angle"
                Label36.Text = "L. Depth"
                Label27.Text = "M. Y Start Point"
                Label18.Text = "N. Y End Point"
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
            If English = True Then
                MsgBox(Curdr & "\MentoriB.ini can't read." & ControlChars.CrLf & ex.Message)
            Else
                MsgBox(Curdr & "\MentoriB.iniファイルが読めません。" & ControlChars.CrLf & ex.Message)
            End If
        End Try
    End Sub
#End Region
#Region "Graph Btn Disp"
    ''' <summary>
    ''' analysis runs first so that FilePath reflects the current boxes, which means invalid fields
    ''' block display even of an existing file. ncplot1 returning 1 is treated as a failure.
    ''' </summary>
    Private Sub BtnDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDisp.Click
        Dim formG As New FormGraphMentori
        If analysis() = False Then Exit Sub
        If System.IO.File.Exists(FilePath) = False Then
            If English = True Then
                MessageBox.Show("There is no NC file.", "Confirmation")
            Else
                MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
            End If
            Exit Sub
        End If
        If ncplot1(FilePath) = 1 Then
            If English = True Then
                MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Exit Sub
        End If
        formG.ShowDialog()
    End Sub
    '===================================
    '= チェックＮＣ表示                =
    '===================================
    Private Sub BtnDispCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDispCheck.Click
        ' Same flow as BtnDisp_Click, applied to the check file FilePath2.
        Dim formG As New FormGraphMentori
        If analysis() = False Then Exit Sub
        If System.IO.File.Exists(FilePath2) = False Then
            If English = True Then
                MessageBox.Show("There is no NC Check file.", "Confirmation")
            Else
                MessageBox.Show("ＮＣチェック ファイル名が存在しません。", "確認")
            End If
            Exit Sub
        End If
        If ncplot1(FilePath2) = 1 Then
            If English = True Then
                MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Exit Sub
        End If

        formG.ShowDialog()
    End Sub
#End Region
#Region "Keisan ANgle &Depth"
    ''' <summary>
    ''' The length is the reference: the depth is set to tan(angle) × length. For example, length 5
    ''' at 30 degrees gives 2.88675. This handler also overwrites the shared LengX, AngD, AngR and
    ''' LengZ.
    ''' </summary>
    Private Sub txtAngle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAngle.LostFocus
        Try
            If txtAngle.Text = "" Then Exit Sub
            If txtCLen.Text = "" Then
                If English = True Then
                    MessageBox.Show("First Input Length.", "Confirmation")
                Else
                    MessageBox.Show("面長さを基準にしています。先に面長さを入力して下さい。", "確認")
                End If
                Exit Sub
            End If
            LengX = CDbl(txtCLen.Text)
            If LengX <= 0 Then
                If English = True Then
                    MsgBox("Length is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("面長さが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Exit Sub
            End If
            AngD = CDbl(txtAngle.Text)
            If AngD <= 0 Or AngD >= 90 Then
                If English = True Then
                    MsgBox("Input Angle while 0 < Angle < 90 degrees.", , "Error!")
                Else
                    MsgBox("角度は０＜角度＜９０度　の範囲で入力して下さい。", , "エラー！")
                End If
                Exit Sub
            End If

            AngR = AngD * Math.PI / 180.0

            ' Five decimals keep the rounding error far below the 0.01 tolerance that analysis
            ' checks.
            LengZ = Math.Tan(AngR) * LengX
            '値を戻す
            txtDepth.Text = Format(LengZ, "0.00000")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the angle to atan2(depth, length) in degrees. For example, depth 5 and length 5 give
    ''' 45.00000. Like the angle handler, it overwrites the shared LengX, LengZ, AngR and AngD.
    ''' </summary>
    Private Sub txtDepth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDepth.LostFocus
        Try
            If txtDepth.Text = "" Then Exit Sub
            If txtCLen.Text = "" Then
                If English = True Then
                    MessageBox.Show("First Input Length.", "Confirmation")
                Else
                    MessageBox.Show("面長さを基準にしています。先に面長さを入力して下さい。", "確認")
                End If
                Exit Sub
            End If
            LengX = CDbl(txtCLen.Text)
            If LengX <= 0 Then
                If English = True Then
                    MsgBox("Length is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("面長さが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Exit Sub
            End If
            LengZ = CDbl(txtDepth.Text)
            If LengZ <= 0 Then
                If English = True Then
                    MsgBox("Depth is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("深さが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Exit Sub
            End If
            AngR = Math.Atan2(LengZ, LengX)
            AngD = AngR * 180.0 / Math.PI '角度
            txtAngle.Text = Format(AngD, "0.00000")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region " Btn EditC"
    ''' <summary>
    ''' Needs only the folder and the check file name, not a full analysis. The path is wrapped in
    ''' quotes so that spaces survive the Shell command line passed to UseEditor.
    ''' </summary>
    Private Sub btnEditC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditC.Click
        '### Dir check
        If txtDir.Text = "" Or txtFile2.Text = "" Then
            If English = True Then
                MsgBox("Fill out the Directory & FileName.", , "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", , "エラー！")
            End If
            Exit Sub
        End If


        '### Make FilePath
        FilePath2 = txtDir.Text & "\" & txtFile2.Text

        Shell(UseEditor & " " & """" & FilePath2 & """" & " ", AppWinStyle.NormalFocus)

    End Sub
#End Region
#Region "Btn Edit"
    ''' <summary>
    ''' Same as btnEditC_Click, for the main NC file.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        '### Dir check
        If txtDir.Text = "" Or txtFile.Text = "" Then
            If English = True Then
                MsgBox("Fill out the Directory & FileName.", , "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", , "エラー！")
            End If
            Exit Sub
        End If


        '### Make FilePath
        FilePath = txtDir.Text & "\" & txtFile.Text

        Shell(UseEditor & " " & """" & FilePath & """" & " ", AppWinStyle.NormalFocus)

    End Sub
#End Region
#Region "Btn Time"
    ''' <summary>
    ''' analysis refreshes FilePath and RapidZ before the time calculation. GetNcTime returning 1 is
    ''' treated as a failure.
    ''' </summary>
    Private Sub BtnTimeA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTimeA.Click
        Dim formT As New FormNcTime
        If analysis() = False Then Exit Sub
        If System.IO.File.Exists(FilePath) = False Then
            If English = True Then
                MessageBox.Show("There is no NC file.", "Confirmation")
            Else
                MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
            End If
            Exit Sub
        End If

        Pmd(3) = RapidZ '# 実行時間、動き回り量の検出に使用するYdepth
        If GetNcTime(FilePath) = 1 Then
            If English = True Then
                MessageBox.Show("Ther is an Error. and Can't Excecute.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので実行できません。", "確認")
            End If
            Exit Sub
        End If
        formT.LblFile.Text = txtFile.Text
        formT.ShowDialog()
    End Sub
#End Region
#Region "Btn Read Data"
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim st(20) As String
        Try
            If System.IO.File.Exists(Curdr & "\Mentori.ini") Then
                Dim i As Integer
                Dim str As String '変数 str の宣言
                Dim sr As New System.IO.StreamReader(Curdr & "\Mentori.ini")
                i = 0
                Do
                    str = sr.ReadLine() '1行読み込む
                    If str Is Nothing Then Exit Do
                    i = i + 1
                    ' A file longer than 20 lines overruns st at index 21, and the Catch reports
                    ' it as a read error.
                    st(i) = str
                Loop While (str IsNot Nothing)
                sr.Close()
                ' A wrong line count gives a Japanese-only warning, but the fields are still
                ' filled from whatever lines were read.
                If i <> 20 Then
                    MsgBox("データの数が違うので、確認が必要です。")
                End If
                'データセット
                txtZrapid.Text = st(10)
                txtCLen.Text = st(11)
                txtAngle.Text = st(12)
                txtDepth.Text = st(13)
                txtYstart.Text = st(14)
                txtYend.Text = st(15)
            End If
        Catch ex As Exception
            If English = True Then
                MsgBox(Curdr & "\Mentori.ini can't read." & ControlChars.CrLf & ex.Message)
            Else
                MsgBox(Curdr & "\Mentori.iniファイルが読めません。" & ControlChars.CrLf & ex.Message)
            End If
        End Try
    End Sub
#End Region
End Class
