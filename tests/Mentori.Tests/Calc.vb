''' <summary>The eight calculators, with good input for each and what the program joins to them.</summary>
Friend Module Calc
    Friend ReadOnly Names() As String = {"FormRadius", "FormCmenRadius", "FormBall", "FormCmenBall", "FormRBall", "FormRBallL", "FormRCmenBall", "FormRCmenBallL"}

    ''' <summary>
    ''' A calculator, shown from its designer's state (its kept fields forgotten), with good input
    ''' and its programs going to dir.
    ''' </summary>
    Friend Function Open(ByVal name As String, ByVal dir As String) As Form
        File.Delete(Path.Combine(Application.StartupPath, IniName(name)))
        Dim f As Form = CType(Activator.CreateInstance(GetType(Mentori.FormMain).Assembly.GetType("Mentori." & name)), Form)
        f.Show()
        For Each kv In GoodInput(name)
            Field(f, kv.Key).Text = kv.Value
        Next
        Field(f, "txtDir").Text = dir
        Field(f, "txtFile").Text = "PROG.NC"
        Field(f, "txtFile2").Text = "CHECK.NC"
        Return f
    End Function

    Friend Function GoodInput(ByVal name As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String) From {
            {"txtDia", "10"}, {"txtNokosi", "0"}, {"txtFeed", "500"}, {"txtSpeed", "3000"},
            {"txtZrapid", "50"}, {"txtYstart", "0"}, {"txtYend", "100"}}
        Select Case name
            Case "FormRadius"
                d("txtCornerR") = "2" : d("txtZkirikomi") = "1" : d("txtMiniHaba") = "1" : d("txtMaxHaba") = "1.02"
                d("txtXNige") = "5" : d("txtCLen") = "5" : d("txtAngle") = "45" : d("txtDepth") = "5"
            Case "FormCmenRadius"
                d("txtCornerR") = "5" : d("txtZkirikomi") = "1" : d("txtMiniHaba") = "4" : d("txtMaxHaba") = "5"
                d("txtXNige") = "5" : d("txtCLen") = "3"
            Case "FormBall"
                d("txtCLen") = "5" : d("txtAngle") = "45" : d("txtDepth") = "5" : d("txtZkirikomi") = "1"
            Case "FormCmenBall"
                d("txtCLen") = "2" : d("txtZkirikomi") = "1"
            Case "FormRBall"
                d("txtCLen") = "5" : d("txtAngle") = "45" : d("txtDepth") = "5" : d("txtZkirikomi") = "0.2" : d("txtRad") = "2"
            Case "FormRBallL"
                d("txtCLen") = "5" : d("txtAngle") = "45" : d("txtDepth") = "5" : d("txtZkirikomi") = "0.5" : d("txtRad") = "5"
            Case "FormRCmenBall"
                d("txtCLen") = "5" : d("txtZkirikomi") = "0.5" : d("txtRad") = "5"
            Case "FormRCmenBallL"
                d("txtDia") = "6" : d("txtCLen") = "2" : d("txtZkirikomi") = "0.2" : d("txtRad") = "5"
        End Select
        Return d
    End Function

    ''' <summary>The file in which the calculator keeps its fields, beside the program.</summary>
    Friend Function IniName(ByVal name As String) As String
        Return New Dictionary(Of String, String) From {
            {"FormRadius", "Mentori.ini"}, {"FormCmenRadius", "CMentori.ini"}, {"FormBall", "MentoriB.ini"},
            {"FormCmenBall", "CMentoriB.ini"}, {"FormRBall", "RMentoriB.ini"}, {"FormRBallL", "RMentoriBL.ini"},
            {"FormRCmenBall", "RCMentoriB.ini"}, {"FormRCmenBallL", "RCMentoriBL.ini"}}(name)
    End Function

    ''' <summary>The written program's lines.</summary>
    Friend Function Program(ByVal dir As String, Optional ByVal file As String = "PROG.NC") As String()
        Return IO.File.ReadAllLines(Path.Combine(dir, file))
    End Function
End Module

''' <summary>START through a calculator, and what it wrote.</summary>
Friend Module Written
    ''' <summary>
    ''' Runs START on a calculator with good input and these changes, one way or both ways, with
    ''' or without G92; returns the program and the check program.
    ''' </summary>
    Friend Function Start(ByVal name As String, ByVal oneWay As Boolean, ByVal g92 As Boolean, ParamArray changes() As String) As String()()
        Dim dir As String = NewFolder()
        Dim f As Form = Open(name, dir)
        For i As Integer = 0 To changes.Length - 1 Step 2
            Field(f, changes(i)).Text = changes(i + 1)
        Next
        CType(Field(f, If(oneWay, "RdoBtn1way", "RdoBtn2way")), RadioButton).Checked = True
        CType(Field(f, If(g92, "RdoBtnYes", "RdoBtnNo")), RadioButton).Checked = True
        Assert.Equal({"完了！"}, Click(CType(Field(f, "btnExe"), Button)))
        f.Close()
        Dim written = {Program(dir), Program(dir, "CHECK.NC")}
        Directory.Delete(dir, True)
        Return written
    End Function

    ''' <summary>Asserts that the lines of run stand one after another somewhere in program.</summary>
    Friend Sub Holds(ByVal program() As String, ParamArray run() As String)
        For i As Integer = 0 To program.Length - run.Length
            If program.Skip(i).Take(run.Length).SequenceEqual(run) Then Return
        Next
        Assert.Fail(String.Join(" ", run) & vbLf & "is not in" & vbLf & String.Join(" ", program))
    End Sub
End Module
