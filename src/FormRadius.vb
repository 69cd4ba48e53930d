' Turns the chamfer dimensions entered on a Windows form into two NC programs for cutting an
' angled chamfer with a corner-radius cutter: a layered roughing program and a check program.
' analysis parses and validates every text box into shared variables and builds both output paths.
' The execute, display and time buttons call it first so they work from the current text. The
' roughing program steps down in Z by a fixed amount and, at each level, cuts X passes along Y
' whose inner limit moves with the chamfer slope; the check program traces that same level
' schedule. The form saves its settings to Mentori.ini on closing and reads them back in the same
' line order on load.
Option Strict On
Imports System.Math
Imports System.IO
Imports System.Management
Public Class FormRadius

    ''' <summary>
    ''' Full paths of the roughing program (FilePath) and the check program (FilePath2), each built
    ''' as folder plus backslash plus file name by analysis or by the edit buttons.
    ''' </summary>
    Dim FilePath As String
    Dim FilePath2 As String
    ''' <summary>
    ''' Returns True only when every field is filled and each value passes its range check; by then
    ''' it has set the shared inputs, the angle's trig values, both file paths and Kozai. Each
    ''' failure shows one message in the chosen language and returns False, and a parse failure in
    ''' CDbl or CInt is caught and its exception message shown.
    ''' </summary>
    Private Function analysis() As Boolean
        ' Or does not short-circuit, so all eighteen boxes are tested; this happens before any
        ' conversion runs.
        If txtDia.Text = "" Or txtNokosi.Text = "" Or txtCornerR.Text = "" Or txtCLen.Text = "" _
            Or txtXNige.Text = "" Or txtZrapid.Text = "" Or txtFeed.Text = "" Or txtSpeed.Text = "" _
            Or txtYstart.Text = "" Or txtYend.Text = "" Or txtMiniHaba.Text = "" _
            Or txtMaxHaba.Text = "" Or txtZkirikomi.Text = "" Or txtDir.Text = "" _
                Or txtFile.Text = "" Or txtFile2.Text = "" Or txtAngle.Text = "" Or txtDepth.Text = "" Then
            If English Then
                MsgBox("Fill out the Blank.", MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox("空白の項目があります。空白を埋めてください。", MsgBoxStyle.OkOnly, "エラー！")
            End If
            analysis = False
            Exit Function
        End If

        Try
            ' The Do loop runs once and serves only as a block that Exit Do can leave; success
            ' also leaves through Exit Do after setting the result.
            Do
                AngD = CDbl(txtAngle.Text)
                ' The angle must lie strictly between 0 and 90 so that TanG is positive and finite.
                ' XPerZ and Kb later divide by TanG.
                If (AngD <= 0.0 Or AngD >= 90.0) Then
                    If English Then
                        MsgBox("Input Angle while 0 < Angle < 90 degrees.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("角度は０＜角度＜９０度　の範囲で入力して下さい。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    analysis = False
                    Exit Function
                End If

                CutterD = CDbl(txtDia.Text)
                If (CutterD <= 0) Then
                    If English Then
                        MsgBox("Cutter Diameter is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("工具径が入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    analysis = False
                    Exit Function
                End If
                CutR2 = CutterD / 2.0

                NokosiRyo = CDbl(txtNokosi.Text)
                If (NokosiRyo < 0.0) Then
                    If English Then
                        MsgBox("Remainder is Minus Value. Input Plus Value.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("残し量に、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    analysis = False
                    Exit Function
                End If

                Corner = CDbl(txtCornerR.Text)
                If Corner <= 0 Then
                    If English Then
                        MsgBox("Corner R is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("コーナーＲが入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    analysis = False
                    Exit Function
                End If

                LengX = CDbl(txtCLen.Text)
                If LengX <= 0 Then
                    If English Then
                        MsgBox("Length is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("面長さが入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    analysis = False
                    Exit Function
                End If

                LengZ = CDbl(txtDepth.Text)
                If LengZ <= 0 Then
                    If English Then
                        MsgBox("Depth is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("深さが入っていないか、マイナスの値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    ' This check leaves the Do block instead of the function; the result was never
                    ' set to True, so analysis still returns its default False.
                    Exit Do
                End If

                ' Zero is accepted here, which puts the clearance position exactly at Xmen.
                RapidXplus = CDbl(txtXNige.Text)
                If (RapidXplus < 0.0) Then
                    If English Then
                        MsgBox("X Distance from Material is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("Ｘ軸逃がし量が入っていないか、マイナス値が入っています。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    analysis = False
                    Exit Function
                End If

                RapidZ = CDbl(txtZrapid.Text)
                If (RapidZ <= 0.0) Then
                    If English Then
                        MsgBox("Rapid Move Z Height is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("早送り高さ＞０ で入力してください。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    analysis = False
                    Exit Function
                End If

                ' CInt rounds a decimal entry to the nearest integer instead of rejecting it.
                Feed = CInt(txtFeed.Text)
                Speed = CInt(txtSpeed.Text)
                If (Feed <= 0) Or (Speed <= 0) Then
                    If English Then
                        MsgBox("Feed Rate or Spindle Speed is Zero, or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("送り速度、または回転数が、０かマイナスです。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    analysis = False
                    Exit Function
                End If

                StartY = CDbl(txtYstart.Text)
                EndY = CDbl(txtYend.Text)

                Xkirikomi = CDbl(txtMiniHaba.Text)
                XMaxkiri = CDbl(txtMaxHaba.Text)
                ' The standard width must be positive and strictly below the limit width; the
                ' pass-count rule in btnExe_Click relies on the standard width being smaller than
                ' the limit.
                If Xkirikomi <= 0 Or Xkirikomi >= XMaxkiri Then
                    If English Then
                        MsgBox("Input  0 < Standard Cutting Width < Limit Cutting Width", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("０＜標準切削幅＜最大切削幅　で入力してください。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    analysis = False
                    Exit Function
                End If

                Zkirikomi = CDbl(txtZkirikomi.Text)
                If (Zkirikomi <= 0.0) Then
                    If English Then
                        MsgBox("Z Down Value is 0 or Minus Value.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("Ｚ切り込み量が、０かマイナスです。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    analysis = False
                    Exit Function
                End If
                ' The encodings way 1/2 and G92 1/0 match the ones written to and read from
                ' Mentori.ini.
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
                AngR = AngD * PI / 180

                TanG = Math.Tan(AngR)
                SinG = Math.Sin(AngR)
                CosG = Math.Cos(AngR)
                ' Depth must equal tan(angle) times length within 0.01; at 45 degrees and length 5
                ' the depth must lie between 4.99 and 5.01. The LostFocus handlers keep this true
                ' to five decimals, so the check only trips when the length was edited after the
                ' angle or depth.
                If Math.Abs(TanG * LengX - LengZ) > 0.01 Then   'LengXを変えただけ 最後に角度を入れた場合
                    If English Then
                        MsgBox("Relation of Length,Angle,Depth is broken. Because Length is changed last." & vbCrLf _
                               & "Input Angle or Depth Once more.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("長さ、角度、深さの関係が壊れています。後から、基準となる長さを変更しました。" & vbCrLf _
                               & "角度または深さを入れ直して下さい。", MsgBoxStyle.OkOnly, "エラー！")
                    End If

                    analysis = False
                    Exit Function
                End If

                ' A single Z step may not be larger than the whole chamfer depth.
                If Zkirikomi > LengZ Then
                    If English Then
                        MsgBox("Z Down Value is greater than Depth.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("Ｚ切り込み量が深さより大きいです。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    analysis = False
                    Exit Function
                End If

                FilePath = txtDir.Text & "\" & txtFile.Text
                FilePath2 = txtDir.Text & "\" & txtFile2.Text
                Kozai = New Box(-LengX - 20.0, StartY, 0.0, EndY)
                analysis = True
                Exit Do
            Loop
        Catch ex As Exception
            MsgBox(ex.Message)
            analysis = False
        End Try
    End Function
    Private Sub btnExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExe.Click
        Try
            If analysis() = False Then
                Exit Sub
            End If
            If File.Exists(FilePath) = True Or File.Exists(FilePath2) = True Then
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

            Dim Xmen As Double
            Dim Ka As Double
            Dim CCn As Double
            Dim XPerZ As Double
            Dim Kc As Double
            Dim Zn As Double
            Dim ZEnd As Double
            Dim XL As Double
            Dim Zz As Double
            Dim XClear As Double
            Dim KL As Double
            Dim Xbase As Double
            Dim Xpos As Double
            Dim Xk As Integer
            Dim Tk As Double
            Dim Kd As Double
            Dim YDir As Integer
            Dim LastLevel As Integer
            Dim Cnt As Integer


            Dim sw1 As New StreamWriter(FilePath)
            ' Xmen is the cutter radius plus the remainder and becomes Xbase, the X start of every
            ' level; CutterD 10 with remainder 0 gives 5.
            Xmen = CutterD / 2.0 + NokosiRyo
            Dim A1 As Double = Corner + NokosiRyo   'G99部分
            ' With Corner 2, remainder 0 and 45 degrees: A1 = 2, Ka = 2*(1-0.7071) = 0.5858, Kb =
            ' 0.5858/1 = 0.5858, Kd = 0.5858 and CCn = 1.1716.
            Ka = A1 * (1 - SinG)
            Dim Kb As Double = A1 * (1 - CosG) / TanG 'Xk部分の切り込み幅を出すため
            Kd = A1 * (1 - CosG)
            CCn = Ka + Kb
            ' XPerZ is the X shift for each unit of Z depth along the chamfer. At 45 deg it is 1.
            XPerZ = 1 / TanG
            ' Kc is the innermost X a pass may reach at the current level and grows by XPerZ for
            ' each unit of depth. Example top value: -(5 - 5 + 1.1716) = -1.1716.
            Kc = -(LengX - Xmen + CCn)
            Zn = 0.0
            ' ZEnd is the final Z level. Example: -(1*5 + 0.5858) = -5.5858.
            ZEnd = -(TanG * LengX + Kd)
            ' XL is the X limit used at the final level ZEnd. Example: -1.1716 + 5 + 0.5858 =
            ' 4.4142.
            XL = Kc + LengX + Kb
            Xbase = Xmen
            ' XClear is the X clearance position: Xmen plus the X escape amount. Every level starts
            ' there.
            XClear = Xmen + RapidXplus
            ' The roughing program starts one step below Z0, so the top level at Zn 0 is cut only
            ' by the check program. With Zkirikomi 2, Zn becomes -2 and Kc becomes -1.1716 + 2 =
            ' 0.8284.
            Zn = Zn - Zkirikomi
            Kc = Kc + XPerZ * Zkirikomi

            ' KL is the width of the X band from Xbase in to Kc; in the example 5 - 0.8284 =
            ' 4.1716.
            KL = Xbase - Kc
            ' LastLevel stays -1 until the final level has been forced to ZEnd. The next step then
            ' drops Zn below ZEnd and ends the loop.
            LastLevel = -1 'ナナメＺ切り込み量出しのため
            ' A % line and parenthesised comment lines record the inputs at the head of the
            ' program.
            sw1.WriteLine("%")
            sw1.WriteLine("(ANY ANGLE CHAMFER RADIUS)")

            sw1.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.000") & "  ANGLE " _
                          & Format(AngD, "0.000") & "  DEPTH " & Format(LengZ, "0.000") & ")")
            sw1.WriteLine("(RADIUS " & Format(CutterD, "0.00") & " PAI  CORNER " _
                          & Format(Corner, "0.00") & " R)")
            sw1.WriteLine("(" & Format(NokosiRyo, "0.00") & " REMAINDER  Z DOWN " _
                          & Format(Zkirikomi, "0.00") & ")")
            sw1.WriteLine("(Y START " & Format(StartY, "0.00") & "  Y END " _
                          & Format(EndY, "0.00") & ")")

            ' With G92 the current position is declared as X0 Y0 at the rapid height; otherwise
            ' the program moves in absolute coordinates to the rapid height and then to X0 Y0.
            If G92 = 1 Then
                sw1.WriteLine("G90G92X0Y0Z" & Format(RapidZ, "0.000"))
            Else
                sw1.WriteLine("G90G00Z" & Format(RapidZ, "0.000"))
                sw1.WriteLine("G00X0Y0")
            End If


            ' Spindle speed and feed are set before M03 starts the spindle.
            sw1.WriteLine("S" & Format(Speed, "0"))
            sw1.WriteLine("F" & Format(Feed, "0"))
            sw1.WriteLine("M03")


            ' The 0.01 tolerance keeps the level at exactly ZEnd, so rounding in the repeated
            ' subtraction cannot skip it.
            While Zn + 0.01 >= ZEnd        'Z切込み深さ
                ' Each level is cut at Zn raised by the remainder, so that amount of stock stays
                ' on the chamfer.
                Zz = Zn + NokosiRyo     '切り込み高さ
                ' Each level begins with a rapid to XClear at StartY, a rapid to 10 above the cut
                ' height and a feed down to it.
                sw1.WriteLine("G00X" & Format(XClear, "0.000") & "Y" & Format(StartY, "0.000"))
                sw1.WriteLine("G00Z" & Format(Zz + 10.0, "0.000"))
                sw1.WriteLine("G01Z" & Format(Zz, "0.000"))

                ' Fix truncates, so the count comes from the standard width; a band narrower than
                ' that width gets one pass.
                Xk = CInt(Fix(KL / Xkirikomi))    '切込み回数
                If Xk = 0 Then
                    Xk = 1
                End If
                Tk = KL / Xk        'X切込み幅
                ' One extra pass is always enough: Fix(KL/W) = Xk means KL < W*(Xk+1), so
                ' KL/(Xk+1) < W, which is below the limit. Example: KL 4.1716, W 1.5 and limit 2
                ' give Xk 2 and Tk 2.0858, which is too wide, so Xk becomes 3 and Tk 1.3905.
                If Tk > XMaxkiri Then
                    Xk = Xk + 1
                    Tk = KL / Xk

                End If

                ' YDir is used only for round trips: +1 cuts toward EndY, -1 back toward StartY.
                YDir = 1                    'Y方向+=1， −=-1
                ' Passes step inward from Xbase by Tk; the example gives 3.6095, 2.2190 and
                ' 0.8284, and the last of these sits on Kc.
                Xpos = Xbase - Tk       'Tk切り込み
                Cnt = 1
                ' The 0.01 tolerance keeps the final pass that lands exactly on Kc when rounding
                ' leaves Xpos just below it.
                While Xpos + 0.01 >= Kc
                    ' In one-way mode every pass feeds from StartY to EndY and retracts to the
                    ' rapid height. From the second pass on, the tool first rapids back to StartY,
                    ' drops to 10 above the cut height and feeds down; the first pass is already
                    ' at depth from the level entry.
                    If way = 1 Then
                        If Cnt = 1 Then
                            sw1.WriteLine("G01X" & Format(Xpos, "0.000"))
                        Else
                            sw1.WriteLine("G00Y" & Format(StartY, "0.000"))
                            sw1.WriteLine("G00Z" & Format(Zz + 10, "0.000"))
                            sw1.WriteLine("G01Z" & Format(Zz, "0.000"))
                            sw1.WriteLine("G01X" & Format(Xpos, "0.000"))
                        End If
                        sw1.WriteLine("G01Y" & Format(EndY, "0.000"))
                        sw1.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                    Else
                        ' In two-way mode the tool stays down and zigzags: one X step, then a feed
                        ' to whichever Y end is next.
                        sw1.WriteLine("G01X" & Format(Xpos, "0.000"))      'X方向
                        If YDir > 0.0 Then              'Y方向
                            sw1.WriteLine("Y" & Format(EndY, "0.000"))
                        Else
                            sw1.WriteLine("Y" & Format(StartY, "0.000"))
                        End If
                        YDir = -YDir
                    End If
                    Cnt = Cnt + 1
                    Xpos = Xpos - Tk
                End While
                ' Two-way passes never retract on their own, so the tool rises once after the
                ' whole level.
                If way = 2 Then
                    sw1.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                End If


                ' A full step is taken while more than one step remains above ZEnd. Otherwise the
                ' last level is set exactly to ZEnd with limit XL.
                If LastLevel > 0 Or (Zn - ZEnd) > Zkirikomi Then
                    Zn = Zn - Zkirikomi
                    Kc = Kc + XPerZ * Zkirikomi
                Else
                    ' Example: from Zn -4, Zn - ZEnd is 1.5858, which is not more than 2, so the
                    ' last level is -5.5858 with Kc 4.4142. The levels are -2, -4 and -5.5858.
                    Zn = ZEnd
                    Kc = XL
                    LastLevel = 1
                End If
                ' KL must be recomputed after each change to Kc, because the next level's pass
                ' count and width come from it.
                KL = Xbase - Kc

            End While
            ' Ends the program: return to X0 Y0, M05 stops the spindle, M02 ends the program, and
            ' % closes it.
            sw1.WriteLine("G00X0Y0")
            sw1.WriteLine("M05")
            sw1.WriteLine("M02")
            sw1.WriteLine("%")
            sw1.Close()


            ' The check program reuses Xbase, XClear, ZEnd, XL and the other values computed above.
            ' Kc, Zn, KL and LastLevel are reset here because the roughing loop changed them.
            sw1 = New StreamWriter(FilePath2)

            Kc = -(LengX - Xmen + CCn)
            Zn = 0.0
            KL = Xbase - Kc
            LastLevel = -1 'ナナメＺ切り込み量出しのため
            sw1.WriteLine("%")
            sw1.WriteLine("(CHECK ANY ANGLE CHAMFER RADIUS)")
            sw1.WriteLine("(CHAMFER LENGTH " & Format(LengX, "0.000") & "  ANGLE " _
                         & Format(AngD, "0.000") & "  DEPTH " & Format(LengZ, "0.000") & ")")
            sw1.WriteLine("(RADIUS " & Format(CutterD, "0.00") & " PAI  CORNER " _
                          & Format(Corner, "0.00") & " R)")
            sw1.WriteLine("(" & Format(NokosiRyo, "0.00") & " REMAINDER  Z DOWN " & Format(Zkirikomi, "0.00") & ")")
            sw1.WriteLine("(Y START " & Format(StartY, "0.00") & "  Y END " & Format(EndY, "0.00") & ")")

            If G92 = 1 Then
                sw1.WriteLine("G90G92X0Y0Z" & Format(RapidZ, "0.000"))
            Else
                sw1.WriteLine("G90G00Z" & Format(RapidZ, "0.000"))
                sw1.WriteLine("G00X0Y0")
            End If

            sw1.WriteLine("S" & Format(Speed, "0"))
            sw1.WriteLine("F" & Format(Feed, "0"))
            sw1.WriteLine("M03")

            ' At the top level Zn is 0, so the check's cut height equals the remainder.
            Zz = Zn + NokosiRyo     '切り込み高さ
            sw1.WriteLine("G00X" & Format(XClear, "0.000") & "Y" & Format(StartY, "0.000"))
            sw1.WriteLine("G00Z" & Format(Zz + 10.0, "0.000"))
            sw1.WriteLine("G01Z" & Format(Zz, "0.000"))
            ' A straight feed at XClear from the top down to final depth plus remainder shows the
            ' full depth before any cutting.
            sw1.WriteLine("G01Z" & Format(ZEnd + NokosiRyo, "0.000"))

            ' M01 is an optional stop; M03 follows so the spindle turns again when the program
            ' resumes, and the tool then returns to the top cut height.
            sw1.WriteLine("M01")
            sw1.WriteLine("M03")
            sw1.WriteLine("G00Z" & Format(Zz, "0.000"))

            ' The check cuts one layer at the top level over the full band; in the example KL = 5
            ' + 1.1716 = 6.1716, Xk = Fix(6.1716/1.5) = 4 and Tk = 1.5429, which is within the
            ' limit.
            Xk = CInt(Fix(KL / Xkirikomi))    '切込み回数
            If Xk = 0 Then
                Xk = 1
            End If
            Tk = KL / Xk        'X切込み幅
            If Tk > XMaxkiri Then
                Xk = Xk + 1
                Tk = KL / Xk
            End If

            YDir = 1                    'Y方向+=1， −=-1
            Xpos = Xbase - Tk       'Tk切り込み
            Cnt = 1
            While Xpos + 0.01 >= Kc
                If way = 1 Then
                    If Cnt = 1 Then
                        sw1.WriteLine("G01X" & Format(Xpos, "0.000"))
                    Else
                        sw1.WriteLine("G00Y" & Format(StartY, "0.000"))
                        sw1.WriteLine("G00Z" & Format(Zz + 10, "0.000"))
                        sw1.WriteLine("G01Z" & Format(Zz, "0.000"))
                        sw1.WriteLine("G01X" & Format(Xpos, "0.000"))
                    End If
                    sw1.WriteLine("G01Y" & Format(EndY, "0.000"))
                    sw1.WriteLine("G00Z" & Format(RapidZ, "0.000"))
                Else
                    sw1.WriteLine("G01X" & Format(Xpos, "0.000"))      'X方向
                    If YDir > 0.0 Then              'Y方向
                        sw1.WriteLine("Y" & Format(EndY, "0.000"))
                    Else
                        sw1.WriteLine("Y" & Format(StartY, "0.000"))
                    End If
                    YDir = -YDir
                End If
                Cnt = Cnt + 1
                Xpos = Xpos - Tk

            End While

            If way = 2 Then
                sw1.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            End If

            ' The X loop left Kc at its top-level value, so this moves to the chamfer's top inner
            ' edge at StartY and feeds down to the top cut height.
            sw1.WriteLine("G00X" & Format(Kc, "0.000") & "Y" & Format(StartY, "0.000"))
            sw1.WriteLine("G00Z" & Format(Zz + 10.0, "0.000"))
            sw1.WriteLine("G01Z" & Format(Zz, "0.000"))

            LastLevel = -1

            ' The diagonal trace uses the same level schedule as roughing, starting one step below
            ' the top.
            Zn = Zn - Zkirikomi
            Kc = Kc + XPerZ * Zkirikomi

            While Zn + 0.01 >= ZEnd

                Zz = Zn + NokosiRyo
                ' Each G01 moves X and Z together along the chamfer at StartY; with remainder 0
                ' the example visits (0.8284, -2), (2.8284, -4) and (4.4142, -5.5858).
                sw1.WriteLine("G01X" & Format(Kc, "0.000") & "Z" & Format(Zz, "0.000"))
                If LastLevel > 0 Or (Zn - ZEnd) > Zkirikomi Then
                    Zn = Zn - Zkirikomi
                    Kc = Kc + XPerZ * Zkirikomi
                Else
                    Zn = ZEnd
                    Kc = XL
                    LastLevel = 1
                End If
            End While


            ' The tool pauses optionally at the bottom, the spindle restarts, and the tool
            ' retracts to the rapid height before the program ends.
            sw1.WriteLine("M01")
            sw1.WriteLine("M03")
            sw1.WriteLine("G00Z" & Format(RapidZ, "0.000"))
            sw1.WriteLine("G00X0Y0")
            sw1.WriteLine("M05")
            sw1.WriteLine("M02")
            sw1.WriteLine("%")

            sw1.Close()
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
    ''' The dialog opens at the current folder, and the text box changes only when the user confirms
    ''' with OK.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        FolderBrowserDialog1.SelectedPath = txtDir.Text
        If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtDir.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears RadiusFlag and writes twenty lines in the fixed order that FormRadius_Load reads them
    ''' back; any change to the order must be made in both places. A write error is reported but
    ''' does not stop the form from closing.
    ''' </summary>
    Private Sub FormRadius_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RadiusFlag = False
        Try
            Dim sw1 As New StreamWriter(Curdr & "\Mentori.ini")

            sw1.WriteLine(txtDia.Text)
            sw1.WriteLine(txtCornerR.Text)
            sw1.WriteLine(txtFeed.Text)
            sw1.WriteLine(txtSpeed.Text)
            sw1.WriteLine(txtZkirikomi.Text)
            sw1.WriteLine(txtMiniHaba.Text)
            sw1.WriteLine(txtMaxHaba.Text)
            sw1.WriteLine(txtNokosi.Text)
            sw1.WriteLine(txtXNige.Text)
            sw1.WriteLine(txtZrapid.Text)
            sw1.WriteLine(txtCLen.Text)
            sw1.WriteLine(txtAngle.Text)
            sw1.WriteLine(txtDepth.Text)
            sw1.WriteLine(txtYstart.Text)
            sw1.WriteLine(txtYend.Text)
            sw1.WriteLine(txtDir.Text)
            sw1.WriteLine(txtFile.Text)
            sw1.WriteLine(txtFile2.Text)
            ' The G92 choice is saved as 1 or 0 and the cutting mode as 1 or 2, matching the
            ' values analysis assigns.
            If RdoBtnYes.Checked = True Then
                sw1.WriteLine("1")
            Else
                sw1.WriteLine("0")
            End If
            If RdoBtn1way.Checked = True Then
                sw1.WriteLine("1")
            Else
                sw1.WriteLine("2")
            End If
            sw1.Close()
        Catch ex As Exception
            If English Then
                MsgBox(Curdr & "Mentori.ini file is can't Write." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Error!")
            Else
                MsgBox(Curdr & "Mentori.iniファイルが書き込めません。" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "エラー！")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Curdr is set first because both this read and the write on closing build the Mentori.ini
    ''' path from it. Without the file the boxes keep their current contents.
    ''' </summary>
    Private Sub FormRadius_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Curdr = Application.StartupPath
        RadiusFlag = True
        Try
            If File.Exists(Curdr & "\Mentori.ini") = True Then
                Dim ssr As New StreamReader(Curdr & "\Mentori.ini")

                txtDia.Text = ssr.ReadLine()
                txtCornerR.Text = ssr.ReadLine()
                txtFeed.Text = ssr.ReadLine()
                txtSpeed.Text = ssr.ReadLine()
                txtZkirikomi.Text = ssr.ReadLine()
                txtMiniHaba.Text = ssr.ReadLine()
                txtMaxHaba.Text = ssr.ReadLine()
                txtNokosi.Text = ssr.ReadLine()
                txtXNige.Text = ssr.ReadLine()
                txtZrapid.Text = ssr.ReadLine()
                txtCLen.Text = ssr.ReadLine()
                txtAngle.Text = ssr.ReadLine()
                txtDepth.Text = ssr.ReadLine()
                txtYstart.Text = ssr.ReadLine()
                txtYend.Text = ssr.ReadLine()
                txtDir.Text = ssr.ReadLine()
                txtFile.Text = ssr.ReadLine()
                txtFile2.Text = ssr.ReadLine()
                ' Any saved value other than 1 selects No for G92, and any value other than 1
                ' selects two-way cutting.
                G92 = CInt(ssr.ReadLine())

                If G92 = 1 Then
                    RdoBtnYes.Checked = True
                Else
                    RdoBtnNo.Checked = True
                End If

                way = CInt(ssr.ReadLine())

                If way = 1 Then
                    RdoBtn1way.Checked = True
                Else
                    RdoBtn2way.Checked = True
                End If

                ssr.Close()
            End If
            ' Captions are replaced only in English mode; otherwise they keep their existing text.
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
                Label34.Text = "K. Angle"
                Label36.Text = "L. Depth"
                Label27.Text = "M. Y Start Point"
                Label18.Text = "N. Y End Point"
                RdoBtnYes.Text = "Yes"
                RdoBtnNo.Text = "No"
                RdoBtn1way.Text = "1way"
                RdoBtn2way.Text = "2way"
                Label16.Text = "File Name:"
                Label38.Text = "Check File:"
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
                MsgBox(Curdr & "\Mentori.ini can't read." & vbCrLf & ex.Message)
            Else
                MsgBox(Curdr & "\Mentori.iniファイルが読めません。" & vbCrLf & ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' analysis runs first so that FilePath reflects the current boxes; ncplot2 returning 1 is
    ''' treated as an error, and otherwise the plot form is shown modally.
    ''' </summary>
    Private Sub BtnDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDisp.Click
        Dim FormNcPlot As New FormGraphMentori
        If analysis() = False Then Exit Sub

        If File.Exists(FilePath) = False Then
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
        FormNcPlot.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same flow as BtnDisp_Click, but it plots the check program at FilePath2.
    ''' </summary>
    Private Sub BtnDispCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDispCheck.Click
        Dim FormNcPlot As New FormGraphMentori
        If analysis() = False Then Exit Sub

        If File.Exists(FilePath2) = False Then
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
        FormNcPlot.ShowDialog()
    End Sub

    ''' <summary>
    ''' Length is the reference value, so leaving the angle box recomputes the depth as tan(angle)
    ''' times length; 30 degrees with length 5 gives 2.88675. Five decimals keep the result well
    ''' inside the 0.01 tolerance in analysis. The handler also overwrites the shared LengX, AngD,
    ''' AngR and LengZ.
    ''' </summary>
    Private Sub txtAngle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                                                                txtAngle.LostFocus
        Try
            If txtAngle.Text <> "" Then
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

                AngD = CDbl(txtAngle.Text)
                If (AngD <= 0.0 Or AngD >= 90.0) Then
                    If English Then
                        MsgBox("Input Angle while 0 < Angle < 90 degrees.", MsgBoxStyle.OkOnly, "Error!")
                    Else
                        MsgBox("角度は０＜角度＜９０度　の範囲で入力して下さい。", MsgBoxStyle.OkOnly, "エラー！")
                    End If
                    Exit Sub
                End If

                AngR = AngD * PI / 180
                LengZ = Math.Tan(AngR) * LengX
                txtDepth.Text = Format(LengZ, "0.00000")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of the angle handler: the angle is recomputed from depth and length with Atan2.
    ''' Since both values are positive, the result lies between 0 and 90 degrees; depth 5 with
    ''' length 5 gives 45.00000.
    ''' </summary>
    Private Sub txtDepth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                                                                txtDepth.LostFocus
        Try
            If txtDepth.Text <> "" Then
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

                AngR = Math.Atan2(LengZ, LengX)
                AngD = AngR * 180 / PI

                txtAngle.Text = Format(AngD, "0.00000")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The path is built here without analysis, so the editor can open the check file even when
    ''' other fields are invalid. The path is wrapped in quotes so a folder or file name with spaces
    ''' stays one argument, and Shell returns without waiting for the editor.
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
        Shell(UseEditor & " """ & FilePath2 & """ ", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' Same as btnEditC_Click, but for the roughing program at FilePath.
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
    ''' analysis runs first so that FilePath and RapidZ reflect the current boxes; Pmd(3) gets the
    ''' rapid height before GetNcTime is called, and a return of 1 is treated as an error.
    ''' </summary>
    Private Sub BtnTimeA_Click(sender As Object, e As EventArgs) Handles BtnTimeA.Click
        Dim formT As New FormNcTime
        If analysis() = False Then Exit Sub

        If File.Exists(FilePath) = False Then
            If English Then
                MessageBox.Show("There is no NC file.", "Confirmation")
            Else
                MessageBox.Show("ＮＣファイル名が存在しません。", "確認")
            End If
            Exit Sub
        End If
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
        formT.ShowDialog()
    End Sub

    Private Sub Label16_Click(sender As Object, e As EventArgs) Handles Label16.Click

    End Sub
End Class
