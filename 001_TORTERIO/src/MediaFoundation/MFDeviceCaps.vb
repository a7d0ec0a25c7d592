' Describes one native media type of a capture device: its index in the stream's type list, its
' size, interlace mode and subtype.
Namespace MediaFoundation
Public Class MFDeviceCaps
    Public Property MediaTypeIndex As Integer
    Public Property ResWidth As Integer
    Public Property ResHeight As Integer
    Public Property Interlace As MFVideoInterlaceMode
    Public Property VideoFormatName As String
    Public Property VideoFormatGuid As Guid
    Public Property MediaType As IMFMediaType

    Public ReadOnly Property MegaPixel As Single
        Get
            ' 1280 x 720 = 921600 pixels gives 0.9, and 1920 x 1080 gives 2.1.
            Return Math.Round((ResWidth * ResHeight) / 1000 / 1000, 1)
        End Get
    End Property
    Public Sub New()

    End Sub
    Public Overrides Function ToString() As String
        ' Gives text such as "0.9, YUY2 (3)".
        Return MegaPixel.ToString & ", " & VideoFormatName & " (" & MediaTypeIndex.ToString & ")"
    End Function
End Class
End Namespace
