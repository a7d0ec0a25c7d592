Namespace TORTERIOGeometrics


    Public Class TORTERIOVector

        Sub Add(ByRef Vector As TORTERIOVector)

        End Sub

        Sub Subtract(ByRef Vector As TORTERIOVector)

        End Sub

        Sub Multiply(ByRef Vector As TORTERIOVector)

        End Sub

    End Class

End Namespace
