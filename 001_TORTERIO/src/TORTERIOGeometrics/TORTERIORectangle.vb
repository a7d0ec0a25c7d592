' Axis-aligned rectangle held as two point references: lower-left and upper-right. The edge
' properties read and write the X and Y of those points directly, and Width and Heigth are their
' differences. The constructors and the Location setters store the given points, not copies, so
' changing such a point elsewhere moves the rectangle. Both array methods build fresh points from
' the current edges, running from lower-left to lower-right, upper-right and upper-left.
Namespace TORTERIOGeometrics

    <Serializable()>
    Public Class TORTERIORectangle

        ''' <summary>
        ''' Lower-left corner: Left is its X and Bottom is its Y.
        ''' </summary>
        Private pLL As TORTERIOPoint

        Public Property Left As Double
            Get

                Return pLL.X

            End Get
            Set(value As Double)

                pLL.X = value

            End Set
        End Property

        Public Property Bottom As Double
            Get

                Return pLL.Y

            End Get
            Set(value As Double)

                pLL.Y = value

            End Set
        End Property

        ''' <summary>
        ''' Upper-right corner: Right is its X and Top is its Y.
        ''' </summary>
        Private pUR As TORTERIOPoint

        Public Property Right As Double
            Get

                Return pUR.X

            End Get
            Set(value As Double)

                pUR.X = value

            End Set
        End Property

        Public Property Top As Double
            Get

                Return pUR.Y

            End Get
            Set(value As Double)

                pUR.Y = value

            End Set
        End Property


        ''' <summary>
        ''' Returns the stored point itself. Setting Location.X = 0 therefore moves Left but not
        ''' Right, and Width changes with it.
        ''' </summary>
        Public Property Location As TORTERIOPoint
            Get

                Return pLL

            End Get
            Set(value As TORTERIOPoint)

                pLL = value

            End Set
        End Property

        Public Property LocationTop As TORTERIOPoint
            Get

                Return pUR

            End Get
            Set(value As TORTERIOPoint)

                pUR = value

            End Set
        End Property


        ''' <summary>
        ''' Example: Left 2 and Right 5 give 3. Nothing orders the corners, so Right &lt; Left
        ''' yields a negative width.
        ''' </summary>
        Public ReadOnly Property Width As Double
            Get

                Return Me.pUR.X - Me.pLL.X

            End Get
        End Property

        Public ReadOnly Property Heigth As Double
            Get

                Return Me.pUR.Y - Me.pLL.Y

            End Get
        End Property

        ''' <summary>
        ''' Both corners stay Nothing here, so Location and LocationTop must be assigned before any
        ''' edge, size or array member is used.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Values are taken as given: x1 becomes Left even when it is larger than x2.
        ''' </summary>
        Public Sub New(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)

            pLL = New TORTERIOPoint()
            pUR = New TORTERIOPoint()

            pLL.X = x1
            pLL.Y = y1
            pUR.X = x2
            pUR.Y = y2

        End Sub

        Public Sub New(ByVal p1 As TORTERIOPoint, ByVal p2 As TORTERIOPoint)

            pLL = p1
            pUR = p2

        End Sub

        ''' <summary>
        ''' p1 is kept by reference and the far corner is a new point. For example, p1 = (1, 1) with
        ''' width 4 and height 2 gives an upper-right corner of (5, 3) with Z = 0.
        ''' </summary>
        Public Sub New(ByVal p1 As TORTERIOPoint, ByVal width As Double, ByVal height As Double)

            pLL = p1
            pUR = New TORTERIOPoint(p1.X + width, p1.Y + height)

        End Sub

        ''' <summary>
        ''' Four two-point segments. Each ends where the next starts, and the last returns to
        ''' lower-left, closing the outline.
        ''' </summary>
        Public Function ToLineArray() As TORTERIOPoint()()

            Dim fArray(3)() As TORTERIOPoint

            fArray(0) = {New TORTERIOPoint(Left, Bottom), New TORTERIOPoint(Right, Bottom)}
            fArray(1) = {New TORTERIOPoint(Right, Bottom), New TORTERIOPoint(Right, Top)}
            fArray(2) = {New TORTERIOPoint(Right, Top), New TORTERIOPoint(Left, Top)}
            fArray(3) = {New TORTERIOPoint(Left, Top), New TORTERIOPoint(Left, Bottom)}

            Return fArray

        End Function

        ''' <summary>
        ''' The corners are new points with Z = 0, so changing them does not affect the rectangle.
        ''' </summary>
        Public Function ToPointArray() As TORTERIOPoint()

            Dim fArray(3) As TORTERIOPoint

            fArray(0) = New TORTERIOPoint(Left, Bottom)
            fArray(1) = New TORTERIOPoint(Right, Bottom)
            fArray(2) = New TORTERIOPoint(Right, Top)
            fArray(3) = New TORTERIOPoint(Left, Top)

            Return fArray

        End Function

    End Class

End Namespace
