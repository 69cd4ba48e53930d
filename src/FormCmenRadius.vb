''' <summary>
''' This form turns chamfer parameters for a corner-radius cutter into two NC programs, restores and
''' saves its inputs through CMentori.ini, and hands the files to a plotter, a cycle-time estimate
''' or an external editor. analysis() must run before any output or display step. It checks and
''' parses every field into shared variables and rebuilds FilePath and FilePath2, and the other
''' handlers read those values. btnExe_Click then writes the cutting program, which removes the
''' chamfer level by level in Z with several X passes per level. It next writes a check program that
''' cuts the top level and then traces the chamfer limit line point by point.
''' </summary>
Public Class FormCmenRadius

    Private FilePath As String
    Private FilePath2 As String

#Region " 計算 "
    ''' <summary>
    ''' Returns False after showing a bilingual message on the first invalid field, and True only
    ''' when every value has been parsed into the shared variables and the output paths have been
    ''' set.
    ''' </summary>
    Private Function analysis() As Boolean
        ' All sixteen text fields must be non-empty, including both file names, even for callers
        ' that only use one of the files.
        If txtDia.Text = "" Or txtNokosi.Text = "" Or txtCornerR.Text = "" Or txtCLen.Text = "" Or txtXNige.Text = "" Or txtZrapid.Text = "" Or txtFeed.Text = "" _
            Or txtSpeed.Text = "" Or txtYstart.Text = "" Or txtYend.Text = "" Or txtMiniHaba.Text = "" Or txtMaxHaba.Text = "" Or txtZkirikomi.Text = "" _
            Or txtDir.Text = "" Or txtFile.Text = "" Or txtFile2.Text = "" Then
            If English Then
                MsgBox("Fill out the Blank.", , "Error!")
            Else
                MsgBox("空白の項目があります。空白を埋めてください。", , "エラー！")
            End If
            Return False
        End If
        Try
            ' The chamfer angle is fixed at 45 degrees, so the trigonometry computed below is the
            ' same on every call.
            AngD = 45
            ' CDbl throws on text that is not a number, and the Catch below reports it.
            CutterD = CDbl(txtDia.Text)
            If CutterD <= 0 Then
                If English Then
                    MsgBox("Cutter Diameter is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("工具径が入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If
            CutR2 = CutterD / 2
            NokosiRyo = CDbl(txtNokosi.Text)
            If NokosiRyo < 0 Then
                If English Then
                    MsgBox("Remainder is Minus Value. Input Plus Value.", , "Error!")
                Else
                    MsgBox("残し量に、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If
            Corner = CDbl(txtCornerR.Text)
            If Corner <= 0 Then
                If English Then
                    MsgBox("Corner R is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("コーナーＲが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If

            LengX = CDbl(txtCLen.Text)
            ' The Z length of the chamfer is set equal to its X length, which matches the fixed 45
            ' degree angle.
            LengZ = LengX
            If LengX <= 0 Then
                If English Then
                    MsgBox("C Length is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("Ｃ面長さが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If
                Return False
            End If
            ' Zero is accepted here because the check only rejects values below zero.
            RapidXplus = CDbl(txtXNige.Text)
            If RapidXplus < 0 Then
                If English Then
                    MsgBox("X Distance from Material is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("Ｘ軸逃がし量が入っていないか、マイナス値が入っています。", , "エラー！")
                End If
                Return False
            End If
            RapidZ = CDbl(txtZrapid.Text)
            If RapidZ <= 0 Then
                If English Then
                    MsgBox("Rapid Move Z Height is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("早送り高さ＞０ で入力してください。", , "エラー！")
                End If
                Return False
            End If
            ' CInt rounds the text to a whole number before the check, so an entry such as 0.4
            ' becomes 0 and is rejected.
            Feed = CInt(txtFeed.Text)
            Speed = CInt(txtSpeed.Text)
            If Feed <= 0 Or Speed <= 0 Then
                If English Then
                    MsgBox("Feed Rate or Spindle Speed is Zero, or Minus Value.", , "Error!")
                Else
                    MsgBox("送り速度、または回転数が、０かマイナスです。", , "エラー！")
                End If
                Return False
            End If

            ' Neither Y value is range-checked, and the later code does not require them to be in
            ' any particular order.
            StartY = CDbl(txtYstart.Text)
            EndY = CDbl(txtYend.Text)

            Xkirikomi = CDbl(txtMiniHaba.Text)
            XMaxkiri = CDbl(txtMaxHaba.Text)
            ' The standard cutting width must be strictly below the limit width, because the pass
            ' count logic below divides by the standard width and only then compares the result
            ' with the limit.
            If Xkirikomi <= 0 Or Xkirikomi >= XMaxkiri Then
                If English Then
                    MsgBox("Input  0 < Standard Cutting Width < Limit Cutting Width", , "Error!")
                Else
                    MsgBox("０＜標準切削幅＜最大切削幅　で入力してください。", , "エラー！")
                End If
                Return False
            End If
            Zkirikomi = CDbl(txtZkirikomi.Text)
            If Zkirikomi <= 0 Then
                If English Then
                    MsgBox("Z Down Value is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("Ｚ切り込み量が、０かマイナスです。", , "エラー！")
                End If
                Return False
            ElseIf Zkirikomi > LengZ Then
                If English Then
                    MsgBox("Interval of Surface is greater than C Length.", , "Error!")
                Else
                    MsgBox("表面ピッチがＣ面長さより大きいです。", , "エラー！")
                End If
                Return False
            End If
            ' way 1 cuts every pass in the same Y direction, and way 2 zigzags. G92 1 makes the
            ' programs start with a G92 coordinate set.
            If RdoBtn1way.Checked Then way = 1 Else way = 2
            If RdoBtnYes.Checked Then G92 = 1 Else G92 = 0
            ' At 45 degrees TanG is 1, and SinG and CosG are both about 0.7071.
            AngR = AngD * Math.PI / 180
            TanG = Math.Tan(AngR)
            SinG = Math.Sin(AngR)
            CosG = Math.Cos(AngR)
            ' Both paths are rebuilt on every call, so the edit, display and time handlers always
            ' use the names currently typed.
            FilePath = txtDir.Text & "\" & txtFile.Text
            FilePath2 = txtDir.Text & "\" & txtFile2.Text

            ' 仮想空間　キリコミ量○　を　作成 （箱仮想空間）
            Kozai = New Box(-LengX - 20, StartY, 0, EndY)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
#End Region

#Region " NC出力 "

    ''' <summary>
    ''' Writes both NC programs in sequence. The check program reuses geometry computed for the
    ''' cutting program, so the two blocks must stay in this order.
    ''' </summary>
    Private Sub btnExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExe.Click
        Try
            If Not analysis() Then Exit Sub
            ' One prompt covers both files, and Cancel leaves before either file is opened.
            If IO.File.Exists(FilePath) Or IO.File.Exists(FilePath2) Then
                If English Then
                    If MessageBox.Show("File Name is already exist.  Over Write? ", "Confirmation", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then Exit Sub
                Else
                    If MessageBox.Show("ファイル名が既に存在します。上書きしますか？", "確認", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then Exit Sub
                End If
            End If

            ' The StreamWriter is opened without append, so an existing file is replaced.
            Dim sw As New IO.StreamWriter(FilePath)
            Dim dx As Double
            Dim dz As Double
            Dim k As Double
            Dim l As Double
            Dim m As Double
            Dim n As Double
            Dim dkoX As Double
            Dim CutWidX As Double
            Dim DistX As Double
            Dim DistZk As Double
            Dim XLimitEnd As Double
            Dim XLimit As Double
            Dim EndZ2 As Double
            Dim EndX As Double
            Dim locX As Double
            Dim locZ As Double
            Dim kaisu As Integer
            Dim LastLevel As Integer
            Dim YDir As Integer
            ' This is the X offset of the cutter centre from the edge. With diameter 10 and
            ' remainder 0 it is 5.
            dkoX = CutterD / 2 + NokosiRyo

            ' With corner 5 and remainder 0 at 45 degrees, k, l and m are each about 1.464, dx is
            ' about 2.929 and n is 1.
            dz = Corner + NokosiRyo
            k = dz * (1 - SinG)
            l = dz * (1 - CosG) / TanG
            m = dz * (1 - CosG)
            dx = k + l
            n = 1 / TanG
            ' X limit at the top of the chamfer. With cutter 10, length 3 and the numbers above:
            ' XLimit = -(3 - 5 + 2.929) ≈ -0.929.
            XLimit = -(LengX - dkoX + dx)
            locZ = 0
            ' This is the deepest Z level, made of the chamfer depth plus m. With length 3 it is
            ' -(3 + 1.464) ≈ -4.464.
            EndZ2 = -(TanG * LengX + m)
            ' X limit at the deepest level, ≈ 3.536 in the example. It must be taken from the
            ' unshifted XLimit, so it has to stay before the first Z step shifts XLimit.
            XLimitEnd = XLimit + LengX + l
            ' CutWidX is the X position where every level's passes start, so it is also the
            ' reference for each level's width.
            CutWidX = dkoX
            ' Each level starts at the edge offset plus the X clearance, for example 5 + 2 = 7.
            locX = dkoX + RapidXplus
            Dim i As Integer

            ' Zカット
            locZ -= Zkirikomi
            XLimit += n * Zkirikomi
            DistZk = CutWidX - XLimit
            ' A value of -1 means the snapped final level has not been cut yet.
            LastLevel = -1

            ' The file opens with "%" and a set of parenthesised header lines that record the
            ' inputs.
            sw.WriteLine("%")

            sw.WriteLine("(CHAMFER RADIUS)")
            sw.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.00") & ")")

            sw.WriteLine("(RADIUS " & Format(CutterD, "0.00") & " PAI  CORNER " & Format(Corner, "0.00") & " R)")
            sw.WriteLine("(" & Format(NokosiRyo, "0.00") & " REMAINDER  Z DOWN " & Format(Zkirikomi, "0.00") & ")")
            sw.WriteLine("(Y START " & Format(StartY, "0.00") & "  Y END " & Format(EndY, "0.00") & ")")
            ' With G92 the current position becomes X0 Y0 at the rapid height. Without it the
            ' machine rapids to that height and then to X0 Y0 in absolute mode.
            If G92 = 1 Then
                sw.WriteLine("G90G92X0Y0Z" & Format(RapidZ, "0.000"))
            Else
                sw.WriteLine("G90G00Z" & Format(RapidZ, "0.000"))
                sw.WriteLine("G00X0Y0")
            End If
            ' Speed and feed are set once and stay modal. M03 starts the spindle.
            sw.WriteLine("S" & Format(Speed, "0"))
            sw.WriteLine("F" & Format(Feed, "0"))
            sw.WriteLine("M03")
            ' The 0.01 tolerance keeps a level that sits on EndZ2 only through rounding.
            While locZ + 0.01 >= EndZ2

                ' dz is reused here as the programmed Z of this level, which is the level depth
                ' raised by the remainder.
                dz = locZ + NokosiRyo
                ' Each level enters at the clearance X and StartY. It rapids to 10 above the level
                ' and then feeds down.
                sw.WriteLine("G00X" & Format(locX, "0.000") & "Y" & Format(StartY, "0.000"))
                sw.WriteLine("G00Z" & Format(dz + 10, "0.000"))
                sw.WriteLine("G01Z" & Format(dz, "0.000"))

                ' The pass count is the width divided by the standard width, truncated. In the
                ' example Fix(4.929 / 2) = 2 and DistX ≈ 2.46. A width narrower than one standard
                ' pass still gets one pass.
                kaisu = Fix(DistZk / Xkirikomi)
                If kaisu = 0 Then kaisu = 1
                DistX = DistZk / kaisu
                ' When the equal share exceeds the limit width, one extra pass is added and the
                ' width is divided again.
                If DistX > XMaxkiri Then
                    kaisu += 1
                    DistX = DistZk / kaisu
                End If
                YDir = 1
                ' Passes step from dkoX toward XLimit. The last one lands on XLimit, giving exactly
                ' kaisu passes.
                EndX = dkoX - DistX
                i = 1
                ' The 0.01 tolerance keeps the final pass when repeated subtraction leaves EndX
                ' just short of XLimit.
                While EndX + 0.01 >= XLimit
                    ' In one-way mode the first pass is already at cutting depth. Every later pass
                    ' returns to StartY, drops from 10 above, steps in X and then cuts toward
                    ' EndY.
                    If way = 1 Then
                        If i = 1 Then
                            sw.WriteLine("G01X" & Format(EndX, "0.000"))
                        Else
                            sw.WriteLine("G00Y" & Format(StartY, "0.000"))
                            sw.WriteLine("G00Z" & Format(dz + 10, "0.000"))
                            sw.WriteLine("G01Z" & Format(dz, "0.000"))
                            sw.WriteLine("G01X" & Format(EndX, "0.000"))
                        End If
                        sw.WriteLine("G01Y" & Format(EndY, "0.000"))
                        ' Each one-way pass ends by retracting to the rapid height.
                        sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                    Else
                        sw.WriteLine("G01X" & Format(EndX, "0.000"))
                        ' The Y move has no G code and relies on G01 still being modal. YDir
                        ' alternates the end Y.
                        If YDir > 0 Then sw.WriteLine("Y" & Format(EndY, "0.000")) Else sw.WriteLine("Y" & Format(StartY, "0.000"))
                        YDir = YDir * (-1)
                    End If
                    i += 1
                    ' EndX moves toward XLimit by one equal share per pass.
                    EndX -= DistX
                End While
                ' Zigzag mode stays down between passes, so it retracts only once per level.
                If way = 2 Then sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))

                ' A normal step is taken while more than one step remains. Otherwise the level snaps
                ' to EndZ2 with limit XLimitEnd. After that level, LastLevel forces a step below
                ' EndZ2 and the loop ends.
                If LastLevel > 0 Or locZ - EndZ2 > Zkirikomi Then
                    locZ -= Zkirikomi
                    XLimit += n * Zkirikomi
                Else
                    locZ = EndZ2
                    XLimit = XLimitEnd
                    LastLevel = 1
                End If
                ' The next level's width is measured from the fixed start X to its new limit, for
                ' example 5 - 3.536 ≈ 1.464 at the last level.
                DistZk = CutWidX - XLimit
            End While

            ' The program returns to X0 Y0, stops the spindle with M05 and ends with M02.
            sw.WriteLine("G00X0Y0")
            sw.WriteLine("M05")
            sw.WriteLine("M02")
            sw.WriteLine("%")
            sw.Close()

            ' The check program reuses dkoX, dx, locX and XLimitEnd computed for the cutting
            ' program.
            sw = New IO.StreamWriter(FilePath2)
            ' Zカット

            XLimit = -(LengX - dkoX + dx)
            locZ = 0
            DistZk = CutWidX - XLimit
            LastLevel = -1

            sw.WriteLine("%")

            sw.WriteLine("(CHECK CHAMFER RADIUS)")
            sw.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.00") & ")")

            sw.WriteLine("(RADIUS " & Format(CutterD, "0.00") & " PAI  CORNER " & Format(Corner, "0.00") & " R)")
            sw.WriteLine("(" & Format(NokosiRyo, "0.00") & " REMAINDER  Z DOWN " & Format(Zkirikomi, "0.00") & ")")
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

            ' At the top level, dz is just the remainder.
            dz = locZ + NokosiRyo
            sw.WriteLine("G00X" & Format(locX, "0.000") & "Y" & Format(StartY, "0.000"))
            sw.WriteLine("G00Z" & Format(dz + 10, "0.000"))
            sw.WriteLine("G01Z" & Format(dz, "0.000"))
            ' The tool feeds straight down to the deepest level at the entry X and then pauses on
            ' an optional stop before continuing.
            sw.WriteLine("G01Z" & Format(EndZ2 + NokosiRyo, "0.000"))
            sw.WriteLine("M01")

            ' The spindle is restarted after the pause and the tool rises back to the top level.
            sw.WriteLine("M03")
            sw.WriteLine("G00Z" & Format(dz, "0.000"))

            ' The top level is split into passes with the same rules as the cutting loop.
            kaisu = Fix(DistZk / Xkirikomi)
            If kaisu = 0 Then kaisu = 1
            DistX = DistZk / kaisu
            If DistX > XMaxkiri Then
                kaisu += 1
                DistX = DistZk / kaisu
            End If
            YDir = 1
            EndX = dkoX - DistX
            i = 1
            While EndX + 0.01 >= XLimit
                If way = 1 Then
                    If i = 1 Then
                        sw.WriteLine("G01X" & Format(EndX, "0.000"))
                    Else
                        sw.WriteLine("G00Y" & Format(StartY, "0.000"))
                        sw.WriteLine("G00Z" & Format(dz + 10, "0.000"))
                        sw.WriteLine("G01Z" & Format(dz, "0.000"))
                        sw.WriteLine("G01X" & Format(EndX, "0.000"))
                    End If
                    sw.WriteLine("G01Y" & Format(EndY, "0.000"))
                    sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                Else
                    sw.WriteLine("G01X" & Format(EndX, "0.000"))
                    If YDir > 0 Then sw.WriteLine("Y" & Format(EndY, "0.000")) Else sw.WriteLine("Y" & Format(StartY, "0.000"))
                    YDir = YDir * (-1)
                End If
                i += 1
                EndX -= DistX
            End While

            ' As in the cutting loop, zigzag mode retracts once after its passes.
            If way = 2 Then sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))

            ' The tool repositions at the top X limit and StartY and feeds down to the top level,
            ' ready to follow the limit line downward.
            sw.WriteLine("G00X" & Format(XLimit, "0.000") & "Y" & Format(StartY, "0.000"))
            sw.WriteLine("G00Z" & Format(dz + 10, "0.000"))
            sw.WriteLine("G01Z" & Format(dz, "0.000"))
            ' The final-level flag is reset before the profile trace, which uses the same snapping
            ' as the cutting loop.
            LastLevel = -1

            ' The first traced point is one Z step below the top, with its X shifted by n times
            ' the step.
            locZ -= Zkirikomi
            XLimit += n * Zkirikomi
            While locZ + 0.01 >= EndZ2

                ' Each point's Z includes the remainder, so the traced line is offset from the
                ' level depths by the same amount as the cutting passes.
                dz = locZ + NokosiRyo

                ' Each point is one Z step down and n steps in X, ending at (XLimitEnd, EndZ2 +
                ' remainder) with the same snapping as the cutting loop.
                sw.WriteLine("G01X" & Format(XLimit, "0.000") & "Z" & Format(dz, "0.000"))

                If LastLevel > 0 Or locZ - EndZ2 > Zkirikomi Then
                    locZ -= Zkirikomi
                    XLimit += n * Zkirikomi
                Else
                    locZ = EndZ2
                    XLimit = XLimitEnd
                    LastLevel = 1
                End If
            End While
            ' A second optional stop follows the trace. The spindle is then restarted, and the
            ' program retracts, returns to X0 Y0 and ends.
            sw.WriteLine("M01")

            sw.WriteLine("M03")
            sw.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            sw.WriteLine("G00X0Y0")
            sw.WriteLine("M05")
            sw.WriteLine("M02")
            sw.WriteLine("%")
            sw.Close()

            ' The completion message appears only when both files have been written without an
            ' exception.
            If English Then
                MessageBox.Show("finished!", "Confirmation")
            Else
                MessageBox.Show("完了！", "確認")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region " その他のボタン&フォーム処理 "
    ''' <summary>
    ''' The folder dialog opens at the folder currently typed, and the text changes only when the
    ''' user confirms with OK.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        FolderBrowserDialog1.SelectedPath = txtDir.Text
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtDir.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Closing the form raises FormClosing, so the settings are saved on this path as well.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' The shared flag is cleared here and set again in Load, so it is true only while this form is
    ''' open.
    ''' </summary>
    Private Sub FormCmenRadius_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CRadiusFlag = False
        Try
            ' Eighteen lines are written in a fixed order that Load reads back line by line.
            ' Adding or reordering a field means changing both handlers together.
            Dim sw As New IO.StreamWriter(Curdr & "\CMentori.ini")
            sw.WriteLine(txtDia.Text)
            sw.WriteLine(txtCornerR.Text)
            sw.WriteLine(txtFeed.Text)
            sw.WriteLine(txtSpeed.Text)
            sw.WriteLine(txtZkirikomi.Text)
            sw.WriteLine(txtMiniHaba.Text)
            sw.WriteLine(txtMaxHaba.Text)
            sw.WriteLine(txtNokosi.Text)
            sw.WriteLine(txtXNige.Text)
            sw.WriteLine(txtZrapid.Text)
            sw.WriteLine(txtCLen.Text)
            sw.WriteLine(txtYstart.Text)
            sw.WriteLine(txtYend.Text)
            sw.WriteLine(txtDir.Text)
            sw.WriteLine(txtFile.Text)
            sw.WriteLine(txtFile2.Text)
            ' The G92 choice is stored as 1 or 0, and the pass mode as 1 or 2.
            If RdoBtnYes.Checked Then sw.WriteLine("1") Else sw.WriteLine("0")
            If RdoBtn1way.Checked Then sw.WriteLine("1") Else sw.WriteLine("2")
            sw.Close()
        Catch ex As Exception
            If English Then
                MsgBox(Curdr & "CMentori.ini file is can't Write." & vbCrLf & ex.Message, , "Error!")
            Else
                MsgBox(Curdr & "CMentori.iniファイルが書き込めません。" & vbCrLf & ex.Message, , "エラー！")
            End If
        End Try
    End Sub

    Private Sub FormCmenRadius_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The settings file is always looked up in the application's startup folder.
        Curdr = Application.StartupPath

        CRadiusFlag = True
        Try
            ' The first run has no file, so the fields keep their designer values.
            If IO.File.Exists(Curdr & "\CMentori.ini") Then
                Dim sr As New IO.StreamReader(Curdr & "\CMentori.ini")
                txtDia.Text = sr.ReadLine()
                txtCornerR.Text = sr.ReadLine()
                txtFeed.Text = sr.ReadLine()
                txtSpeed.Text = sr.ReadLine()
                txtZkirikomi.Text = sr.ReadLine()
                txtMiniHaba.Text = sr.ReadLine()
                txtMaxHaba.Text = sr.ReadLine()
                txtNokosi.Text = sr.ReadLine()
                txtXNige.Text = sr.ReadLine()
                txtZrapid.Text = sr.ReadLine()
                txtCLen.Text = sr.ReadLine()
                txtYstart.Text = sr.ReadLine()
                txtYend.Text = sr.ReadLine()
                txtDir.Text = sr.ReadLine()
                txtFile.Text = sr.ReadLine()
                txtFile2.Text = sr.ReadLine()
                ' The stored numbers go straight into the shared G92 and way variables as well as
                ' the radio buttons. Any value other than 1 selects No or 2way.
                G92 = CInt(sr.ReadLine())
                If G92 = 1 Then RdoBtnYes.Checked = True Else RdoBtnNo.Checked = True
                way = CInt(sr.ReadLine())
                If way = 1 Then RdoBtn1way.Checked = True Else RdoBtn2way.Checked = True

                sr.Close()
            End If

            ' The English labels are set inside the same Try as the file read, so an exception
            ' while reading also skips the relabelling.
            If English Then
                Me.Text = "CHAMFER  RADIUS TOOL"
                Label1.Text = "CHAMFER"
                Label3.Text = "RADIUS TOOL"
                Label2.Text = "A. Diameter:"
                Label4.Text = "B. Corner R"
                Label7.Text = "Feed Rate:"
                Label25.Text = "Spindle Speed:"
                Label9.Text = "D. Z Down Value:"
                Label11.Text = "E. Std. Cutting Width:"
                Label13.Text = "F. Limit Cutting Width:"
                Label31.Text = "G. Remainder:"
                Label24.Text = "H. Distance X:"
                Label15.Text = "Y Axis Start Point is Free."
                Label19.Text = "I. Rapid Move Height"
                Label20.Text = "J. Chamfer Length"
                Label27.Text = "K. Y Start Point"
                Label18.Text = "L. Y End Point"
                RdoBtnYes.Text = "Yes"
                RdoBtnNo.Text = "No"
                RdoBtn1way.Text = "1way"
                RdoBtn2way.Text = "2way"
                Label16.Text = "Check File:"
                Label34.Text = "File Name:"
                Label17.Text = "Write Folder:"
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
                MsgBox(Curdr & "\CMentori.ini can't read." & vbCrLf & ex.Message)
            Else
                MsgBox(Curdr & "\CMentori.iniファイルが読めません。" & vbCrLf & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The viewer form is created first but shown only after validation succeeds, the NC file
    ''' exists and ncplot2 returns something other than 1.
    ''' </summary>
    Private Sub BtnDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDisp.Click
        Dim f As New FormGraphMentori
        If Not analysis() Then Exit Sub
        ' analysis() has just rebuilt FilePath from the current fields. The plot is therefore of
        ' the file with the name now typed, whether or not it was generated from these values.
        If Not IO.File.Exists(FilePath) Then
            If English Then
                MessageBox.Show("There is no NC file.", "Confirmation")
            Else
                MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
            End If
            Exit Sub
        End If
        If ncplot2(FilePath) = 1 Then
            If English Then
                MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Exit Sub
        End If
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' This does the same as BtnDisp_Click, but for the check program at FilePath2.
    ''' </summary>
    Private Sub BtnDispCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDispCheck.Click
        Dim f As New FormGraphMentori
        If Not analysis() Then Exit Sub
        If Not IO.File.Exists(FilePath2) Then
            If English Then
                MessageBox.Show("There is no NC Check file.", "Confirmation")
            Else
                MessageBox.Show("ＮＣチェック ファイル名が存在しません。", "確認")
            End If
            Exit Sub

        End If
        If ncplot2(FilePath2) = 1 Then
            If English Then
                MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Exit Sub
        End If
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only the folder and check file name are required here. The path is built directly instead of
    ''' through analysis(), so the other fields may still be blank or invalid.
    ''' </summary>
    Private Sub btnEditC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditC.Click
        If txtDir.Text = "" Or txtFile2.Text = "" Then
            If English Then
                MsgBox("Fill out the Directory & FileName.", , "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", , "エラー！")
            End If
            Exit Sub
        End If

        FilePath2 = txtDir.Text & "\" & txtFile2.Text
        ' The path is wrapped in quotes so that a folder or file name containing spaces reaches
        ' the editor as one argument.
        Shell(UseEditor & " """ & FilePath2 & """ ", AppWinStyle.NormalFocus)

    End Sub

    ''' <summary>
    ''' This mirrors btnEditC_Click for the cutting program at FilePath.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If txtDir.Text = "" Or txtFile.Text = "" Then
            If English Then
                MsgBox("Fill out the Directory & FileName.", , "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", , "エラー！")
            End If
            Exit Sub
        End If

        FilePath = txtDir.Text & "\" & txtFile.Text
        Shell(UseEditor & " """ & FilePath & """ ", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' The NC file is analysed for cycle time, and the result form is shown with the file name as
    ''' its label.
    ''' </summary>
    Private Sub BtnTimeA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTimeA.Click
        Dim f As New FormNcTime
        If Not analysis() Then Exit Sub
        If Not IO.File.Exists(FilePath) Then
            If English Then
                MessageBox.Show("There is no NC file.", "Confirmation")
            Else
                MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
            End If
            Exit Sub
        End If
        ' RapidZ is stored in slot 3 of Pmd before GetNcTime reads the file, and a result of 1 is
        ' treated as failure.
        Pmd(3) = RapidZ
        If GetNcTime(FilePath) = 1 Then
            If English Then
                MessageBox.Show("Ther is an Error. and Can't Excecute.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので実行できません。", "確認")
            End If
            Exit Sub
        End If
        f.LblFile.Text = txtFile.Text
        f.ShowDialog()
    End Sub
#End Region

End Class
