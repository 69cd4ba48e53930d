' Stand-in for the licence library Mentori_UserMath.dll, which ships apart from the program and
' can't be had here. It holds only the members that UserRightCheck calls, and it always refuses:
' Ask gives no answer, so no Reply ever matches and UserCheckRight returns False.
Public Class RightUser

    ''' <summary>No licence is installed, so no request gets an answer.</summary>
    Public Function Ask(ByVal request As String) As String
        Return String.Empty
    End Function

    ''' <summary>No licence names a program.</summary>
    Public Function PrName(ByVal question As String) As String
        Return String.Empty
    End Function

    Public ReadOnly Property CustomerName() As String
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property MachineName() As String
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>No licence names a computer, so both codes come back empty.</summary>
    Public Sub User(ByVal question As String, ByRef code1 As String, ByRef code2 As String)
        code1 = String.Empty
        code2 = String.Empty
    End Sub
End Class
