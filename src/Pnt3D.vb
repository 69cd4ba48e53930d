''' <summary>A point in space.</summary>
Public Class Pnt3D
    Public X As Double
    Public Y As Double
    Public Z As Double

    ''' <summary>Takes X and Y from a point of a Line.</summary>
    Public WriteOnly Property Pt() As Pnt3D
        Set(ByVal value As Pnt3D)
            X = value.X
            Y = value.Y
        End Set
    End Property
End Class
