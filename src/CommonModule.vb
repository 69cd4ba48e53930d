''' <summary>
''' The values that FormMain and the calculators share: the language, the program's folder, the
''' open-window flags, Parameter.ini's six settings and the values of the last validated input.
''' </summary>
Module CommonModule
    Public English As Boolean
    Public LangButton As Boolean
    Public Curdr As String

    ' True while the calculator of that name is open.
    Public CRadiusFlag As Boolean
    Public CBallFlag As Boolean
    Public CRBallFlag As Boolean
    Public CRBallLFlag As Boolean
    Public RadiusFlag As Boolean
    Public BallFlag As Boolean
    Public RBallFlag As Boolean
    Public RBallLFlag As Boolean

    ' Parameter.ini, line by line: the editor command, the rapid rates of X, Y and Z in mm/min,
    ' and the factors that correct the G00 and the G01 time.
    Public UseEditor As String
    Public FastX As String
    Public FastY As String
    Public FastZ As String
    Public G00Hosei As String
    Public G01Hosei As String

    Public AngD As Double
    Public AngR As Double
    Public TanG As Double
    Public SinG As Double
    Public CosG As Double
    Public CutterD As Double
    Public CutR2 As Double
    Public NokosiRyo As Double
    Public Corner As Double
    Public LengX As Double
    Public LengZ As Double
    Public RapidXplus As Double
    Public RapidZ As Double
    Public Feed As Integer
    Public Speed As Integer
    Public StartY As Double
    Public EndY As Double
    Public Xkirikomi As Double
    Public XMaxkiri As Double
    Public Zkirikomi As Double
    Public way As Integer
    Public G92 As Integer

    ' The rounded edge: its radius, the sine and cosine of the angle it turns through, the
    ' distance from the sharp corner to where it starts, and its number of steps.
    Public UpRad As Double
    Public sinL As Double
    Public cosL As Double
    Public DDx As Double
    Public Nnx As Integer

    ' The workpiece that the graph window draws.
    Public Kozai As Box
End Module
