''' <summary>The eight calculators, with good input for each and what the program joins to them.</summary>
Friend Module Calc
    Friend ReadOnly Names() As String = {"FormRadius", "FormCmenRadius", "FormBall", "FormCmenBall", "FormRBall", "FormRBallL", "FormRCmenBall", "FormRCmenBallL"}

    ''' <summary>A calculator, shown, with good input and its programs going to dir.</summary>
    Friend Function Open(ByVal name As String, ByVal dir As String) As Form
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
