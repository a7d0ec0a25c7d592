' Wraps one video capture device: it reads the friendly name, lists the native media types of the
' first stream as MFDeviceCaps and, on a background thread, captures frames and decodes them into
' bitmaps. The constructor opens the device only to list caps. BeginCapture starts ReadSampleLoop,
' which finds the device again by name, builds a source reader fixed to the chosen cap's media
' type index and raises FrameCaptured per frame. StopCapture aborts that thread, and CleanUp then
' releases the reader, the source and the activation object.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Reflection

Namespace MediaFoundation
Public Class MFDevice
    Private m_Index As Integer
    Private m_Name As String
    Private m_Activate As IMFActivate
    Private m_Caps As List(Of MFDeviceCaps)
    Private m_ReadSampleThread As Thread
    Private m_MediaSource As IMFMediaSource
    Private m_SourceReader As IMFSourceReader
    ''' <summary>
    ''' Set in BeginCapture and read on the capture thread for its media type index, size and
    ''' subtype.
    ''' </summary>
    Private m_CurrentCap As MFDeviceCaps

    Public Event FrameCaptured As EventHandler(Of MFFrameCapturedEventArgs)

    Public ReadOnly Property Caps As List(Of MFDeviceCaps)
        Get
            Return m_Caps
        End Get
    End Property

    Public ReadOnly Property CaptureActive As Boolean
        Get
            ' The field is not cleared when ReadSampleLoop ends by itself, so this stays True
            ' after a capture error until StopCapture runs.
            Return m_ReadSampleThread IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return m_Name
        End Get
    End Property

    Public Sub New(index As Integer, activate As IMFActivate)
        m_Index = index
        m_Name = ""
        m_Activate = activate
        m_Activate.GetAllocatedString(MF.MFAttributesClsid.MF_DEVSOURCE_ATTRIBUTE_FRIENDLY_NAME, m_Name, 0)
        m_Caps = New List(Of MFDeviceCaps)
        EnumDeviceCaps()
    End Sub

    ''' <summary>
    ''' Only stream 0 is examined, and each media type becomes one cap whose MediaTypeIndex is its
    ''' position. Failures are swallowed, so Caps may be partial or empty.
    ''' </summary>
    Private Sub EnumDeviceCaps()
        Dim ppSource As IMFMediaSource = Nothing
        Try
            Dim puStreamFlags As IntPtr = Nothing
            m_Activate.ActivateObject(GetType(IMFMediaSource).GUID, ppSource)

            Dim ppPresentationDescriptor As IMFPresentationDescriptor = Nothing
            ppSource.CreatePresentationDescriptor(ppPresentationDescriptor)

            Dim pfSelected As Boolean
            Dim ppStreamDescriptor As IMFStreamDescriptor = Nothing
            ppPresentationDescriptor.GetStreamDescriptorByIndex(0, pfSelected, ppStreamDescriptor)

            Dim ppMediaTypeHandler As IMFMediaTypeHandler = Nothing
            ppStreamDescriptor.GetMediaTypeHandler(ppMediaTypeHandler)

            Dim pcbMediaTypeCount As Integer = Nothing
            ppMediaTypeHandler.GetMediaTypeCount(pcbMediaTypeCount)
            For i As Integer = 0 To pcbMediaTypeCount - 1
                Dim pType As IMFMediaType = Nothing
                ppMediaTypeHandler.GetMediaTypeByIndex(i, pType)

                Dim mfCap = GetCapFromMediaType(pType, i)
                m_Caps.Add(mfCap)
            Next
        Catch ex As Exception
        Finally
            ' Frees the camera again, as CleanUp does; the capture activates it anew.
            SafeRelease(ppSource)
            m_Activate.ShutdownObject()
        End Try
    End Sub
    ''' <summary>
    ''' The packed frame size is split by DecodeFrameSize and the subtype GUID is named by
    ''' SubTypeToString; the media type object itself is kept in the cap.
    ''' </summary>
    Private Function GetCapFromMediaType(ByVal tMediaType As IMFMediaType, ByVal idx As Integer) As Object
        Dim frameSize As Long = Nothing
        tMediaType.GetUINT64(MFAttributesClsid.MF_MT_FRAME_SIZE, frameSize)

        Dim interlaceMode As Integer = Nothing
        tMediaType.GetUINT32(MFAttributesClsid.MF_MT_INTERLACE_MODE, interlaceMode)

        Dim majortype As Guid = Nothing
        tMediaType.GetGUID(MFAttributesClsid.MF_MT_MAJOR_TYPE, majortype)

        Dim subtype As Guid = Nothing
        tMediaType.GetGUID(MFAttributesClsid.MF_MT_SUBTYPE, subtype)
        Dim subtypeName As String = SubTypeToString(subtype)

        Dim res = DecodeFrameSize(frameSize)
        Dim newCap As New MFDeviceCaps
        newCap.MediaTypeIndex = idx
        newCap.ResWidth = res(0)
        newCap.ResHeight = res(1)
        newCap.Interlace = interlaceMode
        newCap.VideoFormatGuid = subtype
        newCap.VideoFormatName = subtypeName
        newCap.MediaType = tMediaType
        Return newCap
    End Function
    ''' <summary>
    ''' Builds a fresh media type that holds only the frame size, interlace mode, major type and
    ''' subtype of refType; no other attribute is carried over.
    ''' </summary>
    Private Function CopyMediaType(ByVal refType As IMFMediaType) As IMFMediaType
        Dim frameSize As Long = Nothing
        refType.GetUINT64(MFAttributesClsid.MF_MT_FRAME_SIZE, frameSize)

        Dim interlaceMode As Integer = Nothing
        refType.GetUINT32(MFAttributesClsid.MF_MT_INTERLACE_MODE, interlaceMode)

        Dim majortype As Guid = Nothing
        refType.GetGUID(MFAttributesClsid.MF_MT_MAJOR_TYPE, majortype)

        Dim subtype As Guid = Nothing
        refType.GetGUID(MFAttributesClsid.MF_MT_SUBTYPE, subtype)

        Dim pReturnType As IMFMediaType = Nothing
        MFCreateMediaType(pReturnType)
        pReturnType.SetUINT64(MFAttributesClsid.MF_MT_FRAME_SIZE, frameSize)
        pReturnType.SetUINT32(MFAttributesClsid.MF_MT_INTERLACE_MODE, interlaceMode)
        pReturnType.SetGUID(MFAttributesClsid.MF_MT_MAJOR_TYPE, majortype)
        pReturnType.SetGUID(MFAttributesClsid.MF_MT_SUBTYPE, subtype)
        Return pReturnType
    End Function
    ''' <summary>
    ''' Width sits in the upper 32 bits and height in the lower 32, so for (1280 &lt;&lt; 32) Or 720
    ''' this returns {1280, 720}.
    ''' </summary>
    Private Function DecodeFrameSize(ByVal frameSize As Long) As Integer()
        Dim width As Integer = (frameSize And &HFFFFFFFF00000000) >> 32
        Dim height As Integer = frameSize And &HFFFFFFFFL
        Return New Integer() {width, height}
    End Function
    ''' <summary>
    ''' Returns the name of the first public MFMediaType field whose value equals id, or an empty
    ''' string when none match; each field must hold a Guid, or the CType throws.
    ''' </summary>
    Private Function SubTypeToString(id As Guid) As String
        Dim fields() As FieldInfo = GetType(MFMediaType).GetFields()
        For Each f As FieldInfo In fields
            Dim value As Object = f.GetValue(Nothing)
            If id = CType(value, Guid) Then
                Return f.Name
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Prefers RGB24, then MJPG, then YUY2, the subtypes ReadAndDecodeSample can decode, and takes
    ''' the largest MegaPixel within the first of these formats present. The first query keeps RGB24
    ''' caps of any size. Order By is stable, so ties keep the lower media type index. Returns
    ''' Nothing when no cap matches.
    ''' </summary>
    Public Function GetPreferedCap() As MFDeviceCaps
        Dim res1280x720 = From cap In m_Caps
                 Where cap.VideoFormatGuid = MFMediaType.RGB24
                 Order By cap.MegaPixel Descending
        Dim resBest = From cap In m_Caps
                 Where cap.VideoFormatGuid = MFMediaType.MJPG
                 Order By cap.MegaPixel Descending
        Dim resHighFps = From cap In m_Caps
                 Where cap.VideoFormatGuid = MFMediaType.YUY2
                 Order By cap.MegaPixel Descending

        If res1280x720 IsNot Nothing AndAlso res1280x720.Count > 0 Then
            Return res1280x720(0)
        Else
            If resBest IsNot Nothing AndAlso resBest.Count > 0 Then
                Return resBest(0)
            Else
                If resHighFps IsNot Nothing AndAlso resHighFps.Count > 0 Then
                    Return resHighFps(0)
                Else
                    Return Nothing
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' A device without such a cap makes the overload throw NotSupportedException, unless a capture
    ''' is already running.
    ''' </summary>
    Public Sub BeginCapture()
        Dim cap As MFDeviceCaps = GetPreferedCap()
        BeginCapture(cap)
    End Sub
    Public Sub BeginCapture(cap As MFDeviceCaps)
        ' A call is ignored while a capture thread exists, even for a different cap. The reader is
        ' created on the new thread, so device errors arrive through FrameCaptured and not from
        ' this call.
        If m_ReadSampleThread IsNot Nothing Then
            Return
        End If
        If cap IsNot Nothing Then
            m_CurrentCap = cap
            m_ReadSampleThread = New System.Threading.Thread(AddressOf ReadSampleLoop)
            m_ReadSampleThread.Start()
        Else
            Throw New NotSupportedException("Videoformat wird nicht unterstützt!")
        End If
    End Sub
    Public Sub StopCapture()
        If m_ReadSampleThread IsNot Nothing Then
            ' Abort ends ReadSampleLoop through its empty ThreadAbortException handler, and Join
            ' waits for that before CleanUp releases the objects the loop used.
            m_ReadSampleThread.Abort()
            m_ReadSampleThread.Join()
            m_ReadSampleThread = Nothing
            CleanUp()
        End If
    End Sub
    ''' <summary>
    ''' Releases the reader before the source it reads from, and the source before its activation
    ''' object. Each field is checked and cleared, so a second call does nothing.
    ''' </summary>
    Private Sub CleanUp()
        If m_SourceReader IsNot Nothing Then
            SafeRelease(m_SourceReader)
            m_SourceReader = Nothing
        End If

        If m_MediaSource IsNot Nothing Then
            SafeRelease(m_MediaSource)
            m_MediaSource = Nothing
        End If

        If m_Activate IsNot Nothing Then
            m_Activate.ShutdownObject()
            SafeRelease(m_Activate)
            m_Activate = Nothing
        End If
    End Sub
    Private Sub CreateSourceReader()
        ' Enumerates all devices again, which also reopens each one to list its caps. It keeps the
        ' activate whose friendly name matches (the last one if names repeat) and releases the
        ' rest, since CleanUp had cleared m_Activate.
        Dim enumerator As New MFVideoCapture
        For i As Integer = 0 To enumerator.Devices.Count - 1
            If enumerator.Devices(i).m_Name = m_Name Then
                m_Activate = enumerator.Devices(i).m_Activate
            Else
                SafeRelease(enumerator.Devices(i).m_Activate)
            End If
        Next

        Dim ppMediaSource As IMFMediaSource = Nothing
        m_Activate.ActivateObject(GetType(IMFMediaSource).GUID, ppMediaSource)
        m_MediaSource = ppMediaSource

        Dim pAttributes As IMFAttributes = Nothing
        MFCreateAttributes(pAttributes, 1)
        ' Without converters, frames arrive in the cap's own subtype, which ReadAndDecodeSample
        ' relies on to choose its decoding.
        pAttributes.SetUINT32(MFAttributesClsid.MF_READWRITE_DISABLE_CONVERTERS, 1) 'No conv.

        Dim pSourceReader As IMFSourceReader = Nothing
        MFCreateSourceReaderFromMediaSource(m_MediaSource, pAttributes, pSourceReader)
        m_SourceReader = pSourceReader

        Dim pLastNativeVideoType As IMFMediaType = GetMediaTypeByIndex(m_CurrentCap.MediaTypeIndex)
        ' GetNativeMediaType replaces the looked-up type with the reader's native type at the
        ' enumerated index, which then becomes the current type of stream 0.
        m_SourceReader.GetNativeMediaType(-4, m_CurrentCap.MediaTypeIndex, pLastNativeVideoType)

        Dim hr = m_SourceReader.SetCurrentMediaType(0, CType(0, IntPtr), pLastNativeVideoType)
    End Sub
    ''' <summary>
    ''' Follows the same descriptor chain as EnumDeviceCaps, but on the live m_MediaSource, which
    ''' must already be set.
    ''' </summary>
    Private Function GetMediaTypeByIndex(idx As Integer) As IMFMediaType
        Dim ppPresentationDescriptor As IMFPresentationDescriptor = Nothing
        m_MediaSource.CreatePresentationDescriptor(ppPresentationDescriptor)

        Dim ppStreamDescriptor As IMFStreamDescriptor = Nothing
        Dim pfSelected As Boolean
        ppPresentationDescriptor.GetStreamDescriptorByIndex(0, pfSelected, ppStreamDescriptor)

        Dim ppMediaTypeHandler As IMFMediaTypeHandler = Nothing
        ppStreamDescriptor.GetMediaTypeHandler(ppMediaTypeHandler)

        Dim pcbMediaTypeCount As Integer = 0
        ppMediaTypeHandler.GetMediaTypeCount(pcbMediaTypeCount)

        Dim pType As IMFMediaType = Nothing
        ppMediaTypeHandler.GetMediaTypeByIndex(idx, pType)
        Return pType
    End Function

    ''' <summary>
    ''' Reads samples synchronously until an error flag, an exception or an abort ends it.
    ''' FrameCaptured is raised on this thread, so handlers that touch UI controls must marshal to
    ''' their own thread.
    ''' </summary>
    Private Sub ReadSampleLoop()
        Try
            CreateSourceReader()
            Do
                Dim dwStreamFlags As MF_SOURCE_READER_CONTROL_FLAG = MF_SOURCE_READER_CONTROL_FLAG.None
                Dim pdwStreamIndex As MF_SOURCE_READER_FLAG = Nothing
                Dim pSample As IMFSample = Nothing
                Dim reserved As Int32 = 0
                m_SourceReader.ReadSample(-2,
                                          dwStreamFlags,
                                          reserved,
                                          pdwStreamIndex,
                                          0,
                                          pSample)
                If pdwStreamIndex <> 0 Then
                    Debug.Print("")
                    ' Leaving on the error flag keeps the reader and source alive until
                    ' StopCapture calls CleanUp.
                    If pdwStreamIndex = MF_SOURCE_READER_FLAG.Error Then
                        Exit Do
                    End If
                End If

                If pSample IsNot Nothing Then
                    Dim e = ReadAndDecodeSample(pSample)
                    ' Flushing drops samples queued while this frame was decoded, so the next read
                    ' returns a newer frame. With the 200 ms pause, that gives at most about five
                    ' frames per second.
                    m_SourceReader.Flush(-2)
                    SafeRelease(pSample)
                    RaiseEvent FrameCaptured(Me, e)
                    System.Threading.Thread.Sleep(200)
                Else
                    System.Threading.Thread.Sleep(500)
                End If
            Loop
        Catch ex As ThreadAbortException
        Catch ex As Exception
            ' Releases the device and reports the exception with Image left Nothing; the loop does
            ' not restart.
            CleanUp()
            RaiseEvent FrameCaptured(Me, New MFFrameCapturedEventArgs(ex))
        End Try
    End Sub

    ''' <summary>
    ''' The buffer is copied to a managed array so it can be unlocked and released before decoding.
    ''' Decoding follows m_CurrentCap's subtype, and any other subtype leaves Image Nothing.
    ''' </summary>
    Private Function ReadAndDecodeSample(sample As IMFSample) As MFFrameCapturedEventArgs
        Dim pMediaBuffer As IMFMediaBuffer = Nothing
        sample.GetBufferByIndex(0, pMediaBuffer)

        Dim buffer As IntPtr
        Dim currentLength As Integer = 0
        Dim maxLength As Integer = 0
        pMediaBuffer.Lock(buffer, currentLength, maxLength)

        Dim bytes As Byte() = New Byte(maxLength - 1) {}
        Marshal.Copy(buffer, bytes, 0, maxLength)

        pMediaBuffer.Unlock()
        SafeRelease(pMediaBuffer)
        Dim image As Drawing.Bitmap = Nothing
        If m_CurrentCap.VideoFormatGuid = MFMediaType.RGB24 Then
            Dim bit As New Drawing.Bitmap(m_CurrentCap.ResWidth, m_CurrentCap.ResHeight, Imaging.PixelFormat.Format24bppRgb)
            Dim bmData As Imaging.BitmapData = bit.LockBits(New Drawing.Rectangle(0, 0, bit.Width, bit.Height), Imaging.ImageLockMode.WriteOnly, bit.PixelFormat)
            ' The straight copy needs a bitmap stride of width * 3, which holds when that is a
            ' multiple of 4, for example 1280 * 3 = 3840. No more than the bitmap holds is copied.
            Marshal.Copy(bytes, 0, bmData.Scan0, Math.Min(bytes.Length, bmData.Stride * bit.Height))
            bit.UnlockBits(bmData)
            ' Rotate180FlipX equals a vertical flip, which reverses the copied row order.
            bit.RotateFlip(RotateFlipType.Rotate180FlipX)
            image = bit
        ElseIf m_CurrentCap.VideoFormatGuid = MFMediaType.MJPG Then
            ' The stream is left open because an Image loaded from a stream needs that stream for
            ' its lifetime.
            Dim ms As New IO.MemoryStream(bytes)
            image = Drawing.Image.FromStream(ms)
        ElseIf m_CurrentCap.VideoFormatGuid = MFMediaType.YUY2 Then
            ' YUY2 uses 2 bytes per pixel and the result uses 3, so 640 x 480 turns 614400 bytes
            ' into 921600 = 640 * 480 * 3. No flip is applied here.
            bytes = ConvertYUV2_RGB24(bytes)
            Dim bit As New Drawing.Bitmap(m_CurrentCap.ResWidth, m_CurrentCap.ResHeight, Imaging.PixelFormat.Format24bppRgb)
            Dim bmData As Imaging.BitmapData = bit.LockBits(New Drawing.Rectangle(0, 0, bit.Width, bit.Height), Imaging.ImageLockMode.WriteOnly, bit.PixelFormat)
            Marshal.Copy(bytes, 0, bmData.Scan0, bytes.Length)
            bit.UnlockBits(bmData)
            image = bit
        End If

        Return New MFFrameCapturedEventArgs(image)
    End Function
    ''' <summary>
    ''' Each group Y0 U Y1 V gives two pixels that share U and V, so 4 input bytes become 6 output
    ''' bytes; an 8-byte buffer yields 12.
    ''' </summary>
    Private Function ConvertYUV2_RGB24(buffer As Byte()) As Byte()

        Dim retBuffer As Byte() = New Byte(((buffer.Length / 2) * 3 - 1)) {}
        Dim i = 0
        For ind = 0 To buffer.Length - 1 Step 4
            Dim y1 As Byte = buffer(ind)
            Dim u As Byte = buffer((ind + 1))
            Dim y2 As Byte = buffer((ind + 2))
            Dim v As Byte = buffer((ind + 3))

            Dim rgbBytes = PixelYUV2RGB(y1, u, v)
            retBuffer(i) = rgbBytes(0)
            retBuffer((i + 1)) = rgbBytes(1)
            retBuffer((i + 2)) = rgbBytes(2)

            rgbBytes = PixelYUV2RGB(y2, u, v)
            retBuffer((i + 3)) = rgbBytes(0)
            retBuffer((i + 4)) = rgbBytes(1)
            retBuffer((i + 5)) = rgbBytes(2)
            i = (i + 6)
        Next
        Return retBuffer
    End Function
    ''' <summary>
    ''' Clamps to 0..255. For example, Y 255 with V 255 gives (298 * 239 + 409 * 127 + 128) &gt;&gt;
    ''' 8 = 481 in index 2, which is stored as 255.
    ''' </summary>
    Private Function asByte(value As Integer) As Byte
        If (value > 255) Then
            Return 255
        ElseIf (value < 0) Then
            Return 0
        Else
            Return CType(value, Byte)
        End If
    End Function
    ''' <summary>
    ''' The weights are fixed-point values scaled by 256; 128 is added for rounding, then &gt;&gt; 8
    ''' scales back. Y 16 with U and V at 128 gives 0 in each channel, and Y 235 gives 255. Index 2
    ''' takes the V term and index 0 the U term, matching the blue, green, red byte order of
    ''' Format24bppRgb.
    ''' </summary>
    Private Function PixelYUV2RGB(y As Byte, u As Byte, v As Byte) As Byte()
        Dim c As Integer = (y - 16)
        Dim d As Integer = (u - 128)
        Dim e As Integer = (v - 128)

        Dim rgb(2) As Byte
        rgb(2) = asByte(((298 * c) _
                            + (409 * e) _
                            + 128) >> 8)
        rgb(1) = asByte(((298 * c) _
                            - (100 * d) _
                            - (208 * e) _
                            + 128) >> 8)
        rgb(0) = asByte(((298 * c) _
                            + (516 * d) _
                            + 128) >> 8)
        Return rgb
    End Function
    Public Overrides Function ToString() As String
        Return m_Name
    End Function
End Class

End Namespace
