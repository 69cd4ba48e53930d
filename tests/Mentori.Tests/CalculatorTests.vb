<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The jobs that the eight calculators share, each run through every calculator.</summary>
Public Class CalculatorTests
    Implements IDisposable

    Private ReadOnly dir As String = NewFolder()

    Public Shared ReadOnly Property All As IEnumerable(Of Object())
        Get
            Return Names.Select(Function(n) New Object() {n})
        End Get
    End Property

    <Theory, MemberData(NameOf(All))>
    Public Sub StartWritesBothProgramsAndSaysFinished(name As String)
        Dim f As Form = Open(name, dir)
        Dim msgs = Click(CType(Field(f, "btnExe"), Button))
        f.Close()
        Assert.Equal({"完了！"}, msgs)
        Assert.Equal("%", Program(dir)(0))
        Assert.Equal("%", Program(dir, "CHECK.NC").Last())
    End Sub

    <Theory, MemberData(NameOf(All))>
    Public Sub EmptyFieldShowsItsMessageAndWritesNothing(name As String)
        Dim f As Form = Open(name, dir)
        Field(f, "txtDia").Text = ""
        Dim msgs = Click(CType(Field(f, "btnExe"), Button))
        f.Close()
        Assert.Equal({"空白の項目があります。空白を埋めてください。"}, msgs)
        Assert.Empty(Directory.GetFiles(dir))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub
End Class
