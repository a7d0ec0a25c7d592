Namespace TORTERIOGeometrics


    ''' <summary>
    ''' Each method changes this vector in place, one component at a time, and returns nothing.
    ''' </summary>
    Public Class TORTERIOVector

        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        Sub Add(ByRef Vector As TORTERIOVector)
            X += Vector.X : Y += Vector.Y : Z += Vector.Z
        End Sub

        Sub Subtract(ByRef Vector As TORTERIOVector)
            X -= Vector.X : Y -= Vector.Y : Z -= Vector.Z
        End Sub

        ''' <summary>
        ''' Each axis is scaled separately, so (2,3,4) times (5,6,7) gives (10,18,28), not a dot or
        ''' cross product.
        ''' </summary>
        Sub Multiply(ByRef Vector As TORTERIOVector)
            X *= Vector.X : Y *= Vector.Y : Z *= Vector.Z
        End Sub

    End Class

End Namespace
