' Runs the main menu of a chamfer NC data tool. On load it claims a single-instance mutex, clears
' the open-window flags, reads language and machining settings from two text files beside the
' executable, and sets the control captions in the chosen language. Each tool button passes a
' rights check and a flag test before it shows its own form. On closing, a copy that holds the
' mutex writes the settings back in the same line order it read them.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Threading

Public Class FormMain

    ' ************************************* 手動/参照 **********************************
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        ' Close raises FormClosing first, which saves Parameter.ini and closes the mutex.
        ' Application.Exit then ends the message loop for any tool windows still open.
        Me.Close()
        Application.Exit()
    End Sub
    Private Sub btnCRadius_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCRadius.Click
        ' The form object is built before the rights check, so a refused user causes one
        ' construction but nothing is shown.
        Dim objRadius As New FormCmenRadius
        If UserCheckRight() = False Then Exit Sub
        ' CRadiusFlag is cleared in FormMain_Load. While it is True, the menu only shows a message
        ' instead of opening another copy.
        If CRadiusFlag = True Then
            MsgBox("既に起動しています。")

        Else
            objRadius.Show()
        End If
    End Sub

    Private Sub btnCBall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCBall.Click
        ' The same rights-then-flag pattern as btnCRadius_Click, keyed here on CBallFlag and in
        ' the buttons below on their own flags.
        Dim objBall As New FormCmenBall
        If UserCheckRight() = False Then Exit Sub
        If CBallFlag = True Then
            MsgBox("既に起動しています。")
        Else
            objBall.Show()
        End If


    End Sub

    Private Sub btnRCBall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRCBall.Click
        Dim objBall As New FormRCmenBall
        If UserCheckRight() = False Then Exit Sub
        If CRBallFlag = True Then
            MsgBox("既に起動しています。")
        Else
            objBall.Show()
        End If

    End Sub

    Private Sub btnRCBallL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRCBallL.Click
        Dim objBallL As New FormRCmenBallL
        If UserCheckRight() = False Then Exit Sub
        If CRBallLFlag = True Then
            MsgBox("既に起動しています。")
        Else
            objBallL.Show()
        End If

    End Sub

    Private Sub btnRadius_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRadius.Click
        Dim objRadius As New FormRadius
        If UserCheckRight() = False Then Exit Sub
        If RadiusFlag = True Then
            MsgBox("既に起動しています。")
        Else
            objRadius.Show()
        End If

    End Sub

    Private Sub btnBall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBall.Click
        Dim objBall As New FormBall
        If UserCheckRight() = False Then Exit Sub
        If BallFlag = True Then
            MsgBox("既に起動しています。")
        Else
            objBall.Show()
        End If

    End Sub
    Private Sub btnRBall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRBall.Click
        Dim objBall As New FormRBall
        If UserCheckRight() = False Then Exit Sub
        If RBallFlag = True Then
            MsgBox("既に起動しています。")
        Else
            objBall.Show()
        End If

    End Sub
    Private Sub btnRBallL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRBallL.Click
        Dim objBallL As New FormRBallL
        If UserCheckRight() = False Then Exit Sub
        If RBallLFlag = True Then
            MsgBox("既に起動しています。")
        Else
            objBallL.Show()
        End If

    End Sub



    '*********************************** 終了 **************************
    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim objStream As StreamWriter
        ' This rewrites all six lines of Parameter.ini. The order must match the reads in
        ' FormMain_Load, because the file has no keys and each value is read back by its position.
        ' A copy refused at start has read no settings, so it writes none.
        If ownsMutex Then
            objStream = New StreamWriter(Curdr + "\Parameter.ini")
            objStream.WriteLine(UseEditor)

            objStream.WriteLine(FastX)
            objStream.WriteLine(FastY)
            objStream.WriteLine(FastZ)

            objStream.WriteLine(G00Hosei)
            objStream.WriteLine(G01Hosei)

            objStream.Close()
        End If
        objMutex.Close()


    End Sub
    ''' <summary>
    ''' Held for the life of the form and closed in FormClosing.
    ''' </summary>
    Private objMutex As Mutex
    ''' <summary>
    ''' Decides whether this copy may save Parameter.ini when it closes.
    ''' </summary>
    Private ownsMutex As Boolean

    '*********************************** ロード **********************************************
    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A named mutex is visible to other processes, so a second launch finds it already held by
        ' the first.
        objMutex = New Mutex(False, "Mentori")
        ' WaitOne(0) tests without waiting: True means this process now owns the mutex.
        ownsMutex = objMutex.WaitOne(0, False)
        If ownsMutex = False Then
            If English = True Then
                MessageBox.Show("Already Program has started!")
            Else
                MessageBox.Show("すでにアプリケーションが起動しています。")
            End If
            ' Closing from Load still raises FormClosing. There ownsMutex is False, so the save is
            ' skipped and only the handle is closed.
            Me.Close()
            Exit Sub
        End If

        ' All eight flags start False, so every tool button can open its form on the first click.
        CRadiusFlag = False
        CBallFlag = False
        CRBallFlag = False
        CRBallLFlag = False
        RadiusFlag = False
        BallFlag = False
        RBallFlag = False
        RBallLFlag = False

        Try
            Curdr = System.Windows.Forms.Application.StartupPath
            Dim objStream As StreamReader
            Dim StrReadline1 As String
            Dim StrReadline2 As String
            StrReadline1 = ""
            StrReadline2 = ""
            If File.Exists(Curdr + "\Language.ini") Then
                objStream = New StreamReader(Curdr + "\Language.ini")
                StrReadline1 = objStream.ReadLine()
                StrReadline2 = objStream.ReadLine()
                objStream.Close() 'ファイルが使用中のため、クローズする

                If StrReadline1 = "ENGLISH" Then
                    English = True
                Else
                    English = False
                End If

                If StrReadline2 = "OFF" Then
                    LangButton = False
                Else
                    LangButton = True
                End If

                ' The caption names the language a click would switch to, not the current one.
                If LangButton = True Then
                    btnEnglish.Visible = True
                    If English = True Then
                        btnEnglish.Text = "Japanese"
                    Else
                        btnEnglish.Text = "English"
                    End If
                Else
                    btnEnglish.Visible = False
                End If

            End If
            ' Each ReadLine fills the next setting in file order. A file with fewer than six lines
            ' makes the remaining calls return Nothing. With Option Strict Off, the strings are
            ' assigned with implicit conversion wherever a setting's type differs.
            If File.Exists(Curdr + "\Parameter.ini") Then
                objStream = New StreamReader(Curdr + "\Parameter.ini")

                UseEditor = objStream.ReadLine()

                FastX = objStream.ReadLine()
                FastY = objStream.ReadLine()
                FastZ = objStream.ReadLine()

                G00Hosei = objStream.ReadLine()
                G01Hosei = objStream.ReadLine()

                objStream.Close() 'ファイルが使用中のため、クローズする

            End If
            ' Hyoji runs only when both reads succeed. If either file throws, the Catch runs
            ' instead and the controls keep their designer captions.
            Hyoji()

        Catch ex As Exception
            ' One Try covers both files, so the message names both and ex.Message tells which read
            ' failed.
            MsgBox(Curdr + "\Language.iniまたは、Parameter.iniファイルが読めません。" + vbCrLf + ex.Message)
        End Try

    End Sub
    Private Sub btnMainta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMainta.Click
        ' Opened modally, so the menu is blocked until the maintenance form closes.
        Dim objFormMente As New UserFormMente
        objFormMente.ShowDialog()
    End Sub
    Private Sub btnEnglish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnglish.Click
        ' The new choice is not written back to Language.ini, so the next start uses the language
        ' in the file again.
        If English = True Then
            English = False
            btnEnglish.Text = "English"
        Else
            English = True
            btnEnglish.Text = "Japanese"
        End If

        Hyoji()
    End Sub
    ''' <summary>
    ''' Sets every caption from the English flag. Panel2 is shown for Japanese and Panel4 for
    ''' English, so exactly one of them is visible.
    ''' </summary>
    Private Sub Hyoji()
        If English = True Then
            Me.Text = "CHAMFER CUTTING"
            Label1.Text = "CHAMFER CUTTING"
            Label2.Text = "ANY ANGLE IS OK."
            Label3.Text = "New Information"

            Panel2.Visible = False
            Panel4.Visible = True

            btnMainta.Text = "Maintenance"

            btnSet.Text = "Parameter"

            btnCRadius.Text = "45 RADIUS"
            btnCBall.Text = "45 BALL"

            btnRadius.Text = "RADIUS"
            btnBall.Text = "BALL"

            btnRCBall.Text = "UPPER R 45 B"
            btnRCBallL.Text = "LOWER R 45 B"

            btnRBall.Text = "UPPER R BALL"
            btnRBallL.Text = "LOWER R BALL"

            btnEnd.Text = "END"
        Else
            Me.Text = "面取り　ＮＣデータ作成"
            Label1.Text = "面取り"
            Label2.Text = "Ｃ面、任意角度面"
            Label3.Text = " 　　　最新情報"

            Panel2.Visible = True
            Panel4.Visible = False

            btnMainta.Text = "メンテナンス"

            btnSet.Text = "設定"

            btnCRadius.Text = "Ｃ面ラジアス"
            btnCBall.Text = "Ｃ面ボール"

            btnRadius.Text = "ラジアス"
            btnBall.Text = "ボール"

            btnRCBall.Text = "上Ｃ面Ｒ取ボール"
            btnRCBallL.Text = "下Ｃ面Ｒ取ボール"

            btnRBall.Text = "上Ｒ取ボール"
            btnRBallL.Text = "下Ｒ取ボール"

            btnEnd.Text = "終了"


        End If

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Shown modeless, so the menu stays usable while it is open.
        Dim Web As New FormWeb
        Web.Show()
    End Sub


    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        ' Opened modally and without the UserCheckRight call that the tool buttons make.
        Dim objSet As New FormSet
        objSet.ShowDialog()

    End Sub
End Class
