Imports System.Reflection
Imports System.Text.RegularExpressions

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The jobs that the eight calculators share, each run through every calculator.</summary>
Public Class CalculatorTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test case, so each case gets a folder of its own for
    ''' PROG.NC and CHECK.NC, which Dispose deletes along with everything in it.
    ''' </summary>
    Private ReadOnly dir As String = NewFolder()

    Public Shared ReadOnly Property All As IEnumerable(Of Object())
        Get
            ' Gives one row per calculator name, so each theory that uses All runs eight times,
            ' once for each entry of Names.
            Return Names.Select(Function(n) New Object() {n})
        End Get
    End Property

    Private Shared Function Button(ByVal f As Form, ByVal name As String) As Button
        Return CType(Field(f, name), Button)
    End Function

    <Theory, MemberData(NameOf(All))>
    Public Sub EmptyOrNonNumericFieldShowsItsMessageAndWritesNothing(name As String)
        Dim f As Form = Open(name, dir)
        ' A blank diameter must stop START with the blank-field message before any number is read.
        Field(f, "txtDia").Text = ""
        Dim msgs = Click(Button(f, "btnExe"))
        ' The diameter is filled again so that the next failure comes only from a Y end that is
        ' not a number.
        Field(f, "txtDia").Text = "10"
        Field(f, "txtYend").Text = "abc"
        ' START, the two display buttons and the time button all read the fields, so each click
        ' must end on the same conversion error instead of reaching its file or window; ToList
        ' runs the clicks before the form closes.
        Dim notNumber = {"btnExe", "BtnDisp", "BtnDispCheck", "BtnTimeA"}.Select(Function(b) Click(Button(f, b))).ToList()
        f.Close()
        Assert.Equal({"空白の項目があります。空白を埋めてください。"}, msgs)
        Assert.All(notNumber, Sub(m) Assert.Equal({"Conversion from string ""abc"" to type 'Double' is not valid."}, m))
        ' Neither failure may leave a program behind in the folder.
        Assert.Empty(Directory.GetFiles(dir))
    End Sub

    <Theory, MemberData(NameOf(All))>
    Public Sub OverwriteIsAskedAndCancelKeepsBothPrograms(name As String)
        Dim f As Form = Open(name, dir)
        Click(Button(f, "btnExe"))
        Dim before = {Program(dir), Program(dir, "CHECK.NC")}
        ' A new Y end makes a rewritten program differ from the first one, so any overwrite would
        ' show in the comparison that follows.
        Field(f, "txtYend").Text = "50"
        ' Cancel on the overwrite question must end START there, with no completion message after
        ' it.
        Assert.Equal({"ファイル名が既に存在します。上書きしますか？"}, Click(Button(f, "btnExe"), DialogResult.Cancel))
        Assert.Equal(before, {Program(dir), Program(dir, "CHECK.NC")})
        ' Without a given answer, the question is followed by the completion message and both
        ' files are rewritten.
        Assert.Equal({"ファイル名が既に存在します。上書きしますか？", "完了！"}, Click(Button(f, "btnExe")))
        f.Close()
        ' The new end is written to three decimals, 50 as Y50.000, at the end of a line in each
        ' file.
        Assert.Contains(Program(dir), Function(l) l.EndsWith("Y50.000"))
        Assert.Contains(Program(dir, "CHECK.NC"), Function(l) l.EndsWith("Y50.000"))
    End Sub

    <Theory, MemberData(NameOf(All))>
    Public Sub ClosingKeepsTheFieldsAndOpeningRestoresThemOneWindowAtATime(name As String)
        ' Each calculator has an open flag of its own among the shared fields of CommonModule,
        ' found here by reflection from its name.
        Dim flag As FieldInfo = GetType(Mentori.CommonModule).GetField(
            New Dictionary(Of String, String) From {
                {"FormRadius", "RadiusFlag"}, {"FormCmenRadius", "CRadiusFlag"}, {"FormBall", "BallFlag"},
                {"FormCmenBall", "CBallFlag"}, {"FormRBall", "RBallFlag"}, {"FormRBallL", "RBallLFlag"},
                {"FormRCmenBall", "CRBallFlag"}, {"FormRCmenBallL", "CRBallLFlag"}}(name))
        Dim f As Form = Open(name, dir)
        ' The flag must be up while the window is open.
        Assert.True(CBool(flag.GetValue(Nothing)))
        ' The radio choices are part of what is kept, so both are set here and read back from the
        ' new window.
        CType(Field(f, "RdoBtn1way"), RadioButton).Checked = True
        CType(Field(f, "RdoBtnYes"), RadioButton).Checked = True
        Dim fields = GoodInput(name).Keys.Concat({"txtDir", "txtFile", "txtFile2"}).ToList()
        Dim saved = fields.Select(Function(n) Field(f, n).Text).ToList()
        f.Close()
        ' Closing must clear the flag and write the calculator's ini file beside the program.
        Assert.False(CBool(flag.GetValue(Nothing)))
        Dim ini As String = Path.Combine(Application.StartupPath, IniName(name))
        Assert.True(File.Exists(ini))

        ' A fresh window of the same type must load what the closed one saved.
        Dim g As Form = CType(Activator.CreateInstance(f.GetType()), Form)
        g.Show()
        Dim restored = fields.Select(Function(n) Field(g, n).Text).ToList()
        Dim oneWay = CType(Field(g, "RdoBtn1way"), RadioButton).Checked
        Dim withG92 = CType(Field(g, "RdoBtnYes"), RadioButton).Checked
        g.Close()
        ' The ini is deleted before the asserts, so a failing case still leaves the next test with
        ' the designer's values.
        File.Delete(ini)
        Assert.Equal(saved, restored)
        Assert.True(oneWay)
        Assert.True(withG92)
    End Sub

    <Theory, MemberData(NameOf(All))>
    Public Sub SelectPicksTheFolderAndCancelKeepsIt(name As String)
        Dim f As Form = Open(name, dir)
        Dim picked As String = Directory.CreateDirectory(Path.Combine(dir, "picked")).FullName
        ' The dialog is a non-public member of the form, reached by reflection so that
        ' SelectedPath can be set before OK is pressed.
        Dim dialog = CType(f.GetType().GetProperty("FolderBrowserDialog1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), FolderBrowserDialog)
        ' With the selection left unanswered, the folder already in txtDir must stay.
        Click(Button(f, "btnSelect"))
        Assert.Equal(dir, Field(f, "txtDir").Text)
        Click(Button(f, "btnSelect"), onDialog:=Sub(d)
                                                    dialog.SelectedPath = picked
                                                    ' The dialog shows as a form, and its OK button is
                                                    ' found by its caption; pressing it accepts
                                                    ' SelectedPath.
                                                    d.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                                End Sub)
        Assert.Equal(picked, Field(f, "txtDir").Text)
        f.Close()
    End Sub

    <Theory, MemberData(NameOf(All))>
    Public Sub EditOpensEachProgramInParameterInisEditor(name As String)
        ' The shipped Parameter.ini's editor command, with a stand-in xedit that logs what it opens.
        Mentori.CommonModule.UseEditor = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Parameter.ini"))(0)
        ' The bin folder goes first on PATH, so the editor command named xedit runs the script
        ' written below instead of any other program of that name.
        Dim bin As String = Directory.CreateDirectory(Path.Combine(dir, "bin")).FullName
        Dim log As String = Path.Combine(dir, "opened")
        ' The script appends its first argument, the file it was asked to open, as one line of the
        ' log.
        File.WriteAllText(Path.Combine(bin, "xedit"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" >> '" & log & "'" & vbLf)
        ' Without the execute bit the shell could not start the script.
        Process.Start("chmod", "+x " & Path.Combine(bin, "xedit")).WaitForExit()
        Dim path0 As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & path0)
        Try
            Dim f As Form = Open(name, dir)
            Click(Button(f, "btnEdit"))
            Click(Button(f, "btnEditC"))
            f.Close()
            ' The editor is started without waiting for it, so the test polls for up to ten
            ' seconds until both lines are logged.
            Dim deadline = Date.Now.AddSeconds(10)
            While (Not File.Exists(log) OrElse File.ReadAllLines(log).Length < 2) AndAlso Date.Now < deadline
                Threading.Thread.Sleep(50)
            End While
        Finally
            ' PATH is put back even when a click throws, so later tests find their usual programs.
            Environment.SetEnvironmentVariable("PATH", path0)
        End Try
        ' Launch order is not fixed, so the line ending in PROG.NC is sorted first before the full
        ' paths are compared.
        Assert.Equal({Path.Combine(dir, "PROG.NC"), Path.Combine(dir, "CHECK.NC")}, File.ReadAllLines(log).OrderByDescending(Function(l) l.EndsWith("PROG.NC")))
    End Sub

    <Theory, MemberData(NameOf(All))>
    Public Sub DisplayAndCheckOpenTheGraphWindowOnTheirProgram(name As String)
        ' Names ending in a capital L pick the L graph window, FormRBall and FormRCmenBall pick
        ' the R window, and the other four pick the plain one; EndsWith is case-sensitive, so the
        ' lower-case l that ends FormCmenBall does not count.
        Dim window As String = If(name.EndsWith("L"), "FormGraphRMentoriL", If(name = "FormRBall" Or name = "FormRCmenBall", "FormGraphRMentori", "FormGraphMentori"))
        Dim f As Form = Open(name, dir)
        Click(Button(f, "btnExe"))
        For Each pair In {({"BtnDisp", "PROG.NC"}), ({"BtnDispCheck", "CHECK.NC"})}
            Dim shown As String = Nothing
            ' No message may appear, and the window passed to onDialog is recorded by its type
            ' name.
            Assert.Empty(Click(Button(f, pair(0)), onDialog:=Sub(d) shown = d.GetType().Name))
            Assert.Equal(window, shown)
            ' One solid record in File10 for each feed move of the program.
            Dim feeds = Program(dir, pair(1)).Count(Function(l) Regex.IsMatch(l, "^(G01|[XYZ])"))
            Dim records = File.ReadAllLines(Path.Combine(Application.StartupPath, "File10")).Count(Function(l) l = "1011")
            Assert.Equal(feeds, records)
        Next
        f.Close()
    End Sub

    <Theory, MemberData(NameOf(All))>
    Public Sub TimeShowsTheFileAndItsMachiningTime(name As String)
        ' Fixed rapid speeds and correction factors of 1 keep the time independent of whatever
        ' Parameter.ini set.
        Mentori.CommonModule.FastX = "10000" : Mentori.CommonModule.FastY = "10000" : Mentori.CommonModule.FastZ = "5000"
        Mentori.CommonModule.G00Hosei = "1" : Mentori.CommonModule.G01Hosei = "1"
        Dim f As Form = Open(name, dir)
        Click(Button(f, "btnExe"))
        Dim lines As String() = Nothing
        Click(Button(f, "BtnTimeA"), onDialog:=Sub(d)
                                                   Dim t = CType(d, Mentori.FormNcTime)
                                                   lines = {t.LblFile.Text, t.LblTotal.Text}
                                               End Sub)
        f.Close()
        ' The total label is feed time plus rapid time to two decimals, followed by the minutes
        ' sign 分; the file label holds only the program name.
        Assert.Equal({"PROG.NC", Format(Mentori.DispModule.FeedTime + Mentori.DispModule.RapidTime, "0.00") & " 分"}, lines)
        ' The good input gives both rapid and feed moves, so each part must be above zero.
        Assert.True(Mentori.DispModule.FeedTime > 0 And Mentori.DispModule.RapidTime > 0)
    End Sub

    <Theory, InlineData("FormRadius"), InlineData("FormBall"), InlineData("FormRBall"), InlineData("FormRBallL")>
    Public Sub AngleAndDepthDeriveEachOtherFromTheLength(name As String)
        Dim f As Form = Open(name, dir)
        ' Invoking the protected OnLostFocus raises LostFocus as if focus had left the field;
        ' Answered returns the messages that the handler shows.
        Dim leave = Function(c As String) Answered(Sub() GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Field(f, c), {EventArgs.Empty}))
        Field(f, "txtAngle").Text = "30"
        Assert.Empty(leave("txtAngle"))
        ' Depth comes from the chamfer length 5 as length times the tangent of the angle: 5 × tan
        ' 30° = 2.88675, to five decimals.
        Assert.Equal("2.88675", Field(f, "txtDepth").Text)
        Field(f, "txtDepth").Text = "5"
        Assert.Empty(leave("txtDepth"))
        ' The other way round, the angle is the arctangent of depth over length: atan(5/5) = 45°,
        ' to five decimals.
        Assert.Equal("45.00000", Field(f, "txtAngle").Text)
        Field(f, "txtCLen").Text = ""
        Field(f, "txtAngle").Text = "30"
        ' With no length neither value can be derived, so the message asks for the length first
        ' and the depth keeps 5.
        Assert.Equal({"面長さを基準にしています。先に面長さを入力して下さい。"}, leave("txtAngle"))
        Assert.Equal("5", Field(f, "txtDepth").Text)
        Field(f, "txtCLen").Text = "abc"
        ' A length that is not a number gives exactly one message from either field.
        Assert.Equal(1, leave("txtAngle").Count)
        Assert.Equal(1, leave("txtDepth").Count)
        f.Close()
    End Sub

    <Theory>
    <InlineData("FormBall", "FormRadius"), InlineData("FormRBall", "FormRadius"), InlineData("FormRBallL", "FormRadius")>
    <InlineData("FormCmenBall", "FormCmenRadius"), InlineData("FormRCmenBall", "FormCmenRadius"), InlineData("FormRCmenBallL", "FormCmenRadius")>
    Public Sub ReadDataTakesTheChamferFromTheRadiusCalculatorsFile(name As String, source As String)
        ' Angle and depth are compared only when the source is FormRadius; a FormCmenRadius source
        ' gives just the four shared fields.
        Dim chamfer = {"txtZrapid", "txtCLen", "txtYstart", "txtYend"}.Concat(If(source = "FormRadius", {"txtAngle", "txtDepth"}, {})).ToList()
        Dim s As Form = Open(source, dir)
        ' 3.46410 is 6 × tan 30°, so angle and depth agree with the length; the values past the
        ' fourth go unused for FormCmenRadius.
        Dim values = {"40", "6", "10", "90", "30", "3.46410"}
        For i As Integer = 0 To chamfer.Count - 1
            Field(s, chamfer(i)).Text = values(i)
        Next
        ' Closing the source writes its ini, and opening the target deletes only the target's own
        ' ini, so the source's file is still there for READ.
        s.Close()
        Dim f As Form = Open(name, dir)
        ' READ must load the source's values without showing any message.
        Assert.Empty(Click(Button(f, "btnRead")))
        Dim read = chamfer.Select(Function(c) Field(f, c).Text).ToList()
        f.Close()
        File.Delete(Path.Combine(Application.StartupPath, IniName(source)))
        Assert.Equal(values.Take(chamfer.Count), read)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes the written programs and any subfolders that the tests
        ' made.
        Directory.Delete(dir, True)
    End Sub
End Class
