' Builds two NC programs for a 45° chamfer cut with a ball cutter: a cutting program that steps
' down a 45° line, and a check program that traces the same line. analysis validates the text
' boxes and copies them into shared variables (cutter size, remainder, chamfer length, Y range,
' step, feed, speed, paths, trig values). btnExe, both display buttons and the time button call
' analysis first, then read those variables or the files it names. Field values carry across
' sessions through CMentoriB.ini, which Load reads and FormClosing rewrites in the same fixed line
' order. btnRead can copy four values from CMentori.ini, and the edit buttons open either output
' file in an external editor.
Imports System.IO

Public Class FormCmenBall
    ''' <summary>
    ''' Full paths of the cutting program (FilePath) and the check program (FilePath2). analysis and
    ''' the edit buttons rebuild them from the folder and file-name boxes.
    ''' </summary>
    Dim FilePath As String
    Dim FilePath2 As String

    '-------------------------------------------------
    ' ファイル作成
    '-------------------------------------------------
    Private Sub btnExe_Click(sender As Object, e As System.EventArgs) Handles btnExe.Click

        Try
            ' analysis must run first because it refreshes every value and both paths used below.
            ' When it returns False it has already shown its own message.
            If analysis() = False Then Return

            '既にファイル名が存在するかチェックする。
            If File.Exists(FilePath) = True Or File.Exists(FilePath2) = True Then
                ' A single prompt covers both files. If either one exists, OK overwrites both.
                If English Then
                    If MessageBox.Show("File Name is already exist.  Over Write? ", "Confirmation", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                        Return
                    End If
                Else
                    If MessageBox.Show("ファイル名が既に存在します。上書きしますか？", "確認", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                        Return
                    End If
                End If
            End If

            'NCファイルを書き込む。
            Dim writer As New StreamWriter(FilePath)
            Dim ro As Double
            Dim zC, zC2, iXend, zN2, zNend As Double
            Dim Ikosa, Zthick As Double

            Dim iX, zZ, zZk As Double
            Dim i, LastLevel As Integer
            Dim YDir As Integer
            ' ro is the cutter radius plus the remainder. At the fixed 45° angle, zC, zC2 and zN2
            ' each equal ro*(1-0.7071). For cutter 10 and remainder 0 that gives 5*0.2929 = 1.464,
            ' so Zthick = 2.929 and Ikosa = 1, meaning X advances one unit for each unit of Z
            ' depth.
            ro = CutterD / 2 + NokosiRyo
            zC = (ro) * (1 - SinG)
            zC2 = (ro) * (1 - CosG) / TanG
            zN2 = (ro) * (1 - CosG)
            Zthick = zC + zC2
            Ikosa = 1 / TanG

            ' The start X places the tool back by the chamfer length, less the offset radius, plus
            ' Zthick.
            iX = -(LengX - ro + Zthick)
            zZ = 0
            ' zNend is the deepest level. It lies zN2 below the chamfer depth of TanG*LengX, and
            ' the last pass is snapped to it.
            zNend = -(TanG * LengX + zN2)

            ' iXend is the X that the stepped line reaches at zNend. For cutter 10, remainder 0 and
            ' length 2, start X is 0.071 and zNend is -3.464, so 0.071 + 3.464 = 3.536, which
            ' equals 0.071 + 2 + 1.464. The snapped last pass therefore stays on the same 45°
            ' line.
            iXend = iX + LengX + zC2
            YDir = 1
            i = 1
            LastLevel = -1
            ' The cutting program starts one step down, at zZ = -Zkirikomi, with X moved along the
            ' 45° line by the same amount. Z0 itself is only traced, by the check program.
            zZ = zZ - Zkirikomi
            iX = iX + (Ikosa * Zkirikomi)
            ' The parenthesised lines are NC comments that record the inputs. They use two
            ' decimals, while motion blocks use three.
            writer.WriteLine("%")
            writer.WriteLine("(CHAMFER BALL)")
            writer.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.00") & ")")
            writer.WriteLine("(BALL " & Format(CutterD, "0.00") & " PAI " & Format(NokosiRyo, "0.00") & " REMAINDER)")
            writer.WriteLine("(Z DOWN " & Format(Zkirikomi, "0.00") & ")")
            writer.WriteLine("(Y START " & Format(StartY, "0.00") & "  Y END " & Format(EndY, "0.00") & ")")


            ' With G92 the current position is declared as X0 Y0 at the rapid height. Otherwise
            ' the tool moves there with absolute rapids.
            If G92 = 1 Then
                'G92を使うとき
                writer.WriteLine("G90G92X0Y0Z" & Format(RapidZ, "0.000"))
            Else
                writer.WriteLine("G90G00Z" & Format(RapidZ, "0.000"))
                writer.WriteLine("G00X0Y0")
            End If

            ' Speed and feed are written as whole numbers, then M03 starts the spindle.
            writer.WriteLine("S" & Format(Speed, "0"))
            writer.WriteLine("F" & Format(Feed, "0"))
            writer.WriteLine("M03")
            ' Approach: rapid to the start X at StartY, rapid to 10 above the first depth, then
            ' feed the last 10 down. Every written Z adds NokosiRyo, so a positive remainder
            ' raises all passes by that amount.
            writer.WriteLine("G00X" & Format(iX, "0.000") & "Y" & Format(StartY, "0.000"))
            writer.WriteLine("G00Z" & Format(zZ + NokosiRyo + 10, "0.000"))
            writer.WriteLine("G01Z" & Format(zZ + NokosiRyo, "0.000"))

            ' The 0.01 tolerance lets a level equal to zNend within rounding still run. Trace for
            ' cutter 10, remainder 0, length 2, step 1: passes run at Z -1, -2, -3 with X 1.071,
            ' 2.071, 3.071, then a snapped pass at -3.464 with X 3.536. The next step goes to
            ' -4.464 and ends the loop, giving four passes.
            While zZ + 0.01 >= zNend
                If way = 1 Then
                    '一方向の場合
                    If i > 1 Then
                        ' One-way: each pass after the first returns to StartY in rapid, drops to
                        ' 10 above the previous depth zZk, and feeds down to it. It then feeds
                        ' diagonally to the new X and Z, so the descent always ends on the
                        ' previous level.
                        writer.WriteLine("G00Y" & Format(StartY, "0.000"))
                        writer.WriteLine("G00Z" & Format(zZk + NokosiRyo + 10, "0.000"))
                        writer.WriteLine("G01Z" & Format(zZk + NokosiRyo, "0.000"))
                        writer.WriteLine("G01X" & Format(iX, "0.000") & "Z" & Format(zZ + NokosiRyo, "0.000"))
                    End If
                    ' Each one-way stroke runs to EndY and then retracts to RapidZ. zZk keeps this
                    ' depth for the next pass's approach.
                    writer.WriteLine("G01Y" & Format(EndY, "0.000"))
                    writer.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                    zZk = zZ
                Else
                    '往復の場合
                    If i > 1 Then
                        ' Two-way: the tool stays down and feeds diagonally to the next level at
                        ' whichever Y end the last stroke reached.
                        writer.WriteLine("G01X" & Format(iX, "0.000") & "Z" & Format(zZ + NokosiRyo, "0.000"))
                    End If
                    If YDir > 0 Then
                        writer.WriteLine("G01Y" & Format(EndY, "0.000"))
                    Else
                        writer.WriteLine("G01Y" & Format(StartY, "0.000"))
                    End If
                    ' YDir alternates the stroke direction. The first stroke always goes to EndY.
                    YDir = YDir * -1
                End If
                ' i counts passes only so that the first pass skips the between-pass moves.
                i = i + 1
                ' When no more than one full step is left, the last pass is snapped to zNend and
                ' iXend instead of stepping past them. LastLevel then marks that pass as done, so
                ' the next step drops below zNend and ends the loop.
                If LastLevel > 0 Or zZ - zNend > Zkirikomi Then
                    zZ = zZ - Zkirikomi
                    iX = iX + (Ikosa * Zkirikomi)
                Else
                    zZ = zNend
                    iX = iXend
                    LastLevel = 1
                End If
            End While
            ' Only two-way needs a final retract, because one-way already retracts after each
            ' stroke.
            If way = 2 Then
                writer.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            End If
            ' Return to X0 Y0 at the current height, stop the spindle with M05 and end the program
            ' with M02.
            writer.WriteLine("G00X0Y0")
            writer.WriteLine("M05")
            writer.WriteLine("M02")
            writer.WriteLine("%")
            ' Closing flushes the cutting program before the same variable is reused for the check
            ' file.
            writer.Close()

            '人口球のNCファイルを書き込む。
            writer = New StreamWriter(FilePath2)
            ' The check program restarts at Z0 with the starting X and LastLevel reset. zNend, iXend
            ' and Ikosa carry over from the cutting program.
            iX = -(LengX - ro + Zthick)
            zZ = 0
            LastLevel = -1
            ' The header and setup blocks match the cutting program, so both files share the same
            ' origin, speed and feed.
            writer.WriteLine("%")
            writer.WriteLine("(CHECK CHAMFER BALL)")
            writer.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.00") & ")")
            writer.WriteLine("(BALL " & Format(CutterD, "0.00") & " PAI " & Format(NokosiRyo, "0.00") & " REMAINDER)")
            writer.WriteLine("(Z DOWN " & Format(Zkirikomi, "0.00") & ")")
            writer.WriteLine("(Y START " & Format(StartY, "0.00") & "  Y END " & Format(EndY, "0.00") & ")")
            If G92 = 1 Then
                'G92を使うとき
                writer.WriteLine("G90G92X0Y0Z" & Format(RapidZ, "0.000"))
            Else
                writer.WriteLine("G90G00Z" & Format(RapidZ, "0.000"))
                writer.WriteLine("G00X0Y0")
            End If

            writer.WriteLine("S" & Format(Speed, "0"))
            writer.WriteLine("F" & Format(Feed, "0"))
            writer.WriteLine("M03")
            ' Unlike the cutting program, the check program starts at Z0. It makes one stroke from
            ' StartY to EndY at the top level, retracts, returns to StartY and waits 10 above Z0.
            writer.WriteLine("G00X" & Format(iX, "0.000") & "Y" & Format(StartY, "0.000"))
            writer.WriteLine("G00Z" & Format(zZ + NokosiRyo + 10, "0.000"))
            writer.WriteLine("G01Z" & Format(zZ + NokosiRyo, "0.000"))
            writer.WriteLine("G01Y" & Format(EndY, "0.000"))
            writer.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            writer.WriteLine("G00Y" & Format(StartY, "0.000"))
            writer.WriteLine("G00Z" & Format(zZ + NokosiRyo + 10, "0.000"))

            ' This loop writes only X-Z feed moves with no Y motion. It visits Z0 and each step
            ' down to the snapped zNend and iXend; with the example values that is Z 0, -1, -2,
            ' -3, -3.464.
            While zZ + 0.01 >= zNend
                writer.WriteLine("G01X" & Format(iX, "0.000") & "Z" & Format(zZ + NokosiRyo, "0.000"))
                If LastLevel > 0 Or zZ - zNend > Zkirikomi Then
                    zZ = zZ - Zkirikomi
                    iX = iX + (Ikosa * Zkirikomi)
                Else
                    zZ = zNend
                    iX = iXend
                    LastLevel = 1
                End If
            End While
            ' M01 is an optional stop after the trace. M03 then turns the spindle on again before
            ' the retract and the program end.
            writer.WriteLine("M01")
            writer.WriteLine("M03")
            writer.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            writer.WriteLine("G00X0Y0")
            writer.WriteLine("M05")
            writer.WriteLine("M02")
            writer.WriteLine("%")
            writer.Close()

            ' The message appears only after both files have been written and closed.
            If English Then
                MessageBox.Show("finished!", "Confirmation")
            Else
                MessageBox.Show("完了！", "確認")
            End If

        Catch ex As Exception
            ' Any failure while writing shows only the exception text, and the finished message is
            ' skipped.
            MsgBox(ex.Message)
        End Try

    End Sub
    '-------------------------------------------------
    ' Editionディレクトリ選択
    '-------------------------------------------------
    Private Sub btnSelect_Click(sender As Object, e As System.EventArgs) Handles btnSelect.Click
        FolderBrowserDialog1.SelectedPath = txtDir.Text
        If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtDir.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub
    '-------------------------------------------------
    ' フォームを閉じる
    '-------------------------------------------------
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub
    '----------------------------------------------------------------------
    ' 未入力項目があるか、未入力があればFalseを返し、正常にデータが入ってい
    ' ればTrueを返す
    '----------------------------------------------------------------------
    Private Function analysis() As Boolean
        ' Every field must be non-empty, including the second file name. Only emptiness is checked
        ' here; the conversions below check numeric format.
        If txtDia.Text = "" Or txtNokosi.Text = "" Or txtCLen.Text = "" Or txtZrapid.Text = "" _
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

        ' The shared variables are assigned one by one, so when a later check fails, the earlier
        ' ones already hold the new values.
        Try
            'データを変換する
            AngD = 45           '取り付け角度
            CutterD = CDbl(txtDia.Text)               '工具径を記録
            If CutterD <= 0 Then
                If English Then
                    MsgBox("Cutter Diameter is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("工具径が入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            End If
            CutR2 = CutterD / 2             '工具径の半径を記録
            NokosiRyo = CDbl(txtNokosi.Text)          '残し量を記録
            ' A remainder of zero is accepted; only negative values are rejected.
            If NokosiRyo < 0 Then
                If English Then
                    MsgBox("Remainder is Minus Value. Input Plus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("残し量に、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            End If

            ' LengZ is set equal to LengX, which matches the 45° angle. It serves as the upper
            ' bound for the step check below.
            LengX = CDbl(txtCLen.Text)              'Ｃ面長さを記録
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

            RapidZ = CDbl(txtZrapid.Text)           '早送り高さを記録
            If RapidZ <= 0 Then
                If English Then
                    MsgBox("Rapid Move Z Height is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("早送り高さ＞０ で入力してください。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            End If

            ' CInt rounds feed and speed to whole numbers. A non-numeric entry in any box throws, and
            ' that ends in the catch message below.
            Feed = CInt(txtFeed.Text)               '送り速度を記録
            Speed = CInt(txtSpeed.Text)             '主軸回転数を記録
            If Feed <= 0 Or Speed <= 0 Then
                If English Then
                    MsgBox("Feed Rate or Spindle Speed is Zero, or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("送り速度、または回転数が、０かマイナスです。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            End If

            ' StartY and EndY have no range check. If EndY is below StartY, the strokes simply run
            ' the other way.
            StartY = CDbl(txtYstart.Text)           '開始座標を記録
            EndY = CDbl(txtYend.Text)               '終了座標を記録
            Zkirikomi = CDbl(txtZkirikomi.Text)     '一回当たりのＺ軸切り込み量を記録

            ' The step must satisfy 0 < Zkirikomi <= LengZ, so a step equal to the chamfer length
            ' is accepted.
            If Zkirikomi <= 0 Then
                If English Then
                    MsgBox("Z Down Value is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("Ｚ切り込み量が入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            ElseIf Zkirikomi > LengZ Then
                If English Then
                    MsgBox("Z Down Value is greater than C Length.", MsgBoxStyle.OkOnly, "Error!")
                Else
                    MsgBox("Ｚ切り込み量がＣ面長さより大きいです。", MsgBoxStyle.OkOnly, "エラー！")
                End If
                analysis = False
                Exit Function
            End If

            '加工方法
            If RdoBtn1way.Checked = True Then
                ' way 1 means strokes in one direction only, and way 2 means back-and-forth
                ' strokes. btnExe and FormClosing both depend on these values.
                way = 1
            Else
                way = 2
            End If
            'G92の有無を記録
            If RdoBtnYes.Checked = True Then
                G92 = 1     'G92使用ありの場合
            Else
                G92 = 0     'G92使用無の場合
            End If

            ' Each path is the folder, a backslash and the name. The folder is not checked, so a
            ' missing folder only fails later when the writer is opened.
            FilePath = txtDir.Text & "\" & txtFile.Text '開くファイル名
            FilePath2 = txtDir.Text & "\" & txtFile2.Text '開くファイル名

            '角度の変換
            AngR = AngD * Math.PI / 180
            ' At 45°, TanG is 1 and SinG = CosG ≈ 0.7071.
            TanG = Math.Tan(AngR)
            SinG = Math.Sin(AngR)
            CosG = Math.Cos(AngR)

            ' Kozai is set only after every check has passed, using the chamfer length and the Y
            ' range.
            Kozai = New Box(-LengX - 20, StartY, 0, EndY)

            analysis = True   '未入力項目がないので正常終了
        Catch ex As Exception
            MsgBox(ex.Message)
            analysis = False
        End Try

    End Function
    '-------------------------------------------------
    ' メンテモードをＩＮＩファイルに記録する
    '-------------------------------------------------
    Private Sub FormCmenBall_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' CBallFlag is cleared here as the form closes, and Load sets it again.
        CBallFlag = False
        Dim writer As StreamWriter
        Try
            '書き込むファイルが既に存在している場合は、上書きする
            writer = New StreamWriter(Curdr & "\CMentoriB.ini", False)

            ' Fourteen lines are written in the fixed order that FormCmenBall_Load reads back one
            ' by one. Adding or moving a field needs the same change in both places. The G92
            ' choice is stored as 1 or 0 and the direction as 1 or 2.
            writer.WriteLine(txtDia.Text)       '直径
            writer.WriteLine(txtFeed.Text)      '送り速度
            writer.WriteLine(txtSpeed.Text)     '主軸回転数
            writer.WriteLine(txtZkirikomi.Text) '切り込み量
            writer.WriteLine(txtNokosi.Text)    '残し量
            writer.WriteLine(txtZrapid.Text)    '早送り高さ
            writer.WriteLine(txtCLen.Text)      'Ｃ面長さ
            writer.WriteLine(txtYstart.Text)    '開始座標
            writer.WriteLine(txtYend.Text)      '終了座標
            writer.WriteLine(txtDir.Text)       'ディレクトリ
            writer.WriteLine(txtFile.Text)      'ファイル名
            writer.WriteLine(txtFile2.Text)      'ファイル名
            If RdoBtnYes.Checked = True Then
                writer.WriteLine("1")
            Else
                writer.WriteLine("0")
            End If
            If RdoBtn1way.Checked = True Then
                writer.WriteLine("1")
            Else
                writer.WriteLine("2")
            End If

            writer.Close()
        Catch ex As Exception
            ' A write failure only shows a message; the form still closes.
            If English Then
                MsgBox(Curdr & "\CMentoriB.ini file is can't Write." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox(Curdr & "\CMentoriB.iniファイルが書き込めません。" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "エラー！")
            End If

        End Try
    End Sub
    '-------------------------------------------------
    ' フォームが開かれた時の設定
    '-------------------------------------------------
    Private Sub FormCmenBall_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        'カレントディレクトリを記録する
        Curdr = Application.StartupPath
        CBallFlag = True

        ' Curdr is set before this point. The INI paths here, in FormClosing and in btnRead are
        ' all built from it.
        Try
            'ＩＮＩファイルから初期値を設定する
            If File.Exists(Curdr & "\CMentoriB.ini") = True Then
                ' Lines are read in the order FormClosing writes them.
                Dim reader As New StreamReader(Curdr & "\CMentoriB.ini")
                txtDia.Text = reader.ReadLine()
                txtFeed.Text = reader.ReadLine()
                txtSpeed.Text = reader.ReadLine()
                txtZkirikomi.Text = reader.ReadLine()
                txtNokosi.Text = reader.ReadLine()
                txtZrapid.Text = reader.ReadLine()
                txtCLen.Text = reader.ReadLine()
                txtYstart.Text = reader.ReadLine()
                txtYend.Text = reader.ReadLine()
                txtDir.Text = reader.ReadLine()
                txtFile.Text = reader.ReadLine()
                txtFile2.Text = reader.ReadLine()
                ' Any G92 value other than 1 selects No, and any direction value other than 1
                ' selects the two-way option.
                G92 = CInt(reader.ReadLine())
                If G92 = 1 Then
                    RdoBtnYes.Checked = True
                Else
                    RdoBtnNo.Checked = True
                End If

                way = CInt(reader.ReadLine())
                If way = 1 Then
                    RdoBtn1way.Checked = True
                Else
                    RdoBtn2way.Checked = True
                End If
                reader.Close()
            End If

            ' The English texts are applied only when English is set; otherwise the existing texts
            ' stay.
            If English Then
                Me.Text = "CHAMFER  BALL TOOL"
                Label1.Text = "CHAMFER"     'タイトル
                Label3.Text = "BALL TOOL"   'タイトル
                Label2.Text = "A. Diameter:"    '------- 直径 --------
                Label7.Text = "Feed Rate:"      '送り速度
                Label25.Text = "Spindle Speed:"   '回転速度
                Label9.Text = "C. Z Down Value:"      '切り込み量
                Label31.Text = "D. Remainder:"   '残し量

                Label4.Text = "Y Axis Start Point is Free."
                Label19.Text = "I. Rapid Move Height"
                Label20.Text = "J. Chamfer Length"
                Label27.Text = "K. Y Start Point"
                Label18.Text = "L. Y End Point"
                RdoBtnYes.Text = "Yes"
                RdoBtnNo.Text = "No"
                RdoBtn1way.Text = "1way"
                RdoBtn2way.Text = "2way"
                Label11.Text = "Check File:"    '------- チェックファイル名　表示 --------
                Label16.Text = "File Name:"     '------- ファイル名　表示 --------
                Label17.Text = "Write Folder:"   '------- 書き込みフォルダー　表示 --------
                btnRead.Text = "READ DATA" 'データ読み込み
                btnEditC.Text = "EDIT"         '編集２
                btnEdit.Text = "EDIT"         '編集
                BtnTimeA.Text = "TIME"         '時間
                btnSelect.Text = "SELECT"       '選択
                BtnDisp.Text = "NC DISPLAY"
                BtnDispCheck.Text = "NC CHECK"
                btnExe.Text = "START"
                btnCancel.Text = "CANCEL"
            End If

        Catch ex As Exception
            ' A malformed INI, such as a non-numeric G92 line, ends up here. Fields that were
            ' already filled keep their values.
            If English Then
                MsgBox(Curdr & "\CMentoriB.ini can't read." & vbCrLf & ex.Message)
            Else
                MsgBox(Curdr & "\CMentoriB.iniファイルが読めません。" & vbCrLf & ex.Message)
            End If
        End Try
    End Sub
    '------------------------------------------------------------
    ' 加工シュミレーション表示
    '------------------------------------------------------------
    Private Sub BtnDisp_Click(sender As System.Object, e As System.EventArgs) Handles BtnDisp.Click
        Dim Child As FormGraphMentori = New FormGraphMentori()

        ' analysis runs first so that FilePath and the shared values match the current inputs. The
        ' file itself must already exist, written by an earlier START.
        If analysis() = True Then
            '書き込むファイルが存在しない場合
            If File.Exists(FilePath) = False Then
                If English Then
                    MessageBox.Show("There is no NC file.", "Confirmation")
                Else
                    MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
                End If
                Exit Sub
            ElseIf ncplot1(FilePath) = 1 Then
                If English Then
                    MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
                Else
                    MessageBox.Show("エラーがあるので描画できません。", "確認")
                End If
                Exit Sub
            Else
                Child.ShowDialog()
            End If

        End If
    End Sub
    '----------------------------------------------------------
    ' Check file’s  NC Graphic Disp
    '----------------------------------------------------------
    Private Sub BtnDispCheck_Click(sender As System.Object, e As System.EventArgs) Handles BtnDispCheck.Click
        Dim Child As FormGraphMentori = New FormGraphMentori()

        ' This works like BtnDisp_Click, but plots the check program in FilePath2.
        If analysis() = True Then
            '書き込むファイルが存在しない場合
            If File.Exists(FilePath2) = False Then
                If English Then
                    MessageBox.Show("There is no NC Check file.", "Confirmation")
                Else
                    MessageBox.Show("ＮＣチェック ファイル名が存在しません。", "確認")
                End If
                Exit Sub
            ElseIf ncplot1(FilePath2) = 1 Then
                If English Then
                    MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
                Else
                    MessageBox.Show("エラーがあるので描画できません。", "確認")
                End If
                Exit Sub
            Else
                Child.ShowDialog()
            End If

        End If
    End Sub
    '----------------------------------------------------------------------
    ' チェックファイルの編集
    '----------------------------------------------------------------------
    Private Sub btnEditC_Click(sender As System.Object, e As System.EventArgs) Handles btnEditC.Click
        ' Only the folder and the check file name are needed, so analysis is skipped and no other
        ' value is refreshed.
        If txtDir.Text = "" Or txtFile2.Text = "" Then
            If English Then
                MsgBox("Fill out the Directory & FileName.", MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", MsgBoxStyle.OkOnly, "エラー！")
            End If
            Exit Sub
        End If
        FilePath2 = txtDir.Text & "\" & txtFile2.Text '開くファイル名
        ' The path is wrapped in double quotes on the command line, so a name that already
        ' contains one is refused without a message.
        If FilePath2.Contains(Chr(34)) Then Exit Sub
        ' Shell starts UseEditor and does not wait for it to exit.
        Shell(UseEditor & " " & Chr(34) & FilePath2 & Chr(34) & " ", vbNormalFocus, False)

    End Sub
    '----------------------------------------------------------------------
    ' 編集
    '----------------------------------------------------------------------
    Private Sub btnEdit_Click(sender As System.Object, e As System.EventArgs) Handles btnEdit.Click
        ' This works like btnEditC_Click, but opens the cutting program.
        If txtDir.Text = "" Or txtFile.Text = "" Then
            If English Then
                MsgBox("Fill out the Directory & FileName.", MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", MsgBoxStyle.OkOnly, "エラー！")
            End If
            Exit Sub
        End If
        FilePath = txtDir.Text & "\" & txtFile.Text '開くファイル名
        If FilePath.Contains(Chr(34)) Then Exit Sub
        Shell(UseEditor & " " & Chr(34) & FilePath & Chr(34) & " ", vbNormalFocus, False)
    End Sub

    Private Sub BtnTimeA_Click(sender As System.Object, e As System.EventArgs) Handles BtnTimeA.Click
        Dim Child As FormNcTime = New FormNcTime()
        ' Only the cutting program is timed, not the check program.
        If analysis() = True Then
            '書き込むファイルが存在しない場合
            If File.Exists(FilePath) = False Then
                If English Then
                    MessageBox.Show("There is no NC file.", "Confirmation")
                Else
                    MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
                End If
                Exit Sub
            End If
            ' Pmd(3) receives the current rapid height before GetNcTime reads the file. A result
            ' of 1 from GetNcTime means failure.
            Pmd(3) = RapidZ
            If GetNcTime(FilePath) = 1 Then
                If English Then
                    MessageBox.Show("Ther is an Error. and Can't Excecute.", "Confirmation")
                Else
                    MessageBox.Show("エラーがあるので実行できません。", "確認")
                End If
                Exit Sub
            Else
                ' On success the file name is passed to the time window before it opens modally.
                Child.LblFile.Text = txtFile.Text
                Child.ShowDialog()
            End If
        End If
    End Sub

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        Dim str As String
        Dim i As Integer
        ' AllData stores lines starting at index 1, so it holds at most 20 lines. A 21st line
        ' raises an index error, which the Catch reports as a read failure.
        Dim AllData(20) As String
        Try

            'ＩＮＩファイルから初期値を取り出す
            If File.Exists(Curdr & "\CMentori.ini") = True Then
                Dim reader As New StreamReader(Curdr & "\CMentori.ini")

                i = 0
                Do
                    str = reader.ReadLine()
                    If str Is Nothing Then Exit Do
                    i = i + 1
                    AllData(i) = str
                Loop

                reader.Close()
                ' A line count other than 18 only triggers a warning. The four fields are copied
                ' anyway, and lines the file lacks leave those boxes empty.
                If i <> 18 Then
                    MsgBox("データの数が違うので、確認が必要です。")
                End If

                txtZrapid.Text = AllData(10)
                txtCLen.Text = AllData(11)
                txtYstart.Text = AllData(12)
                txtYend.Text = AllData(13)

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
