' Mutable, serializable point with X, Y, Z and a rotation, shown in a property grid under the
' "Geometrie" category. The values live in protected fields behind properties. X, Y and Rotation
' can be overridden, but Z cannot. The Temp, ErrState and Tag slots are scratch data: they are not
' serialized and are hidden from the grid. Conversion to and from Drawing.PointF keeps only X and
' Y. The equality operators compare X, Y and Z and ignore rotation.
Namespace TORTERIOGeometrics

    ''' <summary>
    ''' Ein 3D Punkt mit Rotation
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class TORTERIOPoint

        ''' <summary>
        ''' All coordinates and the rotation stay at 0.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal Rotation As Double)

            pX = X
            pY = Y
            pZ = Z
            pRot = Rotation

        End Sub

        ''' <summary>
        ''' Rotation stays 0. The two-argument form below also leaves Z at 0.
        ''' </summary>
        Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)

            pX = X
            pY = Y
            pZ = Z

        End Sub

        Public Sub New(ByVal X As Double, ByVal Y As Double)

            pX = X
            pY = Y

        End Sub

        ''' <summary>
        ''' Protected, so subclasses can read and write the raw value without going through the
        ''' overridable property.
        ''' </summary>
        Protected pX As Double

        <ComponentModel.DisplayName("X"),
         ComponentModel.Category("Geometrie")>
        Public Overridable Property X As Double
            Get
                Return pX
            End Get
            Set(value As Double)
                pX = value
            End Set
        End Property

        Protected pY As Double

        <ComponentModel.DisplayName("Y"),
         ComponentModel.Category("Geometrie")>
        Public Overridable Property Y As Double
            Get
                Return pY
            End Get
            Set(value As Double)
                pY = value
            End Set
        End Property

        Protected pZ As Double

        <ComponentModel.DisplayName("Z"),
         ComponentModel.Category("Geometrie")>
        Public Property Z As Double
            Get
                Return pZ
            End Get
            Set(value As Double)
                pZ = value
            End Set
        End Property

        Protected pRot As Double

        <ComponentModel.DisplayName("Rotation"),
         ComponentModel.Category("Geometrie")>
        Public Overridable Property Rotation As Double
            Get
                Return pRot
            End Get
            Set(value As Double)
                pRot = value
            End Set
        End Property

        ''' <summary>
        ''' NonSerialized fields are skipped by the formatter and come back as their default (0,
        ''' Nothing) after deserialization.
        ''' </summary>
        <NonSerialized()>
        Private pRotateDelta As Double = 0.0

        <NonSerialized()>
        Protected pTempStr As String
        ''' <summary>
        ''' Browsable(False) keeps the property out of a PropertyGrid.
        ''' </summary>
        <ComponentModel.Browsable(False)>
        Public Property TempStr As String
            Get
                Return pTempStr
            End Get
            Set(value As String)
                pTempStr = value
            End Set
        End Property
        <NonSerialized()>
        Protected pTempDbl As Double
        <ComponentModel.Browsable(False)>
        Public Property TempDbl As Double
            Get
                Return pTempDbl
            End Get
            Set(value As Double)
                pTempDbl = value
            End Set
        End Property
        <NonSerialized()>
        Protected pErrState As Byte
        <ComponentModel.Browsable(False)>
        Public Property ErrState As Byte
            Get
                Return pErrState
            End Get
            Set(value As Byte)
                pErrState = value
            End Set
        End Property


        <NonSerialized()>
        Protected pTag As Object
        <ComponentModel.Browsable(False)>
        Public Property Tag As Object
            Get
                Return pTag
            End Get
            Set(value As Object)
                pTag = value
            End Set
        End Property

        ''' <summary>
        ''' Both values are narrowed from Double to Single, and Z and rotation are lost. X comes
        ''' from the field and Y from the property, so an override of Y changes the result but an
        ''' override of X does not.
        ''' </summary>
        Public Function ToPointF() As Drawing.PointF

            Return New Drawing.PointF(pX, Y)

        End Function


        ''' <summary>
        ''' The returned point has Z = 0 and rotation 0.
        ''' </summary>
        Public Shared Function FromPointF(Point As Drawing.PointF) As TORTERIOPoint

            Return New TORTERIOPoint(Point.X, Point.Y, 0)

        End Function

        ''' <summary>
        ''' Uses exact Double comparison, and rotation is not compared. For example, (1, 2, 3) with
        ''' rotation 90 equals (1, 2, 3) with rotation 0.
        ''' </summary>
        Public Shared Operator =(p1 As TORTERIOPoint, p2 As TORTERIOPoint) As Boolean

            Return p1.X = p2.X AndAlso p1.Y = p2.Y AndAlso p1.Z = p2.Z

        End Operator
        ''' <summary>
        ''' Exact negation of = by De Morgan. One differing coordinate makes it True.
        ''' </summary>
        Public Shared Operator <>(p1 As TORTERIOPoint, p2 As TORTERIOPoint) As Boolean

            Return p1.X <> p2.X OrElse p1.Y <> p2.Y OrElse p1.Z <> p2.Z

        End Operator

        ''' <summary>
        ''' Z and rotation are left out. CStr uses the current culture, so 1.5 prints as "1,5" under
        ''' a German culture.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "{ X: " & CStr(X) & " Y: " & CStr(Y) & " }"
        End Function

    End Class

End Namespace
