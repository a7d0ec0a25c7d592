Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting.Messaging
Imports TORTERIO.MediaFoundation

''' <summary>
''' The managed part of the camera: a sample from the source reader turned into a bitmap, the frame
''' size attribute decoded and the preferred format chosen. Media Foundation itself is Windows-only.
''' </summary>
Public Class CameraTests
    ''' <summary>A sample of one buffer, handed over as the source reader hands it (IMFSample / IMFMediaBuffer).</summary>
    Private Class Sample
        Inherits Runtime.Remoting.Proxies.RealProxy
        ''' <summary>
        ''' These bytes are handed out as the buffer's content, and the same array backs the buffer
        ''' returned by GetBufferByIndex.
        ''' </summary>
        Private ReadOnly m_Bytes As Byte()
        ''' <summary>
        ''' The pin is held from Lock to Unlock, so the address passed out stays valid while the
        ''' code under test reads through it.
        ''' </summary>
        Private m_Pin As GCHandle

        Public Sub New(type As Type, bytes As Byte())
            MyBase.New(type)
            m_Bytes = bytes
        End Sub

        Public Overrides Function Invoke(msg As IMessage) As IMessage
            ' Every interface call on the proxy ends here. The method name chooses the reply, and
            ' out arguments are written into args, which ReturnMessage passes back to the caller.
            Dim called = CType(msg, IMethodCallMessage)
            Dim args = called.Args.ToArray()
            Select Case called.MethodName
                Case "GetBufferByIndex"
                    args(1) = New Sample(GetType(IMFMediaBuffer), m_Bytes).GetTransparentProxy()
                Case "Lock"
                    m_Pin = GCHandle.Alloc(m_Bytes, GCHandleType.Pinned)
                    ' Lock returns the pinned address, then the maximum and current length, both
                    ' the full array length.
                    args(0) = m_Pin.AddrOfPinnedObject()
                    args(1) = m_Bytes.Length
                    args(2) = m_Bytes.Length
                Case "Unlock"
                    m_Pin.Free()
            End Select
            ' Methods not named above return Nothing and leave their arguments unchanged.
            Return New ReturnMessage(Nothing, args, args.Length, called.LogicalCallContext, called)
        End Function
    End Class

    Private Shared Function Device(ParamArray caps As MFDeviceCaps()) As MFDevice
        ' The device is created without running its constructor, so no camera is opened, and only
        ' its caps list is set by reflection.
        Dim dev = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(MFDevice)), MFDevice)
        GetType(MFDevice).GetField("m_Caps", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(dev, caps.ToList())
        Return dev
    End Function

    Private Shared Function Decode(format As Guid, width As Integer, height As Integer, bytes As Byte()) As Bitmap
        Dim dev = Device()
        Dim cap As New MFDeviceCaps With {.VideoFormatGuid = format, .ResWidth = width, .ResHeight = height}
        ' ReadAndDecodeSample uses the format and size of the current cap to interpret the bytes.
        GetType(MFDevice).GetField("m_CurrentCap", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(dev, cap)
        Dim sample = New Sample(GetType(MF.IMFSample), bytes).GetTransparentProxy()
        Dim e = CType(GetType(MFDevice).GetMethod("ReadAndDecodeSample", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dev, {sample}), MFFrameCapturedEventArgs)
        Return CType(e.Image, Bitmap)
    End Function

    Private Shared Function Rgb(image As Bitmap, x As Integer, y As Integer) As (Integer, Integer, Integer)
        Dim c = image.GetPixel(x, y)
        Return (c.R, c.G, c.B)
    End Function

    <Fact>
    Public Sub Yuy2AndRgb24SamplesBecomeTheRightBitmaps()
        ' Y1 U Y2 V: white and black share U/V 128; then two red pixels (BT.601 Y 81, U 90, V 240).
        Dim yuy2 = Decode(MF.MFMediaType.YUY2, 4, 1, New Byte() {235, 128, 16, 128, 81, 90, 81, 240})
        ' Each YUY2 quad yields two pixels that share U and V. Y 235 with neutral chroma is white
        ' and Y 16 is black, and the second quad's U 90, V 240 make both its pixels red.
        Assert.Equal((255, 255, 255), Rgb(yuy2, 0, 0))
        Assert.Equal((0, 0, 0), Rgb(yuy2, 1, 0))
        Assert.Equal((255, 0, 0), Rgb(yuy2, 2, 0))
        Assert.Equal((255, 0, 0), Rgb(yuy2, 3, 0))

        ' RGB24 comes bottom-up in B G R order: the first row (blue) is the picture's bottom row.
        Dim blue = {255, 0, 0}, green = {0, 255, 0}
        ' Four blue pixels, then four green ones, three bytes each: {255, 0, 0} in B G R order is
        ' blue.
        Dim bytes = Enumerable.Repeat(blue, 4).Concat(Enumerable.Repeat(green, 4)).SelectMany(Function(p) p).Select(Function(b) CByte(b)).ToArray()
        Dim rgb24 = Decode(MF.MFMediaType.RGB24, 4, 2, bytes)
        Assert.Equal((0, 255, 0), Rgb(rgb24, 3, 0))
        Assert.Equal((0, 0, 255), Rgb(rgb24, 0, 1))
    End Sub

    <Fact>
    Public Sub TakenPhotoStaysReleasesLaterFramesAndIsConfirmedWithoutADevice()
        Using camera As New Multimedia.Camera.Camera
            ' invoke calls private handlers by name, so the camera form is driven without a
            ' device.
            Dim invoke = Sub(name As String, args As Object()) GetType(Multimedia.Camera.Camera).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(camera, args)
            Dim confirmed = False
            AddHandler camera.OnOk, Sub(s, e) confirmed = True
            ' A frame arriving before the photo is taken becomes the current Photo.
            invoke("FrameCapturedSync", {Nothing, New MFFrameCapturedEventArgs(New Bitmap(4, 2))})
            Dim photo = camera.Photo
            ' After the photo button is pressed, later frames no longer replace Photo and are
            ' disposed, which is why reading late.Width throws ArgumentException.
            invoke("cmdTakePhoto_Click", {Nothing, EventArgs.Empty})
            Dim late As New Bitmap(4, 2)
            invoke("FrameCapturedSync", {Nothing, New MFFrameCapturedEventArgs(late)})
            Assert.Same(photo, camera.Photo)
            Assert.Throws(Of ArgumentException)(Function() late.Width)
            ' OK raises OnOk even though no device was ever opened.
            invoke("cmdOK_Click", {Nothing, EventArgs.Empty})
            Assert.True(confirmed)
        End Using
    End Sub

    <Fact>
    Public Sub FrameSizeDecodesAndThePreferredFormatIsTheLargestOfTheFirstFormatPresent()
        ' The packed value holds the width in the high 32 bits and the height in the low ones:
        ' 0x500 is 1280 and 0x2D0 is 720.
        Dim size = CType(GetType(MFDevice).GetMethod("DecodeFrameSize", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Device(), {&H500000002D0L}), Integer())
        Assert.Equal({1280, 720}, size)

        Dim small As New MFDeviceCaps With {.VideoFormatGuid = MF.MFMediaType.MJPG, .ResWidth = 640, .ResHeight = 480, .VideoFormatName = "MJPG"}
        Dim large As New MFDeviceCaps With {.VideoFormatGuid = MF.MFMediaType.MJPG, .ResWidth = 1280, .ResHeight = 720, .VideoFormatName = "MJPG", .MediaTypeIndex = 2}
        Dim yuy2 As New MFDeviceCaps With {.VideoFormatGuid = MF.MFMediaType.YUY2, .ResWidth = 1920, .ResHeight = 1080}
        ' Although YUY2 comes first and is largest, an MJPG cap is chosen, and the 1280x720 one
        ' rather than the 640x480 one. With only YUY2 present that cap is chosen, and with only
        ' NV12 the result is Nothing.
        Assert.Same(large, Device(yuy2, small, large).GetPreferedCap())
        Assert.Same(yuy2, Device(yuy2).GetPreferedCap())
        Assert.Null(Device(New MFDeviceCaps With {.VideoFormatGuid = MF.MFMediaType.NV12}).GetPreferedCap())
        ' ToString gives a number, the format name and the media type index in parentheses. The
        ' Replace makes the decimal separator a point whatever the culture.
        Assert.Equal("0.9, MJPG (2)", large.ToString().Replace(",9", ".9"))
    End Sub
End Class
