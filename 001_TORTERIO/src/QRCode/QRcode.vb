' Encodes a string as a QR code with the highest error-correction level. It then draws it black on
' white at five pixels per module into a square bitmap, and can scale the result down.
Imports Gma.QrCodeNet.Encoding
Imports Gma.QrCodeNet.Encoding.Windows.Render
Imports System.Drawing

Namespace QRCode
Public Class QRCode
    Public Shared Function GetQRCode(code As String, Optional maxsize As Double = -1, Optional border As BorderSize = BorderSize.Two) As Image
        Try
            'Barcode berechnen
            Dim qrEncoder As New QrEncoder(ErrorCorrectionLevel.H)
            Dim qrCodeData As Gma.QrCodeNet.Encoding.QrCode = qrEncoder.Encode(code)

            'Grösse berechnen
            Dim moduleSize As Integer = 5
            Dim renderer As New GraphicsRenderer(New FixedModuleSize(moduleSize, border), Brushes.Black, Brushes.White)
            Dim size As DrawingSize = renderer.SizeCalculator.GetSize(qrCodeData.Matrix.Width)

            'Zeichnen
            Dim ausgabebild As New Bitmap(size.CodeWidth, size.CodeWidth)

            Using g As Graphics = Graphics.FromImage(ausgabebild)
                renderer.Draw(g, qrCodeData.Matrix, Point.Empty)
            End Using

            'Grössse ändern
            If maxsize >= 0 AndAlso maxsize <= size.CodeWidth Then
                Using ausgabebild
                    Return New Bitmap(ausgabebild, New Size(CInt(maxsize), CInt(maxsize)))
                End Using
            Else
                Return ausgabebild
            End If


        Catch ex As Exception
        End Try
        ' Any exception from encoding or drawing is swallowed, so callers must handle Nothing.
        Return Nothing

    End Function

    ''' <summary>
    ''' The enum value is passed directly to FixedModuleSize as the border width in modules.
    ''' </summary>
    Enum BorderSize
        Zero = 0
        Two = 2
        Four = 4
    End Enum


End Class

End Namespace
