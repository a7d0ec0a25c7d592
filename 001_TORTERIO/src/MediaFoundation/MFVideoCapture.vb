
' Lists the system's video capture devices as soon as it is constructed. A filter attribute
' restricts enumeration to video capture sources, and each activation object is wrapped in an
' MFDevice.
Namespace MediaFoundation
Public Class MFVideoCapture
    Private m_Devices As List(Of MFDevice)
    Public ReadOnly Property Devices As List(Of MFDevice)
        Get
            Return m_Devices
        End Get
    End Property
    Public Sub New()
        EnumerateDevices()
    End Sub

    Private Sub EnumerateDevices()
        Dim pAttributes As IMFAttributes = Nothing
        MFCreateAttributes(pAttributes, 1)
        pAttributes.SetGUID(MFAttributesClsid.MF_DEVSOURCE_ATTRIBUTE_SOURCE_TYPE, CLSID.MF_DEVSOURCE_ATTRIBUTE_SOURCE_TYPE_VIDCAP_GUID)
        Dim pVideoCaptureDevices As IMFActivate() = Nothing
        Dim ppDeviceCount As Integer
        MFEnumDeviceSources(pAttributes, pVideoCaptureDevices, ppDeviceCount)
        m_Devices = New List(Of MFDevice)
        ' Each MFDevice constructor opens its device to read its caps, so construction takes
        ' longer with more cameras.
        For i As Integer = 0 To pVideoCaptureDevices.Length - 1
            m_Devices.Add(New MFDevice(i, pVideoCaptureDevices(i)))
        Next
    End Sub
End Class

End Namespace
