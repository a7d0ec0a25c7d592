' Stand-in for the members of Gma.QrCodeNet.Encoding that TORTERIO's QRCode.GetQRCode calls.
' The code itself is computed by the QRCoder package; this only hands its module matrix on and draws it.
Imports QRCoder

Namespace Gma.QrCodeNet.Encoding

    Public Enum ErrorCorrectionLevel
        L
        M
        Q
        H
    End Enum

    ''' <summary>The modules of a QR code without quiet zone; True is a dark module.</summary>
    Public Class BitMatrix
        Private ReadOnly m_Modules As Boolean(,)

        Public Sub New(modules As Boolean(,))
            m_Modules = modules
        End Sub

        Public ReadOnly Property Width As Integer
            Get
                Return m_Modules.GetLength(0)
            End Get
        End Property

        Default Public ReadOnly Property Item(x As Integer, y As Integer) As Boolean
            Get
                Return m_Modules(x, y)
            End Get
        End Property
    End Class

    Public Class QrCode
        Public Property Matrix As BitMatrix
    End Class

    Public Class QrEncoder
        Private ReadOnly m_Level As ErrorCorrectionLevel

        Public Sub New(level As ErrorCorrectionLevel)
            m_Level = level
        End Sub

        ''' <summary>
        ''' The code comes from QRCoder's generator, not from the library's own encoder, with the
        ''' level passed on by its position (L, M, Q, H). QRCoder's module matrix also holds a quiet
        ''' zone, so the loop keeps only the centred square of 21 + 4 × (version − 1) modules that
        ''' this BitMatrix holds. For example, version 2 gives 25 modules per side.
        ''' </summary>
        Public Function Encode(content As String) As QrCode
            Using generator As New QRCodeGenerator()
                Dim data As QRCodeData = generator.CreateQrCode(content, CType(CInt(m_Level), QRCodeGenerator.ECCLevel))
                Dim size As Integer = 21 + 4 * (data.Version - 1)
                Dim quiet As Integer = (data.ModuleMatrix.Count - size) \ 2
                Dim modules(size - 1, size - 1) As Boolean
                For y As Integer = 0 To size - 1
                    For x As Integer = 0 To size - 1
                        modules(x, y) = data.ModuleMatrix(y + quiet)(x + quiet)
                    Next
                Next
                Return New QrCode With {.Matrix = New BitMatrix(modules)}
            End Using
        End Function
    End Class

End Namespace

Namespace Gma.QrCodeNet.Encoding.Windows.Render

    Public Enum QuietZoneModules
        Zero = 0
        Two = 2
        Four = 4
    End Enum

    Public Structure DrawingSize
        Public Property ModuleSize As Integer
        Public Property CodeWidth As Integer
    End Structure

    Public Class FixedModuleSize
        Public ReadOnly Property ModuleSize As Integer
        Public ReadOnly Property QuietZoneModules As QuietZoneModules

        Public Sub New(moduleSize As Integer, quietZone As QuietZoneModules)
            Me.ModuleSize = moduleSize
            Me.QuietZoneModules = quietZone
        End Sub

        ''' <summary>Pixel width of a code of matrixWidth modules with its quiet zone on both sides.</summary>
        Public Function GetSize(matrixWidth As Integer) As DrawingSize
            Return New DrawingSize With {.ModuleSize = ModuleSize, .CodeWidth = (matrixWidth + 2 * CInt(QuietZoneModules)) * ModuleSize}
        End Function
    End Class

    Public Class GraphicsRenderer
        Private ReadOnly m_Dark As Brush
        Private ReadOnly m_Light As Brush

        Public ReadOnly Property SizeCalculator As FixedModuleSize

        Public Sub New(sizeCalculator As FixedModuleSize, darkBrush As Brush, lightBrush As Brush)
            Me.SizeCalculator = sizeCalculator
            m_Dark = darkBrush
            m_Light = lightBrush
        End Sub

        Public Sub Draw(g As Graphics, matrix As BitMatrix, offset As Point)
            Dim size As DrawingSize = SizeCalculator.GetSize(matrix.Width)
            Dim quiet As Integer = CInt(SizeCalculator.QuietZoneModules)
            g.FillRectangle(m_Light, offset.X, offset.Y, size.CodeWidth, size.CodeWidth)
            For y As Integer = 0 To matrix.Width - 1
                For x As Integer = 0 To matrix.Width - 1
                    If matrix(x, y) Then
                        g.FillRectangle(m_Dark, offset.X + (x + quiet) * size.ModuleSize, offset.Y + (y + quiet) * size.ModuleSize, size.ModuleSize, size.ModuleSize)
                    End If
                Next
            Next
        End Sub
    End Class

End Namespace
