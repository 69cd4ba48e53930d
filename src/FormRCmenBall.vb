' Builds two G-code programs for milling a 45-degree chamfer rounded by a radius with a ball
' cutter, using values typed into the form, and lets the user view, time or edit them. analysis
' must run before any action that depends on the inputs: it validates the text boxes, sets
' non-local values such as CutterD, UpRad, Nnx, SinG and CosG, and builds FilePath and FilePath2.
' btnExe_Click then writes the cutting program to FilePath, which steps the cutter over the arc in
' Nnx passes along Y, and a check program to FilePath2, which traces the same arc once. The
' display and time buttons rerun analysis and pass the written files to ncplot1 or GetNcTime. The
' form's entries are saved to RCMentoriB.ini on closing and read back on loading.
Imports System.IO
Imports System.Math
Public Class FormRCmenBall

    ''' <summary>
    ''' Full path of the cutting program, joined from txtDir and txtFile by analysis and
    ''' btnEdit_Click, and read by the generate, display and time actions.
    ''' </summary>
    Private FilePath As String
    ''' <summary>
    ''' Full path of the check program, joined from txtDir and txtFile2; btnExe_Click writes it and
    ''' BtnDispCheck_Click plots it.
    ''' </summary>
    Private FilePath2 As String

    ''' <summary>
    ''' Checks and converts every field, stores the results in shared fields, and derives the step
    ''' angle and count used by generation, display and timing. Returns False after showing a
    ''' message on the first field that fails, including text that is not a number.
    ''' </summary>
    Private Function analysis() As Boolean

        ' All thirteen text boxes must be filled, including ones a caller does not use, such as
        ' the file names when only plotting.
        If Me.txtDia.Text = "" Or Me.txtNokosi.Text = "" Or Me.txtCLen.Text = "" _
        Or Me.txtRad.Text = "" Or Me.txtZrapid.Text = "" _
        Or Me.txtFeed.Text = "" Or Me.txtSpeed.Text = "" Or Me.txtYstart.Text = "" _
        Or Me.txtYend.Text = "" Or Me.txtZkirikomi.Text = "" _
        Or Me.txtDir.Text = "" Or Me.txtFile.Text = "" _
        Or Me.txtFile2.Text = "" Then
            ' 空白の項目があります。空白を埋めてください。
            ' Fill out the Blank.
            If English Then
                MsgBox("Fill out the Blank.", , "Error!")
            Else
                MsgBox("空白の項目があります。空白を埋めてください。", , "エラー！")
            End If

            Return (False)
        End If

        Try
            ' The chamfer angle is fixed in code and not read from the form, and every trig value
            ' below comes from it.
            AngD = 45.0        '  Ｃ面の角度
            '
            CutterD = CDbl(txtDia.Text)      ' Ｃ面カッター直径
            If (CutterD <= 0.0) Then
                ' 工具径が入っていないか、マイナスの値が入っています。
                ' Cutter Diameter is 0 or Minus Value.
                If English Then
                    MsgBox("Cutter Diameter is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("工具径が入っていないか、マイナスの値が入っています。", , "エラー！")
                End If

                Return (False)
            End If

            ' CutR2, the cutter radius, is subtracted from every programmed Z, so each Z lies one
            ' cutter radius below the matching point on the offset circle.
            CutR2 = CutterD / 2.0

            NokosiRyo = CDbl(txtNokosi.Text)     '  フライス機の残し量
            ' Zero is accepted here, unlike the other lengths, and gives no stock allowance.
            If (NokosiRyo < 0.0) Then
                ' 残し量に、マイナスの値が入っています。
                '   Remainder is Minus Value. Input Plus Value.
                If English Then
                    MsgBox("Remainder is Minus Value. Input Plus Value.", , "Error!")
                Else
                    MsgBox("残し量に、マイナスの値が入っています。", , "エラー！")
                End If

                Return (False)
            End If

            LengX = CDbl(txtCLen.Text)    ' Ｃ面の長さ Ｘ方向の長さ
            ' The Z length is set equal to the X length, which matches the 45-degree angle; LengZ
            ' is not read again in this class.
            LengZ = LengX              ' Ｃ面の長さ Ｚ方向の長さ
            If (LengX <= 0.0) Then
                ' Ｃ面長さが入っていないか、マイナスの値が入っています。
                ' C Length is 0 or Minus Value.
                If English Then
                    MsgBox("C Length is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("Ｃ面長さが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If

                Return (False)
            End If

            RapidZ = CDbl(txtZrapid.Text)      '  早送り高さ Ｚ＋ 位置
            If (RapidZ <= 0.0) Then
                ' 早送り高さ＞０ で入力してください。
                ' Rapid Move Z Height is 0 or Minus Value.
                If English Then
                    MsgBox("Rapid Move Z Height is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("早送り高さ＞０ で入力してください。", , "エラー！")
                End If

                Return (False)
            End If


            ' CInt rounds text that is not a whole number, so a feed of 0.4 becomes 0 and is
            ' rejected below, and a value too large for Integer throws into the Catch.
            Feed = CInt(txtFeed.Text)    ' フライス機の送り速度
            Speed = CInt(txtSpeed.Text)   ' 回転数
            If (Feed <= 0) Or (Speed <= 0) Then
                ' 送り速度、または回転数が、０かマイナスです。
                ' Feed Rate or Spindle Speed is Zero, or Minus Value.
                If English Then
                    MsgBox("Feed Rate or Spindle Speed is Zero, or Minus Value.", , "Error!")
                Else
                    MsgBox("送り速度、または回転数が、０かマイナスです。", , "エラー！")
                End If

                Return (False)
            End If

            ' The Y start and end are not range-checked, so either order and equal values pass;
            ' each pass simply runs from StartY toward EndY.
            StartY = CDbl(txtYstart.Text)  '  Ｙ軸開始位置
            EndY = CDbl(txtYend.Text)    '  Ｙ軸終了位置
            Zkirikomi = CDbl(txtZkirikomi.Text)  ' 表面ピッチ
            If (Zkirikomi <= 0.0) Then
                ' 表面ピッチが入っていないか、マイナスの値が入っています。
                '  Interval of Surface is 0 or Minus Value.
                If English Then
                    MsgBox("Interval of Surface is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("表面ピッチが入っていないか、マイナスの値が入っています。", , "エラー！")
                End If

                Return (False)
            End If

            UpRad = CDbl(txtRad.Text)   ' Ｒ取りの半径
            If (UpRad <= 0.0) Then
                ' Ｒ取半径が入っていないか、マイナスの値が入っています。
                '   Surface Radias is 0 or Minus Value.
                If English Then
                    MsgBox("Surface Radias is 0 or Minus Value.", , "Error!")
                Else
                    MsgBox("Ｒ取半径が入っていないか、マイナスの値が入っています。", , "エラー！")
                End If

                Return (False)
            End If

            ' way 1 means one-way passes that retract after each cut; otherwise way is 2, zigzag
            ' passes that reverse Y direction on each pass.
            If (RdoBtn1way.Checked = True) Then
                way = 1
            Else
                way = 2
            End If

            ' With G92 = 1 both programs begin with G92, which declares the current position to be
            ' X0 Y0 at the rapid height; with 0 they move there with G00 instead.
            If (RdoBtnYes.Checked = True) Then
                G92 = 1
            Else
                G92 = 0
            End If

            ' The paths are joined with one backslash and are not checked for existence here;
            ' btnExe_Click and the display buttons do that check.
            FilePath = txtDir.Text + "\" + txtFile.Text
            FilePath2 = txtDir.Text + "\" + txtFile2.Text


            Dim theta As Double
            theta = (AngD * Math.PI / 180.0)    '  Ｃ面の角度
            Dim tanL As Double = Math.Tan(theta)
            sinL = Math.Sin(theta)
            cosL = Math.Cos(theta)

            Dim dy As Double
            Dim yy As Double          'ｒ＝UpRad   ｒcosL=nokosiRyo + CutR2
            ' Because tan 45 is 1, DDx = UpRad * (sin45 + cos45 - 1), about 0.4142 * UpRad. With
            ' UpRad 5, yy = 3.536, dy = 1.464 and DDx = 2.071. DDx moves the arc centre in X in
            ' both programs.
            yy = UpRad * sinL
            dy = UpRad * (1.0 - cosL) / tanL
            DDx = yy - dy             '  Ｒ取りの端から、ボールエンド外周の最低点までの距離

            '   微小角度での回転数
            AngR = Zkirikomi / UpRad       '  ボールエンドの回転角度
            ' The count is rounded, and AngR is recomputed so that exactly Nnx steps cover the 45
            ' degrees. Example: pitch 0.5 and UpRad 5 give 0.1 rad, 0.7854 / 0.1 = 7.85, Nnx = 8, AngR
            ' = 0.0982. The step actually used can differ from the entered pitch, and a pitch longer
            ' than the arc still takes one step.
            Nnx = Math.Max(1, CInt(theta / AngR))
            AngR = theta / Nnx      '  分割したあとの一分割の角度

            '   分割された角度での、sinとcos の値
            TanG = Tan(AngR)
            ' SinG and CosG are the rotation applied at each step in both generation loops, so
            ' they must come from the recomputed AngR and not from the entered pitch.
            SinG = Sin(AngR)
            CosG = Cos(AngR)

            ' Kozai is replaced on each successful call with a Box built from the chamfer length
            ' and the Y range.
            Kozai = New Box(-LengX - 40.0, StartY, 0.0, EndY)

            Return (True)
        Catch ex As Exception
            ' Text that is not a number makes CDbl or CInt throw, and the exception text is shown
            ' instead of a message for that field. Values assigned before any failure, whether
            ' thrown or rejected, stay changed.
            MsgBox(ex.Message)
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Writes both programs. analysis has to run first because it sets every value used here, and
    ''' the cutting file is fully written and closed before the check file is opened.
    ''' </summary>
    Private Sub btnExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExe.Click
        Try

            If (analysis() = False) Then Exit Sub

            ' One prompt covers both files: OK overwrites both and Cancel writes neither.
            If File.Exists(FilePath) = True Or File.Exists(FilePath2) = True Then
                ' ファイル名が既に存在します。上書きしますか？
                ' File Name is already exist.  Over Write? 

                If English Then
                    '確認ダイアログ表示
                    If MessageBox.Show( _
                        "File Name is already exist.  Over Write? ", _
                        "Confirmation", _
                        MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                Else
                    '確認ダイアログ表示
                    If MessageBox.Show( _
                        "ファイル名が既に存在します。上書きしますか？", _
                        "確認", _
                        MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                End If
            End If

            Dim Xpos, Zpos, cosN, sinN As Double
            Dim sinA As Double
            ' Constructing the StreamWriter creates or overwrites the file. If it throws, for
            ' example because the folder does not exist, the outer Catch shows the message and no
            ' check file is written.
            Dim sw As IO.StreamWriter = New System.IO.StreamWriter(FilePath)

            Dim R As Double
            Dim CutRN As Double
            Dim i As Integer
            Dim cosA As Double
            Dim YDir As Integer
            ' Adding the remainder to the cutter radius makes R the radius of the circle the
            ' cutter centre follows. With UpRad 5, cutter 6 and remainder 0.2, R = 5 + 3 + 0.2 =
            ' 8.2.
            CutRN = CutterD / 2.0 + NokosiRyo
            R = UpRad + CutRN
            cosA = 1.0
            sinA = 0.0    '  Ｒ取り開始角度

            ' In zigzag mode YDir alternates between +1 and -1, so odd passes cut toward EndY and
            ' even passes cut back toward StartY; one-way mode ignores it.
            YDir = 1

            ' The % lines enclose the program, and the parenthesised lines are G-code comments
            ' that record the inputs; Format fixes lengths at two or three decimals.
            sw.WriteLine("%")
            sw.WriteLine("(" + Format(UpRad, "0.00") + " R CHAMFER BALL)")
            sw.WriteLine("(CHAMFER LENGTH " + Format(LengX, "0.000") + "  ANGLE " + Format(AngD, "0.000") + ")")
            sw.WriteLine("(BALL " + Format(CutterD, "0.00") + " PAI " + Format(NokosiRyo, "0.00") + " REMAINDER)")
            sw.WriteLine("(SURFACE INTERVAL " + Format(Zkirikomi, "0.00") + ")")
            sw.WriteLine("(Y START " + Format(StartY, "0.00") + "  Y END " + Format(EndY, "0.00") + ")")
            If (G92 = 1) Then
                sw.WriteLine("G90G92X0Y0Z" + Format(RapidZ, "0.000"))
            Else
                sw.WriteLine("G90G00Z" + Format(RapidZ, "0.000"))
                sw.WriteLine("G00X0Y0")
            End If
            ' Speed and feed are written once, before M03 starts the spindle, and every G01 below
            ' uses this feed.
            sw.WriteLine("S" + Format(Speed, "0"))
            sw.WriteLine("F" + Format(Feed, "0"))
            sw.WriteLine("M03")

            ' The passes start at i = 1, so the first cut is already one step of AngR past angle
            ' zero and the last one lands exactly on 45 degrees.
            For i = 1 To Nnx

                ' Rotates the unit vector (cosA, sinA) by AngR each pass. Starting from (1, 0),
                ' after i passes it equals (cos(i*AngR), sin(i*AngR)), so no trig call is needed
                ' inside the loop.
                cosN = (cosA * CosG - (sinA * SinG))
                sinN = (sinA * CosG + (cosA * SinG))

                ' This maps the arc point to X and Z. At angle 0, Xpos = -LengX - DDx and Zpos = R
                ' - UpRad - CutR2, which equals the remainder. At 45 degrees with R 8.2, UpRad 5
                ' and CutR2 3, Zpos = 8.2 * 0.7071 - 8 = -2.202.
                Xpos = R * sinN - LengX - DDx
                Zpos = R * cosN - UpRad - CutR2


                ' One-way: rapid to the pass start, rapid to 10 above the cut depth, feed down,
                ' cut to EndY, then rapid up to the rapid height before the next pass.
                If (way = 1) Then
                    sw.WriteLine("G00X" + Format(Xpos, "0.000") + "Y" + Format(StartY, "0.000"))
                    sw.WriteLine("G00Z" + Format(Zpos + 10.0, "0.000"))
                    sw.WriteLine("G01Z" + Format(Zpos, "0.000"))
                    sw.WriteLine("G01Y" + Format(EndY, "0.000"))
                    sw.WriteLine("G00Z" + Format(RapidZ, "0.000"))
                Else
                    ' Zigzag: only the first pass comes down from above; each later pass steps
                    ' over with one feed move in X and Z from where the previous pass ended.
                    If (i = 1) Then
                        sw.WriteLine("G00X" + Format(Xpos, "0.000") + "Y" + Format(StartY, "0.000"))
                        sw.WriteLine("G00Z" + Format(Zpos + 10.0, "0.000"))
                        sw.WriteLine("G01Z" + Format(Zpos, "0.000"))
                    Else
                        sw.WriteLine("G01X" + Format(Xpos, "0.000") + "Z" + Format(Zpos, "0.000"))
                    End If

                    If (YDir > 0.0) Then
                        sw.WriteLine("G01Y" + Format(EndY, "0.000"))
                    Else
                        sw.WriteLine("G01Y" + Format(StartY, "0.000"))
                    End If
                    YDir = YDir * -1.0

                End If

                ' The rotated vector is carried forward here; without it every pass would repeat
                ' the first angle.
                cosA = cosN
                sinA = sinN

            Next
            ' In zigzag mode the cutter is still down after the last pass, so it is raised here;
            ' one-way passes have already retracted.
            If (way = 2) Then
                sw.WriteLine("G00Z" + Format(RapidZ, "0.000"))
            End If

            ' Return to X0 Y0 at the rapid height, stop the spindle with M05 and end the program
            ' with M02.
            sw.WriteLine("G00X0Y0")
            sw.WriteLine("M05")
            sw.WriteLine("M02")
            sw.WriteLine("%")

            sw.Close()


            ' The check program has the same header and start-up lines, then traces the whole
            ' profile in one continuous pass at StartY.
            sw = New System.IO.StreamWriter(FilePath2)

            sw.WriteLine("%")
            sw.WriteLine("(CHECK " + Format(UpRad, "0.00") + " R CHAMFER BALL)")
            sw.WriteLine("(CHAMFER LENGTH " + Format(LengX, "0.000") + "  ANGLE " + Format(AngD, "0.000") + ")")
            sw.WriteLine("(BALL " + Format(CutterD, "0.00") + " PAI " + Format(NokosiRyo, "0.00") + " REMAINDER)")
            sw.WriteLine("(SURFACE INTERVAL " + Format(Zkirikomi, "0.00") + ")")
            sw.WriteLine("(Y START " + Format(StartY, "0.00") + "  Y END " + Format(EndY, "0.00") + ")")

            If (G92 = 1) Then
                sw.WriteLine("G90G92X0Y0Z" + Format(RapidZ, "0.000"))
            Else
                sw.WriteLine("G90G00Z" + Format(RapidZ, "0.000"))
                sw.WriteLine("G00X0Y0")
            End If
            sw.WriteLine("S" + Format(Speed, "0"))
            sw.WriteLine("F" + Format(Feed, "0"))
            sw.WriteLine("M03")

            ' The rotation is reset so the check arc starts again at angle zero.
            cosA = 1.0
            sinA = 0.0    '  Ｒ取り開始角度

            For i = 0 To Nnx
                ' Pass 0 cuts the flat at X = -LengX and Z = the remainder over the full Y range,
                ' returns to StartY and lowers again. Passes 1 to Nnx then feed through the arc
                ' points without moving in Y.
                If (i = 0) Then
                    Xpos = -LengX
                    Zpos = R - UpRad - CutR2
                    sw.WriteLine("G00X" + Format(Xpos, "0.000") + "Y" + Format(StartY, "0.000"))
                    sw.WriteLine("G00Z" + Format(Zpos + 10.0, "0.000"))
                    sw.WriteLine("G01Z" + Format(Zpos, "0.000"))
                    sw.WriteLine("G01Y" + Format(EndY, "0.000"))
                    sw.WriteLine("G00Z" + Format(RapidZ, "0.000"))
                    sw.WriteLine("G00Y" + Format(StartY, "0.000"))
                    sw.WriteLine("G00Z" + Format(Zpos + 10.0, "0.000"))
                    sw.WriteLine("G01Z" + Format(Zpos, "0.000"))
                Else
                    cosN = (cosA * CosG - (sinA * SinG))
                    sinN = (sinA * CosG + (cosA * SinG))

                    Xpos = R * sinN - LengX - DDx
                    Zpos = R * cosN - UpRad - CutR2
                    cosA = cosN
                    sinA = sinN
                    sw.WriteLine("G01X" + Format(Xpos, "0.000") + "Z" + Format(Zpos, "0.000"))
                End If
            Next
            ' M01 is an optional stop after the trace, before the cutter retracts and the program
            ' ends.
            sw.WriteLine("M01")
            sw.WriteLine("M03")
            sw.WriteLine("G00Z" + Format(RapidZ, "0.000"))
            sw.WriteLine("G00X0Y0")
            sw.WriteLine("M05")
            sw.WriteLine("M02")
            sw.WriteLine("%")

            sw.Close()

            If English Then
                MessageBox.Show( _
                        "finished!", _
                        "Confirmation")
            Else
                MessageBox.Show( _
                        "完了！", _
                        "確認")
            End If

        Catch ex As Exception
            ' Shows the message of any failure while generating or writing the files.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the folder dialog at the current folder and writes the choice back only when the user
    ''' presses OK.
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
    ''' Saves the form's entries to RCMentoriB.ini. The line order must match FormRCmenBall_Load
    ''' exactly, because Load reads the values back by position. CRBallFlag is cleared here and set
    ''' again in Load.
    ''' </summary>
    Private Sub FormRCmenBall_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CRBallFlag = False

        Try

            ' Curdr was set in Load, so the file goes to the startup folder, and any existing file
            ' is overwritten.
            Dim fp As IO.StreamWriter = New System.IO.StreamWriter(Curdr + "\RCMentoriB.ini")

            fp.WriteLine(Me.txtDia.Text)
            fp.WriteLine(Me.txtFeed.Text)
            fp.WriteLine(Me.txtSpeed.Text)
            fp.WriteLine(Me.txtZkirikomi.Text)
            fp.WriteLine(Me.txtNokosi.Text)
            fp.WriteLine(Me.txtZrapid.Text)
            fp.WriteLine(Me.txtCLen.Text)
            fp.WriteLine(Me.txtYstart.Text)
            fp.WriteLine(Me.txtYend.Text)
            fp.WriteLine(Me.txtRad.Text)
            fp.WriteLine(Me.txtDir.Text)
            fp.WriteLine(Me.txtFile.Text)
            fp.WriteLine(Me.txtFile2.Text)

            ' The radio choices are saved as 1 or 0 for G92 and 1 or 2 for way, the same codes
            ' analysis uses.
            If (RdoBtnYes.Checked = True) Then
                fp.WriteLine("1")
            Else
                fp.WriteLine("0")
            End If

            If (RdoBtn1way.Checked = True) Then
                fp.WriteLine("1")
            Else
                fp.WriteLine("2")
            End If

            fp.Close()

        Catch ex As Exception
            ' A failed write is reported, but the form still closes because the event is not
            ' cancelled.
            If English Then
                MsgBox(Curdr + "RCMentoriB.ini file is can't Write." + vbCrLf + ex.Message, , "Error!")
            Else
                MsgBox(Curdr + "RCMentoriB.iniファイルが書き込めません。" + vbCrLf + ex.Message, , "エラー！")
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Restores the last entries and radio choices, then relabels the controls in English when
    ''' English is set.
    ''' </summary>
    Private Sub FormRCmenBall_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Curdr must be set here, before the ini path below and before FormClosing and
        ' btnRead_Click use it.
        Curdr = Application.StartupPath
        CRBallFlag = True
        Try
            If File.Exists(Curdr + "\RCMentoriB.ini") Then

                ' Reads fifteen lines in the order FormClosing writes them: the thirteen text
                ' fields, then the G92 code, then the way code.
                Dim fp As IO.StreamReader = New System.IO.StreamReader(Curdr + "\RCMentoriB.ini")

                Me.txtDia.Text = fp.ReadLine()
                Me.txtFeed.Text = fp.ReadLine()
                Me.txtSpeed.Text = fp.ReadLine()
                Me.txtZkirikomi.Text = fp.ReadLine()
                Me.txtNokosi.Text = fp.ReadLine()
                Me.txtZrapid.Text = fp.ReadLine()
                Me.txtCLen.Text = fp.ReadLine()
                Me.txtYstart.Text = fp.ReadLine()
                Me.txtYend.Text = fp.ReadLine()
                Me.txtRad.Text = fp.ReadLine()
                Me.txtDir.Text = fp.ReadLine()
                Me.txtFile.Text = fp.ReadLine()
                Me.txtFile2.Text = fp.ReadLine()

                ' Any G92 value other than 1 selects No, and any way value other than 1 selects
                ' 2way.
                G92 = CInt(fp.ReadLine())
                If (G92 = 1) Then
                    RdoBtnYes.Checked = True
                Else
                    RdoBtnNo.Checked = True
                End If

                way = CInt(fp.ReadLine())
                If (way = 1) Then
                    RdoBtn1way.Checked = True
                Else
                    RdoBtn2way.Checked = True
                End If

                fp.Close()

            End If

            ' Labels are set in code only for English; otherwise the designer's text stays. An
            ' exception while reading the ini also skips this block.
            If English Then
                Me.Text = "UPPER R CHAMFER  BALL TOOL"
                Label1.Text = "UPPER R CHAMFER  BALL"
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
                MsgBox(Curdr + "\RCMentoriB.ini can't read." + vbCrLf + ex.Message)
            Else
                MsgBox(Curdr + "\RCMentoriB.iniファイルが読めません。" + vbCrLf + ex.Message)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Runs analysis first so FilePath matches the current text boxes, then plots the cutting
    ''' program if it exists. When ncplot1 returns 1 the plot dialog is not shown.
    ''' </summary>
    Private Sub BtnDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDisp.Click
        Dim DspDlg = New FormGraphRMentori

        If (analysis() = True) Then

            If File.Exists(FilePath) = False Then
                ' ファイル名が存在しません。
                If English Then
                    MessageBox.Show("There is no NC file.", "Confirmation")
                Else
                    MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
                End If

                Exit Sub
            End If

            If ncplot1(FilePath) = 1 Then
                ' エラーがあるので描画できません。

                If English Then
                    MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
                Else
                    MessageBox.Show("エラーがあるので描画できません。", "確認")
                End If

                Exit Sub
            End If

            DspDlg.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Same flow as BtnDisp_Click, but for the check program at FilePath2.
    ''' </summary>
    Private Sub BtnDispCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDispCheck.Click
        Dim DspDlg = New FormGraphRMentori

        If (analysis() = True) Then

            If File.Exists(FilePath2) = False Then
                ' ファイル名が存在しません。
                If English Then
                    MessageBox.Show("There is no NC Check file.", "Confirmation")
                Else
                    MessageBox.Show("ＮＣチェック ファイル名が存在しません。", "確認")
                End If

                Exit Sub
            End If

            If ncplot1(FilePath2) = 1 Then
                ' エラーがあるので描画できません。

                If English Then
                    MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
                Else
                    MessageBox.Show("エラーがあるので描画できません。", "確認")
                End If

                Exit Sub
            End If

            DspDlg.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Builds FilePath2 from only the folder and the check file name, without analysis, so the file
    ''' can be opened even when other fields are blank or invalid.
    ''' </summary>
    Private Sub btnEditC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditC.Click
        ' NC ファイルをエデットする
        If Me.txtDir.Text = "" Or Me.txtFile2.Text = "" Then
            ' ディレクトリとファイル名を埋めてください。
            If English Then
                MsgBox("Fill out the Directory & FileName.", , "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", , "エラー！")
            End If
            Exit Sub
        End If
        FilePath2 = Me.txtDir.Text + "\" + Me.txtFile2.Text
        ' Chr(34) wraps the path in double quotes so a folder with spaces reaches the editor as
        ' one argument; Shell returns once the editor starts and does not wait for it.
        Shell(UseEditor & " " & Chr(34) & FilePath2 & Chr(34) & " ", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' Same as btnEditC_Click, but for the cutting program, and it refreshes FilePath.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' NC ファイルをエデットする
        If Me.txtDir.Text = "" Or Me.txtFile.Text = "" Then
            ' ディレクトリとファイル名を埋めてください。
            If English Then
                MsgBox("Fill out the Directory & FileName.", , "Error!")
            Else
                MsgBox("ディレクトリとファイル名を埋めてください。", , "エラー！")
            End If
            Exit Sub
        End If
        FilePath = Me.txtDir.Text + "\" + Me.txtFile.Text
        Shell(UseEditor & " " & Chr(34) & FilePath & Chr(34) & " ", AppWinStyle.NormalFocus)
    End Sub


    ''' <summary>
    ''' Validates the inputs, confirms the cutting file exists and passes it to GetNcTime, which
    ''' returns 1 on error. The result dialog receives only the file name from this form.
    ''' </summary>
    Private Sub BtnTimeA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTimeA.Click
        Dim DspDlg As FormNcTime
        DspDlg = New FormNcTime

        If (analysis() = True) Then

            If File.Exists(FilePath) = False Then
                ' ファイル名が存在しません。
                If English Then
                    MessageBox.Show("There is no NC file.", "Confirmation")
                Else
                    MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
                End If

                Exit Sub
            End If

            ' Pmd(3) receives the rapid height that analysis just validated, before GetNcTime
            ' runs.
            Pmd(3) = RapidZ

            If GetNcTime(FilePath) = 1 Then
                ' エラーがあるので実行できません。
                If English Then
                    MessageBox.Show("Ther is an Error. and Can't Excecute.", "Confirmation")
                Else
                    MessageBox.Show("エラーがあるので実行できません。", "確認")
                End If
                Exit Sub
            End If

            DspDlg.LblFile.Text = Me.txtFile.Text
            DspDlg.ShowDialog()
        End If

    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim fp As IO.StreamReader
        Dim count As Integer
        Dim buffer As String
        Dim data(20) As String
        Try
            If File.Exists(Curdr & "\CMentori.ini") Then
                fp = New System.IO.StreamReader(Curdr & "\CMentori.ini")

                '   データ読み込み
                '  すべてのデータを読む
                count = 0
                ' Lines are stored from data(1) upward, so data(n) holds line n, and count ends as
                ' the number of lines read.
                Do
                    buffer = fp.ReadLine()
                    If buffer Is Nothing Then
                        Exit Do
                    End If
                    count = count + 1
                    data(count) = buffer
                Loop While buffer IsNot Nothing

                fp.Close()

                ' A line count other than 18 only shows a warning, in Japanese whatever English is
                ' set to; the four fields are still copied.
                If count <> 18 Then
                    MsgBox("データの数が違うので、確認が必要です。")
                End If
                Me.txtZrapid.Text = data(10)
                Me.txtCLen.Text = data(11)
                Me.txtYstart.Text = data(12)
                Me.txtYend.Text = data(13)
            End If

        Catch ex As Exception
            If English Then
                MsgBox(Curdr & "\CMentori.ini can't read." & vbCrLf & ex.Message)
            Else
                MsgBox(Curdr & "\CMentori.iniファイルが読めません。" & vbCrLf & ex.Message)
            End If
        End Try
    End Sub

    Private Sub Label35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label35.Click

    End Sub
End Class
