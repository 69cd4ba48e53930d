Imports System.Reflection

''' <summary>
''' FormMain as the program starts it, reading Language.ini and Parameter.ini beside the program
''' and writing Parameter.ini back when it ends.
''' </summary>
Public Class MainTests
    Implements IDisposable

    Private ReadOnly language As String = Path.Combine(Application.StartupPath, "Language.ini")
    Private ReadOnly parameter As String = Path.Combine(Application.StartupPath, "Parameter.ini")
    ''' <summary>
    ''' These are the six lines of Parameter.ini; as the dialog test shows, the first is the editor
    ''' command, the third is the FastY field and the last is the G01Hosei field.
    ''' </summary>
    Private ReadOnly six() As String = {"myeditor", "10000", "9000", "5000", "1.1", "1.2"}

    Public Sub New()
        ' xUnit makes a new instance for each test, so each test starts from these six lines.
        File.WriteAllLines(parameter, six)
    End Sub

    Private Function Started(ParamArray languageIni() As String) As Mentori.FormMain
        ' When no lines are given, Language.ini stays as Dispose left it, deleted.
        If languageIni.Length > 0 Then File.WriteAllLines(language, languageIni)
        Dim f As New Mentori.FormMain
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub LanguageIniSetsTheCaptionsAndTheButtonSwitchesThem()
        Dim f = Started()
        Assert.Equal("面取り　ＮＣデータ作成", f.Text)
        Assert.Equal("ラジアス", f.btnRadius.Text)
        ' Without Language.ini, Panel2 is shown, Panel4 is hidden and so is the language button.
        Assert.True(f.Panel2.Visible)
        Assert.False(f.Panel4.Visible)
        Assert.False(f.btnEnglish.Visible)
        f.Close()

        ' ENGLISH with ON gives English captions, Panel4, and a button that offers Japanese.
        f = Started("ENGLISH", "ON")
        Assert.Equal("CHAMFER CUTTING", f.Text)
        Assert.Equal("LOWER R BALL", f.btnRBallL.Text)
        Assert.True(f.Panel4.Visible)
        Assert.Equal("Japanese", f.btnEnglish.Text)
        f.btnEnglish.PerformClick()
        Assert.Equal("下Ｒ取ボール", f.btnRBallL.Text)
        Assert.True(f.Panel2.Visible)
        Assert.Equal("English", f.btnEnglish.Text)
        ' A second click goes back to English, which the settings button's caption shows here.
        f.btnEnglish.PerformClick()
        Assert.Equal("Parameter", f.btnSet.Text)
        f.Close()

        ' OFF hides the language button, and JAPANESE keeps the Japanese captions.
        f = Started("JAPANESE", "OFF")
        Assert.False(f.btnEnglish.Visible)
        Assert.Equal("設定", f.btnSet.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ParameterOkIsWrittenAtEndAndCancelIsNot()
        Dim f = Started()
        Click(f.btnSet, onDialog:=Sub(d)
                                      Dim s = CType(d, Mentori.FormSet)
                                      Assert.Equal("9000", s.txtFastY.Text)
                                      s.txtFastY.Text = "7000"
                                      ' Cancel throws away the edit, so closing the main window
                                      ' must write the six lines unchanged.
                                      s.btnCancel.PerformClick()
                                  End Sub)
        f.Close()
        Assert.Equal(six, File.ReadAllLines(parameter))

        f = Started()
        Click(f.btnSet, onDialog:=Sub(d)
                                      Dim s = CType(d, Mentori.FormSet)
                                      s.txtEditor.Text = "othereditor"
                                      s.txtFastY.Text = "7000"
                                      s.txtG01Hosei.Text = "1.5"
                                      ' OK keeps the three edits, and they must reach the file
                                      ' when the main window closes.
                                      s.btnOK.PerformClick()
                                  End Sub)
        f.Close()
        Assert.Equal({"othereditor", "10000", "7000", "5000", "1.1", "1.5"}, File.ReadAllLines(parameter))
    End Sub

    <Fact>
    Public Sub CalculatorButtonsStopAtTheLicenceCheck()
        Dim f = Started()
        For Each b In {f.btnRadius, f.btnBall, f.btnCRadius, f.btnCBall, f.btnRBall, f.btnRBallL, f.btnRCBall, f.btnRCBallL}
            ' Each calculator button must show the licence refusal, which says that no valid
            ' Mentori_UserMath.dll file is present.
            Assert.Equal({"正常なMentori_UserMath.dllファイルがありません。"}, Click(b))
        Next
        ' No calculator window may stay open after a refusal.
        Assert.Equal({"FormMain"}, Application.OpenForms.Cast(Of Form).Select(Function(o) o.Name))
        f.Close()
    End Sub

    <Fact>
    Public Sub MaintenanceShowsTheRefusalAndCloses()
        Dim f = Started("ENGLISH", "ON")
        Dim shown As Boolean = False
        ' With English on, the refusal comes in English, and no window ever reaches onDialog.
        Assert.Equal({"Mentori_UserMath.dll is broken."}, Click(f.btnMainta, onDialog:=Sub(d) shown = True))
        Assert.False(shown)
        Assert.Equal({"FormMain"}, Application.OpenForms.Cast(Of Form).Select(Function(o) o.Name))
        f.Close()
    End Sub

    <Fact>
    Public Sub NewInformationOpensTheBrowserWindow()
        Dim f = Started()
        Dim link = f.LinkLabel1
        ' OnLinkClicked is protected, so it is invoked by reflection on the first link, as a
        ' user's click would.
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        ' Single fails unless exactly one browser window has opened.
        Dim web = Application.OpenForms.OfType(Of Mentori.FormWeb)().Single()
        Assert.True(web.WebBrowser1.Visible)
        web.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub SecondCopyIsRefusedAndSavesNothing()
        Dim msgs As List(Of String) = Nothing
        ' This thread holds the name, as the copy already running does.
        Using running As New Threading.Mutex(False, "Mentori")
            Try
                ' WaitOne still takes ownership of an abandoned mutex but throws while doing so,
                ' and the catch keeps that ownership.
                running.WaitOne()
            Catch ex As Threading.AbandonedMutexException
            End Try
            ' The second copy runs on a thread of its own, set to STA below, because this thread
            ' owns the mutex and the form needs a single-threaded apartment.
            Dim second As New Threading.Thread(Sub()
                                                   ' A copy just started, in the program's folder, has read no settings.
                                                   Mentori.CommonModule.Curdr = Application.StartupPath
                                                   Mentori.CommonModule.UseEditor = Nothing
                                                   Dim f As Mentori.FormMain = Nothing
                                                   msgs = Answered(Sub() f = Started())
                                                   ' Mono still lists a form closed in its Load among the open forms.
                                                   GetType(FormCollection).GetMethod("Remove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Application.OpenForms, {f})
                                               End Sub)
            second.SetApartmentState(Threading.ApartmentState.STA)
            second.Start()
            second.Join()
            ' Only the owning thread may release the mutex, so the release happens here, after the
            ' second thread has ended.
            running.ReleaseMutex()
        End Using
        ' The second copy must say that the application is already running.
        Assert.Equal({"すでにアプリケーションが起動しています。"}, msgs)
        ' A refused start must write nothing back to Parameter.ini.
        Assert.Equal(six, File.ReadAllLines(parameter))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' English is shared static state, so it is reset for the next test, and both ini files are
        ' removed.
        Mentori.CommonModule.English = False
        File.Delete(language)
        File.Delete(parameter)
    End Sub
End Class
