''' <summary>
''' A direction in the XY plane.
''' </summary>
Public Class Pnt
    Public X As Double
    Public Y As Double

    ''' <summary>
    ''' The unit vector of the same direction.
    ''' </summary>
    Public Function Init() As Pnt
        Dim l As Double = Math.Sqrt(X * X + Y * Y)
        Dim r As New Pnt
        r.X = X / l
        r.Y = Y / l
        Return r
    End Function

    Public Shared Operator *(ByVal k As Double, ByVal p As Pnt) As Pnt
        Dim r As New Pnt
        r.X = k * p.X
        r.Y = k * p.Y
        Return r
    End Operator

    ''' <summary>
    ''' The cross product a.X * b.Y - a.Y * b.X: for two unit vectors the sine of the turn.
    ''' </summary>
    Public Shared Operator /(ByVal a As Pnt, ByVal b As Pnt) As Double
        Return a.X * b.Y - a.Y * b.X
    End Operator
End Class
