Imports System.Runtime.InteropServices

Namespace MediaFoundation
''' <summary>
''' Media Foundation (Windows only): the COM interfaces, enums, GUIDs and functions of mfplat.dll,
''' mf.dll and mfreadwrite.dll that MFVideoCapture, MFDevice and Camera use. Each interface lists
''' the methods of its base interfaces first, in vtable order.
''' </summary>
Public Module MF

    ''' <summary>Key/value store that most MF objects carry.</summary>
    <ComImport, Guid("2cd2d921-c447-44a7-a13c-4adabfc247e3"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IMFAttributes
        ''' <summary>
        ''' Every member without PreserveSig turns a failing HRESULT into a COMException, so callers
        ''' catch exceptions instead of testing return codes. The 30 members must stay in this order
        ''' and count, because COM calls go by slot position in the vtable; adding, dropping or
        ''' swapping one sends every later call to the wrong native method. GetItem and similar
        ''' IntPtr values point to a PROPVARIANT the caller provides.
        ''' </summary>
        Sub GetItem(<[In]> ByRef guidKey As Guid, pValue As IntPtr)
        Sub GetItemType(<[In]> ByRef guidKey As Guid, ByRef pType As Integer)
        Sub CompareItem(<[In]> ByRef guidKey As Guid, Value As IntPtr, <MarshalAs(UnmanagedType.Bool)> ByRef pbResult As Boolean)
        Sub Compare(<MarshalAs(UnmanagedType.Interface)> pTheirs As IMFAttributes, MatchType As Integer, <MarshalAs(UnmanagedType.Bool)> ByRef pbResult As Boolean)
        ''' <summary>
        ''' UINT32 values travel in a signed Integer with their bits kept, so a stored value above
        ''' 2147483647 reads back negative; for example, 4294967295 arrives as -1.
        ''' </summary>
        Sub GetUINT32(<[In]> ByRef guidKey As Guid, ByRef punValue As Integer)
        ''' <summary>
        ''' MF_MT_FRAME_SIZE is stored as one 64-bit value, with the width in the upper 32 bits and
        ''' the height in the lower 32. For 640 by 480 that is 640 * 4294967296 + 480 =
        ''' 2748779069920, so width = value &gt;&gt; 32 and height = value And &amp;HFFFFFFFF.
        ''' </summary>
        Sub GetUINT64(<[In]> ByRef guidKey As Guid, ByRef punValue As Long)
        Sub GetDouble(<[In]> ByRef guidKey As Guid, ByRef pfValue As Double)
        Sub GetGUID(<[In]> ByRef guidKey As Guid, ByRef pguidValue As Guid)
        Sub GetStringLength(<[In]> ByRef guidKey As Guid, ByRef pcchLength As Integer)
        ''' <summary>
        ''' The buffer must hold the length reported by GetStringLength plus one character for the
        ''' terminating null, so the StringBuilder capacity and cchBufSize are both length + 1.
        ''' </summary>
        Sub GetString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> pwszValue As Text.StringBuilder, cchBufSize As Integer, ByRef pcchLength As Integer)
        ''' <summary>
        ''' Media Foundation allocates the text itself; the LPWStr marshalling copies it into a .NET
        ''' String and frees the native memory, so no length call is needed first.
        ''' </summary>
        Sub GetAllocatedString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> ByRef ppwszValue As String, ByRef pcchLength As Integer)
        Sub GetBlobSize(<[In]> ByRef guidKey As Guid, ByRef pcbBlobSize As Integer)
        Sub GetBlob(<[In]> ByRef guidKey As Guid, pBuf As IntPtr, cbBufSize As Integer, ByRef pcbBlobSize As Integer)
        ''' <summary>
        ''' ppBuf comes back as native memory allocated with CoTaskMemAlloc. Nothing frees it
        ''' automatically; it must be released with Marshal.FreeCoTaskMem after copying.
        ''' </summary>
        Sub GetAllocatedBlob(<[In]> ByRef guidKey As Guid, ByRef ppBuf As IntPtr, ByRef pcbSize As Integer)
        ''' <summary>
        ''' riid chooses which interface of the stored object is returned in ppv.
        ''' </summary>
        Sub GetUnknown(<[In]> ByRef guidKey As Guid, <[In]> ByRef riid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef ppv As Object)
        Sub SetItem(<[In]> ByRef guidKey As Guid, Value As IntPtr)
        Sub DeleteItem(<[In]> ByRef guidKey As Guid)
        Sub DeleteAllItems()
        Sub SetUINT32(<[In]> ByRef guidKey As Guid, unValue As Integer)
        Sub SetUINT64(<[In]> ByRef guidKey As Guid, unValue As Long)
        Sub SetDouble(<[In]> ByRef guidKey As Guid, fValue As Double)
        Sub SetGUID(<[In]> ByRef guidKey As Guid, <[In]> ByRef guidValue As Guid)
        Sub SetString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> wszValue As String)
        ''' <summary>
        ''' The byte array is marshalled for the call; cbBufSize tells the native side how many of
        ''' its bytes to store.
        ''' </summary>
        Sub SetBlob(<[In]> ByRef guidKey As Guid, pBuf As Byte(), cbBufSize As Integer)
        Sub SetUnknown(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.IUnknown)> pUnknown As Object)
        ''' <summary>
        ''' LockStore blocks other threads from the store until UnlockStore. Each LockStore needs
        ''' exactly one matching UnlockStore, or later access from other threads waits.
        ''' </summary>
        Sub LockStore()
        Sub UnlockStore()
        Sub GetCount(ByRef pcItems As Integer)
        ''' <summary>
        ''' Valid indexes run from 0 to the GetCount result minus 1.
        ''' </summary>
        Sub GetItemByIndex(unIndex As Integer, ByRef pguidKey As Guid, pValue As IntPtr)
        ''' <summary>
        ''' Every item is copied into pDest; a key that pDest already holds is overwritten.
        ''' </summary>
        Sub CopyAllItems(<MarshalAs(UnmanagedType.Interface)> pDest As IMFAttributes)
    End Interface

    ''' <summary>A device that creates its media source on request.</summary>
    <ComImport, Guid("7fee9e9a-4a89-47a6-899c-b6a53a70fb67"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IMFActivate
        ''' <summary>
        ''' The first 30 slots repeat IMFAttributes one for one, because declaring IMFAttributes as
        ''' a base in .NET would not place its methods into this vtable. The device's attributes,
        ''' such as its friendly name, are read through these slots.
        ''' </summary>
        Sub GetItem(<[In]> ByRef guidKey As Guid, pValue As IntPtr)
        Sub GetItemType(<[In]> ByRef guidKey As Guid, ByRef pType As Integer)
        Sub CompareItem(<[In]> ByRef guidKey As Guid, Value As IntPtr, <MarshalAs(UnmanagedType.Bool)> ByRef pbResult As Boolean)
        Sub Compare(<MarshalAs(UnmanagedType.Interface)> pTheirs As IMFAttributes, MatchType As Integer, <MarshalAs(UnmanagedType.Bool)> ByRef pbResult As Boolean)
        Sub GetUINT32(<[In]> ByRef guidKey As Guid, ByRef punValue As Integer)
        Sub GetUINT64(<[In]> ByRef guidKey As Guid, ByRef punValue As Long)
        Sub GetDouble(<[In]> ByRef guidKey As Guid, ByRef pfValue As Double)
        Sub GetGUID(<[In]> ByRef guidKey As Guid, ByRef pguidValue As Guid)
        Sub GetStringLength(<[In]> ByRef guidKey As Guid, ByRef pcchLength As Integer)
        Sub GetString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> pwszValue As Text.StringBuilder, cchBufSize As Integer, ByRef pcchLength As Integer)
        Sub GetAllocatedString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> ByRef ppwszValue As String, ByRef pcchLength As Integer)
        Sub GetBlobSize(<[In]> ByRef guidKey As Guid, ByRef pcbBlobSize As Integer)
        Sub GetBlob(<[In]> ByRef guidKey As Guid, pBuf As IntPtr, cbBufSize As Integer, ByRef pcbBlobSize As Integer)
        Sub GetAllocatedBlob(<[In]> ByRef guidKey As Guid, ByRef ppBuf As IntPtr, ByRef pcbSize As Integer)
        Sub GetUnknown(<[In]> ByRef guidKey As Guid, <[In]> ByRef riid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef ppv As Object)
        Sub SetItem(<[In]> ByRef guidKey As Guid, Value As IntPtr)
        Sub DeleteItem(<[In]> ByRef guidKey As Guid)
        Sub DeleteAllItems()
        Sub SetUINT32(<[In]> ByRef guidKey As Guid, unValue As Integer)
        Sub SetUINT64(<[In]> ByRef guidKey As Guid, unValue As Long)
        Sub SetDouble(<[In]> ByRef guidKey As Guid, fValue As Double)
        Sub SetGUID(<[In]> ByRef guidKey As Guid, <[In]> ByRef guidValue As Guid)
        Sub SetString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> wszValue As String)
        Sub SetBlob(<[In]> ByRef guidKey As Guid, pBuf As Byte(), cbBufSize As Integer)
        Sub SetUnknown(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.IUnknown)> pUnknown As Object)
        Sub LockStore()
        Sub UnlockStore()
        Sub GetCount(ByRef pcItems As Integer)
        Sub GetItemByIndex(unIndex As Integer, ByRef pguidKey As Guid, pValue As IntPtr)
        Sub CopyAllItems(<MarshalAs(UnmanagedType.Interface)> pDest As IMFAttributes)
        ''' <summary>
        ''' This creates the object the device stands for. riid names the wanted interface, such as
        ''' IMFMediaSource's GUID for a camera, and ppv then holds an object that is cast to that
        ''' interface. Further calls return the same object until ShutdownObject or DetachObject.
        ''' </summary>
        Sub ActivateObject(<[In]> ByRef riid As Guid, <MarshalAs(UnmanagedType.Interface)> ByRef ppv As Object)
        ''' <summary>
        ''' This shuts the created object down; a later ActivateObject creates a new one.
        ''' </summary>
        Sub ShutdownObject()
        ''' <summary>
        ''' This drops only the activation object's own reference; the created object is not shut
        ''' down and stays with whoever holds it.
        ''' </summary>
        Sub DetachObject()
    End Interface

    ''' <summary>Format of a stream (major type, subtype, frame size ...).</summary>
    <ComImport, Guid("44ae0fa8-ea31-4109-8d2e-4cae4997c555"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IMFMediaType
        ''' <summary>
        ''' The 30 slots from IMFAttributes carry the format keys defined in MFAttributesClsid, for
        ''' example MF_MT_SUBTYPE through GetGUID and MF_MT_FRAME_SIZE through GetUINT64.
        ''' </summary>
        Sub GetItem(<[In]> ByRef guidKey As Guid, pValue As IntPtr)
        Sub GetItemType(<[In]> ByRef guidKey As Guid, ByRef pType As Integer)
        Sub CompareItem(<[In]> ByRef guidKey As Guid, Value As IntPtr, <MarshalAs(UnmanagedType.Bool)> ByRef pbResult As Boolean)
        Sub Compare(<MarshalAs(UnmanagedType.Interface)> pTheirs As IMFAttributes, MatchType As Integer, <MarshalAs(UnmanagedType.Bool)> ByRef pbResult As Boolean)
        Sub GetUINT32(<[In]> ByRef guidKey As Guid, ByRef punValue As Integer)
        Sub GetUINT64(<[In]> ByRef guidKey As Guid, ByRef punValue As Long)
        Sub GetDouble(<[In]> ByRef guidKey As Guid, ByRef pfValue As Double)
        Sub GetGUID(<[In]> ByRef guidKey As Guid, ByRef pguidValue As Guid)
        Sub GetStringLength(<[In]> ByRef guidKey As Guid, ByRef pcchLength As Integer)
        Sub GetString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> pwszValue As Text.StringBuilder, cchBufSize As Integer, ByRef pcchLength As Integer)
        Sub GetAllocatedString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> ByRef ppwszValue As String, ByRef pcchLength As Integer)
        Sub GetBlobSize(<[In]> ByRef guidKey As Guid, ByRef pcbBlobSize As Integer)
        Sub GetBlob(<[In]> ByRef guidKey As Guid, pBuf As IntPtr, cbBufSize As Integer, ByRef pcbBlobSize As Integer)
        Sub GetAllocatedBlob(<[In]> ByRef guidKey As Guid, ByRef ppBuf As IntPtr, ByRef pcbSize As Integer)
        Sub GetUnknown(<[In]> ByRef guidKey As Guid, <[In]> ByRef riid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef ppv As Object)
        Sub SetItem(<[In]> ByRef guidKey As Guid, Value As IntPtr)
        Sub DeleteItem(<[In]> ByRef guidKey As Guid)
        Sub DeleteAllItems()
        Sub SetUINT32(<[In]> ByRef guidKey As Guid, unValue As Integer)
        Sub SetUINT64(<[In]> ByRef guidKey As Guid, unValue As Long)
        Sub SetDouble(<[In]> ByRef guidKey As Guid, fValue As Double)
        Sub SetGUID(<[In]> ByRef guidKey As Guid, <[In]> ByRef guidValue As Guid)
        Sub SetString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> wszValue As String)
        Sub SetBlob(<[In]> ByRef guidKey As Guid, pBuf As Byte(), cbBufSize As Integer)
        Sub SetUnknown(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.IUnknown)> pUnknown As Object)
        Sub LockStore()
        Sub UnlockStore()
        Sub GetCount(ByRef pcItems As Integer)
        Sub GetItemByIndex(unIndex As Integer, ByRef pguidKey As Guid, pValue As IntPtr)
        Sub CopyAllItems(<MarshalAs(UnmanagedType.Interface)> pDest As IMFAttributes)
        ''' <summary>
        ''' This gives the same GUID as reading MF_MT_MAJOR_TYPE with GetGUID.
        ''' </summary>
        Sub GetMajorType(ByRef pguidMajorType As Guid)
        Sub IsCompressedFormat(<MarshalAs(UnmanagedType.Bool)> ByRef pfCompressed As Boolean)
        ''' <summary>
        ''' PreserveSig returns the HRESULT instead of throwing: 0 when both types match fully, 1
        ''' when they differ in part. pdwFlags then says which parts do match, so the flags, not the
        ''' return value alone, tell how close the types are.
        ''' </summary>
        <PreserveSig> Function IsEqual(<MarshalAs(UnmanagedType.Interface)> pIMediaType As IMFMediaType, ByRef pdwFlags As Integer) As Integer
        ''' <summary>
        ''' Every pointer obtained here must be handed back to FreeRepresentation with the same
        ''' GUID.
        ''' </summary>
        Sub GetRepresentation(guidRepresentation As Guid, ByRef ppvRepresentation As IntPtr)
        Sub FreeRepresentation(guidRepresentation As Guid, pvRepresentation As IntPtr)
    End Interface

    ''' <summary>The camera as a source of streams.</summary>
    <ComImport, Guid("279a808d-aec7-40c8-9c6b-a6b492c78a66"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IMFMediaSource
        ''' <summary>
        ''' These four slots belong to IMFMediaEventGenerator, which IMFMediaSource derives from;
        ''' unlike the other interfaces here, it does not start with the IMFAttributes slots.
        ''' </summary>
        Sub GetEvent(dwFlags As Integer, ByRef ppEvent As IntPtr)
        Sub BeginGetEvent(pCallback As IntPtr, <MarshalAs(UnmanagedType.IUnknown)> punkState As Object)
        Sub EndGetEvent(pResult As IntPtr, ByRef ppEvent As IntPtr)
        Sub QueueEvent(met As Integer, <[In]> ByRef guidExtendedType As Guid, hrStatus As Integer, pvValue As IntPtr)
        Sub GetCharacteristics(ByRef pdwCharacteristics As Integer)
        ''' <summary>
        ''' Each call gives a new descriptor. Selecting or deselecting streams on it changes only
        ''' what is later passed to Start.
        ''' </summary>
        Sub CreatePresentationDescriptor(<MarshalAs(UnmanagedType.Interface)> ByRef ppPresentationDescriptor As IMFPresentationDescriptor)
        Sub Start(<MarshalAs(UnmanagedType.Interface)> pPresentationDescriptor As IMFPresentationDescriptor, pguidTimeFormat As IntPtr, pvarStartPosition As IntPtr)
        Sub [Stop]()
        Sub Pause()
        ''' <summary>
        ''' After Shutdown every other method of the source fails, which here shows as a
        ''' COMException.
        ''' </summary>
        Sub Shutdown()
    End Interface

    ''' <summary>The streams a source offers.</summary>
    <ComImport, Guid("03cb2711-24d7-4db6-a17f-f3a7a479a536"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IMFPresentationDescriptor
        ''' <summary>
        ''' The same 30 IMFAttributes slots come first, then the descriptor's own methods.
        ''' </summary>
        Sub GetItem(<[In]> ByRef guidKey As Guid, pValue As IntPtr)
        Sub GetItemType(<[In]> ByRef guidKey As Guid, ByRef pType As Integer)
        Sub CompareItem(<[In]> ByRef guidKey As Guid, Value As IntPtr, <MarshalAs(UnmanagedType.Bool)> ByRef pbResult As Boolean)
        Sub Compare(<MarshalAs(UnmanagedType.Interface)> pTheirs As IMFAttributes, MatchType As Integer, <MarshalAs(UnmanagedType.Bool)> ByRef pbResult As Boolean)
        Sub GetUINT32(<[In]> ByRef guidKey As Guid, ByRef punValue As Integer)
        Sub GetUINT64(<[In]> ByRef guidKey As Guid, ByRef punValue As Long)
        Sub GetDouble(<[In]> ByRef guidKey As Guid, ByRef pfValue As Double)
        Sub GetGUID(<[In]> ByRef guidKey As Guid, ByRef pguidValue As Guid)
        Sub GetStringLength(<[In]> ByRef guidKey As Guid, ByRef pcchLength As Integer)
        Sub GetString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> pwszValue As Text.StringBuilder, cchBufSize As Integer, ByRef pcchLength As Integer)
        Sub GetAllocatedString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> ByRef ppwszValue As String, ByRef pcchLength As Integer)
        Sub GetBlobSize(<[In]> ByRef guidKey As Guid, ByRef pcbBlobSize As Integer)
        Sub GetBlob(<[In]> ByRef guidKey As Guid, pBuf As IntPtr, cbBufSize As Integer, ByRef pcbBlobSize As Integer)
        Sub GetAllocatedBlob(<[In]> ByRef guidKey As Guid, ByRef ppBuf As IntPtr, ByRef pcbSize As Integer)
        Sub GetUnknown(<[In]> ByRef guidKey As Guid, <[In]> ByRef riid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef ppv As Object)
        Sub SetItem(<[In]> ByRef guidKey As Guid, Value As IntPtr)
        Sub DeleteItem(<[In]> ByRef guidKey As Guid)
        Sub DeleteAllItems()
        Sub SetUINT32(<[In]> ByRef guidKey As Guid, unValue As Integer)
        Sub SetUINT64(<[In]> ByRef guidKey As Guid, unValue As Long)
        Sub SetDouble(<[In]> ByRef guidKey As Guid, fValue As Double)
        Sub SetGUID(<[In]> ByRef guidKey As Guid, <[In]> ByRef guidValue As Guid)
        Sub SetString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> wszValue As String)
        Sub SetBlob(<[In]> ByRef guidKey As Guid, pBuf As Byte(), cbBufSize As Integer)
        Sub SetUnknown(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.IUnknown)> pUnknown As Object)
        Sub LockStore()
        Sub UnlockStore()
        Sub GetCount(ByRef pcItems As Integer)
        Sub GetItemByIndex(unIndex As Integer, ByRef pguidKey As Guid, pValue As IntPtr)
        Sub CopyAllItems(<MarshalAs(UnmanagedType.Interface)> pDest As IMFAttributes)
        Sub GetStreamDescriptorCount(ByRef pdwDescriptorCount As Integer)
        ''' <summary>
        ''' Indexes run from 0 to the GetStreamDescriptorCount result minus 1. pfSelected tells
        ''' whether that stream is delivered when this descriptor is given to Start.
        ''' </summary>
        Sub GetStreamDescriptorByIndex(dwIndex As Integer, <MarshalAs(UnmanagedType.Bool)> ByRef pfSelected As Boolean, <MarshalAs(UnmanagedType.Interface)> ByRef ppDescriptor As IMFStreamDescriptor)
        Sub SelectStream(dwDescriptorIndex As Integer)
        Sub DeselectStream(dwDescriptorIndex As Integer)
        ''' <summary>
        ''' The copy is independent: stream selections made on it do not affect this descriptor.
        ''' </summary>
        Sub Clone(<MarshalAs(UnmanagedType.Interface)> ByRef ppPresentationDescriptor As IMFPresentationDescriptor)
    End Interface

    ''' <summary>One stream of a source.</summary>
    <ComImport, Guid("56c03d9c-9dbb-45f5-ab4b-d80f47c05938"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IMFStreamDescriptor
        ''' <summary>
        ''' The same 30 IMFAttributes slots, followed by the two stream methods.
        ''' </summary>
        Sub GetItem(<[In]> ByRef guidKey As Guid, pValue As IntPtr)
        Sub GetItemType(<[In]> ByRef guidKey As Guid, ByRef pType As Integer)
        Sub CompareItem(<[In]> ByRef guidKey As Guid, Value As IntPtr, <MarshalAs(UnmanagedType.Bool)> ByRef pbResult As Boolean)
        Sub Compare(<MarshalAs(UnmanagedType.Interface)> pTheirs As IMFAttributes, MatchType As Integer, <MarshalAs(UnmanagedType.Bool)> ByRef pbResult As Boolean)
        Sub GetUINT32(<[In]> ByRef guidKey As Guid, ByRef punValue As Integer)
        Sub GetUINT64(<[In]> ByRef guidKey As Guid, ByRef punValue As Long)
        Sub GetDouble(<[In]> ByRef guidKey As Guid, ByRef pfValue As Double)
        Sub GetGUID(<[In]> ByRef guidKey As Guid, ByRef pguidValue As Guid)
        Sub GetStringLength(<[In]> ByRef guidKey As Guid, ByRef pcchLength As Integer)
        Sub GetString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> pwszValue As Text.StringBuilder, cchBufSize As Integer, ByRef pcchLength As Integer)
        Sub GetAllocatedString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> ByRef ppwszValue As String, ByRef pcchLength As Integer)
        Sub GetBlobSize(<[In]> ByRef guidKey As Guid, ByRef pcbBlobSize As Integer)
        Sub GetBlob(<[In]> ByRef guidKey As Guid, pBuf As IntPtr, cbBufSize As Integer, ByRef pcbBlobSize As Integer)
        Sub GetAllocatedBlob(<[In]> ByRef guidKey As Guid, ByRef ppBuf As IntPtr, ByRef pcbSize As Integer)
        Sub GetUnknown(<[In]> ByRef guidKey As Guid, <[In]> ByRef riid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef ppv As Object)
        Sub SetItem(<[In]> ByRef guidKey As Guid, Value As IntPtr)
        Sub DeleteItem(<[In]> ByRef guidKey As Guid)
        Sub DeleteAllItems()
        Sub SetUINT32(<[In]> ByRef guidKey As Guid, unValue As Integer)
        Sub SetUINT64(<[In]> ByRef guidKey As Guid, unValue As Long)
        Sub SetDouble(<[In]> ByRef guidKey As Guid, fValue As Double)
        Sub SetGUID(<[In]> ByRef guidKey As Guid, <[In]> ByRef guidValue As Guid)
        Sub SetString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> wszValue As String)
        Sub SetBlob(<[In]> ByRef guidKey As Guid, pBuf As Byte(), cbBufSize As Integer)
        Sub SetUnknown(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.IUnknown)> pUnknown As Object)
        Sub LockStore()
        Sub UnlockStore()
        Sub GetCount(ByRef pcItems As Integer)
        Sub GetItemByIndex(unIndex As Integer, ByRef pguidKey As Guid, pValue As IntPtr)
        Sub CopyAllItems(<MarshalAs(UnmanagedType.Interface)> pDest As IMFAttributes)
        ''' <summary>
        ''' The identifier is the stream's own number and need not equal its index in the
        ''' presentation descriptor.
        ''' </summary>
        Sub GetStreamIdentifier(ByRef pdwStreamIdentifier As Integer)
        ''' <summary>
        ''' This gives the formats this stream offers and lets one of them be chosen.
        ''' </summary>
        Sub GetMediaTypeHandler(<MarshalAs(UnmanagedType.Interface)> ByRef ppMediaTypeHandler As IMFMediaTypeHandler)
    End Interface

    ''' <summary>The formats a stream supports.</summary>
    <ComImport, Guid("e93dcf6c-4b07-4e1e-8123-aa16ed6eadf5"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IMFMediaTypeHandler
        ''' <summary>
        ''' ppMediaType may be passed as IntPtr.Zero when the closest supported type is not wanted.
        ''' An unsupported type fails, which here raises a COMException.
        ''' </summary>
        Sub IsMediaTypeSupported(<MarshalAs(UnmanagedType.Interface)> pMediaType As IMFMediaType, ByRef ppMediaType As IntPtr)
        Sub GetMediaTypeCount(ByRef pdwTypeCount As Integer)
        ''' <summary>
        ''' Indexes run from 0 to the GetMediaTypeCount result minus 1.
        ''' </summary>
        Sub GetMediaTypeByIndex(dwIndex As Integer, <MarshalAs(UnmanagedType.Interface)> ByRef ppType As IMFMediaType)
        ''' <summary>
        ''' The type set here is the format the stream delivers once the source starts.
        ''' </summary>
        Sub SetCurrentMediaType(<MarshalAs(UnmanagedType.Interface)> pMediaType As IMFMediaType)
        Sub GetCurrentMediaType(<MarshalAs(UnmanagedType.Interface)> ByRef ppMediaType As IMFMediaType)
        Sub GetMajorType(ByRef pguidMajorType As Guid)
    End Interface

    ''' <summary>Reads samples from a media source.</summary>
    <ComImport, Guid("70ae66f2-c809-4e4f-8915-bdcb406b7993"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IMFSourceReader
        ''' <summary>
        ''' Besides a real stream index, dwStreamIndex accepts the special stream values Media
        ''' Foundation defines for the source reader.
        ''' </summary>
        Sub GetStreamSelection(dwStreamIndex As Integer, <MarshalAs(UnmanagedType.Bool)> ByRef pfSelected As Boolean)
        Sub SetStreamSelection(dwStreamIndex As Integer, <MarshalAs(UnmanagedType.Bool)> fSelected As Boolean)
        ''' <summary>
        ''' Native types are listed by raising dwMediaTypeIndex from 0 until the call fails; because
        ''' of the exception mapping, the end of the list arrives as a COMException.
        ''' </summary>
        Sub GetNativeMediaType(dwStreamIndex As Integer, dwMediaTypeIndex As Integer, <MarshalAs(UnmanagedType.Interface)> ByRef ppMediaType As IMFMediaType)
        Sub GetCurrentMediaType(dwStreamIndex As Integer, <MarshalAs(UnmanagedType.Interface)> ByRef ppMediaType As IMFMediaType)
        ''' <summary>
        ''' PreserveSig hands back the HRESULT, so a type the reader cannot deliver gives a negative
        ''' return value instead of an exception. Success is 0 or above. pdwReserved must be
        ''' IntPtr.Zero.
        ''' </summary>
        <PreserveSig> Function SetCurrentMediaType(dwStreamIndex As Integer, pdwReserved As IntPtr, <MarshalAs(UnmanagedType.Interface)> pMediaType As IMFMediaType) As Integer
        Sub SetCurrentPosition(<[In]> ByRef guidTimeFormat As Guid, varPosition As IntPtr)
        ''' <summary>
        ''' Without a callback on the reader, this blocks until a sample or a stream event arrives.
        ''' ppSample can be Nothing even on success, for example when the flags carry StreamTick or
        ''' EndOfStream, so the flags and Nothing are checked before the sample is used.
        ''' pllTimestamp is in 100-nanosecond units.
        ''' </summary>
        Sub ReadSample(dwStreamIndex As Integer, dwControlFlags As MF_SOURCE_READER_CONTROL_FLAG, ByRef pdwActualStreamIndex As Integer, ByRef pdwStreamFlags As MF_SOURCE_READER_FLAG, ByRef pllTimestamp As Long, <MarshalAs(UnmanagedType.Interface)> ByRef ppSample As IMFSample)
        ''' <summary>
        ''' Samples already queued for the stream are discarded.
        ''' </summary>
        Sub Flush(dwStreamIndex As Integer)
        Sub GetServiceForStream(dwStreamIndex As Integer, <[In]> ByRef guidService As Guid, <[In]> ByRef riid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef ppvObject As Object)
        Sub GetPresentationAttribute(dwStreamIndex As Integer, <[In]> ByRef guidAttribute As Guid, pvarAttribute As IntPtr)
    End Interface

    ''' <summary>One frame with its buffers.</summary>
    <ComImport, Guid("c40a00f2-b93a-4d80-ae8c-5a1c634f58e4"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IMFSample
        ''' <summary>
        ''' The 30 IMFAttributes slots come first, then the 14 sample methods.
        ''' </summary>
        Sub GetItem(<[In]> ByRef guidKey As Guid, pValue As IntPtr)
        Sub GetItemType(<[In]> ByRef guidKey As Guid, ByRef pType As Integer)
        Sub CompareItem(<[In]> ByRef guidKey As Guid, Value As IntPtr, <MarshalAs(UnmanagedType.Bool)> ByRef pbResult As Boolean)
        Sub Compare(<MarshalAs(UnmanagedType.Interface)> pTheirs As IMFAttributes, MatchType As Integer, <MarshalAs(UnmanagedType.Bool)> ByRef pbResult As Boolean)
        Sub GetUINT32(<[In]> ByRef guidKey As Guid, ByRef punValue As Integer)
        Sub GetUINT64(<[In]> ByRef guidKey As Guid, ByRef punValue As Long)
        Sub GetDouble(<[In]> ByRef guidKey As Guid, ByRef pfValue As Double)
        Sub GetGUID(<[In]> ByRef guidKey As Guid, ByRef pguidValue As Guid)
        Sub GetStringLength(<[In]> ByRef guidKey As Guid, ByRef pcchLength As Integer)
        Sub GetString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> pwszValue As Text.StringBuilder, cchBufSize As Integer, ByRef pcchLength As Integer)
        Sub GetAllocatedString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> ByRef ppwszValue As String, ByRef pcchLength As Integer)
        Sub GetBlobSize(<[In]> ByRef guidKey As Guid, ByRef pcbBlobSize As Integer)
        Sub GetBlob(<[In]> ByRef guidKey As Guid, pBuf As IntPtr, cbBufSize As Integer, ByRef pcbBlobSize As Integer)
        Sub GetAllocatedBlob(<[In]> ByRef guidKey As Guid, ByRef ppBuf As IntPtr, ByRef pcbSize As Integer)
        Sub GetUnknown(<[In]> ByRef guidKey As Guid, <[In]> ByRef riid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef ppv As Object)
        Sub SetItem(<[In]> ByRef guidKey As Guid, Value As IntPtr)
        Sub DeleteItem(<[In]> ByRef guidKey As Guid)
        Sub DeleteAllItems()
        Sub SetUINT32(<[In]> ByRef guidKey As Guid, unValue As Integer)
        Sub SetUINT64(<[In]> ByRef guidKey As Guid, unValue As Long)
        Sub SetDouble(<[In]> ByRef guidKey As Guid, fValue As Double)
        Sub SetGUID(<[In]> ByRef guidKey As Guid, <[In]> ByRef guidValue As Guid)
        Sub SetString(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.LPWStr)> wszValue As String)
        Sub SetBlob(<[In]> ByRef guidKey As Guid, pBuf As Byte(), cbBufSize As Integer)
        Sub SetUnknown(<[In]> ByRef guidKey As Guid, <MarshalAs(UnmanagedType.IUnknown)> pUnknown As Object)
        Sub LockStore()
        Sub UnlockStore()
        Sub GetCount(ByRef pcItems As Integer)
        Sub GetItemByIndex(unIndex As Integer, ByRef pguidKey As Guid, pValue As IntPtr)
        Sub CopyAllItems(<MarshalAs(UnmanagedType.Interface)> pDest As IMFAttributes)
        Sub GetSampleFlags(ByRef pdwSampleFlags As Integer)
        Sub SetSampleFlags(dwSampleFlags As Integer)
        ''' <summary>
        ''' Times are in 100-nanosecond units, so one second is 10,000,000. At 30 frames per second,
        ''' consecutive frames lie about 333,333 apart.
        ''' </summary>
        Sub GetSampleTime(ByRef phnsSampleTime As Long)
        Sub SetSampleTime(hnsSampleTime As Long)
        Sub GetSampleDuration(ByRef phnsSampleDuration As Long)
        Sub SetSampleDuration(hnsSampleDuration As Long)
        ''' <summary>
        ''' A sample may hold its bytes in several buffers, indexed from 0 to the count minus 1.
        ''' </summary>
        Sub GetBufferCount(ByRef pdwBufferCount As Integer)
        Sub GetBufferByIndex(dwIndex As Integer, <MarshalAs(UnmanagedType.Interface)> ByRef ppBuffer As IMFMediaBuffer)
        ''' <summary>
        ''' With one buffer, that buffer is returned; with several, their bytes are copied into one
        ''' new buffer. Either way, the whole frame can then be read with a single Lock.
        ''' </summary>
        Sub ConvertToContiguousBuffer(<MarshalAs(UnmanagedType.Interface)> ByRef ppBuffer As IMFMediaBuffer)
        Sub AddBuffer(<MarshalAs(UnmanagedType.Interface)> pBuffer As IMFMediaBuffer)
        Sub RemoveBufferByIndex(dwIndex As Integer)
        Sub RemoveAllBuffers()
        ''' <summary>
        ''' This is the sum of the current lengths of all the sample's buffers.
        ''' </summary>
        Sub GetTotalLength(ByRef pcbTotalLength As Integer)
        Sub CopyToBuffer(<MarshalAs(UnmanagedType.Interface)> pBuffer As IMFMediaBuffer)
    End Interface

    ''' <summary>The bytes of a sample.</summary>
    <ComImport, Guid("045fa593-8799-42b8-bc8d-8968c6453507"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IMFMediaBuffer
        ''' <summary>
        ''' The pointer is valid only until Unlock, and every Lock needs its Unlock, even when
        ''' copying throws. pcbCurrentLength is the number of valid bytes; an unpadded RGB32 frame
        ''' of 640 by 480 has 640 * 480 * 4 = 1,228,800.
        ''' </summary>
        Sub Lock(ByRef ppbBuffer As IntPtr, ByRef pcbMaxLength As Integer, ByRef pcbCurrentLength As Integer)
        Sub Unlock()
        Sub GetCurrentLength(ByRef pcbCurrentLength As Integer)
        ''' <summary>
        ''' The new length must not exceed the value GetMaxLength reports.
        ''' </summary>
        Sub SetCurrentLength(cbCurrentLength As Integer)
        Sub GetMaxLength(ByRef pcbMaxLength As Integer)
    End Interface

    Public Enum MFVideoInterlaceMode
        Unknown = 0
        Progressive = 2
        FieldInterleavedUpperFirst = 3
        FieldInterleavedLowerFirst = 4
        FieldSingleUpper = 5
        FieldSingleLower = 6
        MixedInterlaceOrProgressive = 7
    End Enum

    <Flags>
    Public Enum MF_SOURCE_READER_CONTROL_FLAG
        None = 0
        Drain = 1
    End Enum

    <Flags>
    Public Enum MF_SOURCE_READER_FLAG
        None = 0
        [Error] = &H1
        EndOfStream = &H2
        NewStream = &H4
        NativeMediaTypeChanged = &H10
        CurrentMediaTypeChanged = &H20
        StreamTick = &H100
        AllEffectsRemoved = &H200
    End Enum

    ''' <summary>
    ''' NoSocket and Lite share the value 1, so either name starts Media Foundation the same way.
    ''' </summary>
    Public Enum MFStartupEnum
        Full = 0
        NoSocket = 1
        Lite = 1
    End Enum

    ''' <summary>Attribute keys.</summary>
    Public Class MFAttributesClsid
        ''' <summary>
        ''' The key of a device's display name, a string on each IMFActivate from
        ''' MFEnumDeviceSources.
        ''' </summary>
        Public Shared ReadOnly MF_DEVSOURCE_ATTRIBUTE_FRIENDLY_NAME As New Guid("60d0e559-52f8-4fa2-bbce-acdb34a8ec01")
        ''' <summary>
        ''' Set on the attributes given to MFEnumDeviceSources, with the value from CLSID, so that
        ''' only video capture devices are listed.
        ''' </summary>
        Public Shared ReadOnly MF_DEVSOURCE_ATTRIBUTE_SOURCE_TYPE As New Guid("c60ac5fe-252a-478f-a0ef-bc8fa5f7cad3")
        ''' <summary>
        ''' Read with GetUINT64 as a packed width and height.
        ''' </summary>
        Public Shared ReadOnly MF_MT_FRAME_SIZE As New Guid("1652c33d-d6b2-4012-b834-72030849a37d")
        Public Shared ReadOnly MF_MT_INTERLACE_MODE As New Guid("e2724bb8-e676-4806-b4b2-a8d6efb44ccd")
        Public Shared ReadOnly MF_MT_MAJOR_TYPE As New Guid("48eba18e-f8c9-4687-bf11-0a74c9f96a8f")
        Public Shared ReadOnly MF_MT_SUBTYPE As New Guid("f7e34c9a-42e8-4714-b74b-cb29d72c35e5")
        ''' <summary>
        ''' A nonzero UINT32 under this key on the source reader's attributes stops the reader from
        ''' inserting converters, so only native formats can be set as current.
        ''' </summary>
        Public Shared ReadOnly MF_READWRITE_DISABLE_CONVERTERS As New Guid("98d5b065-1374-4847-8d5d-31520fee7156")
    End Class

    ''' <summary>Attribute values.</summary>
    Public Class CLSID
        ''' <summary>
        ''' The value for MF_DEVSOURCE_ATTRIBUTE_SOURCE_TYPE that selects video capture devices.
        ''' </summary>
        Public Shared ReadOnly MF_DEVSOURCE_ATTRIBUTE_SOURCE_TYPE_VIDCAP_GUID As New Guid("8ac3587a-4ae7-42d8-99e0-0a6013eef90f")
    End Class

    ''' <summary>Video subtypes (FOURCC or D3DFORMAT in the first field); MFDevice names a format by its field.</summary>
    Public Class MFMediaType
        ''' <summary>
        ''' RGB24 uses 3 bytes per pixel and RGB32 uses 4, which sets the expected buffer length for
        ''' a given frame size.
        ''' </summary>
        Public Shared ReadOnly RGB24 As New Guid("00000014-0000-0010-8000-00aa00389b71")
        Public Shared ReadOnly RGB32 As New Guid("00000016-0000-0010-8000-00aa00389b71")
        Public Shared ReadOnly MJPG As New Guid("47504a4d-0000-0010-8000-00aa00389b71")
        Public Shared ReadOnly YUY2 As New Guid("32595559-0000-0010-8000-00aa00389b71")
        Public Shared ReadOnly NV12 As New Guid("3231564e-0000-0010-8000-00aa00389b71")
        Public Shared ReadOnly I420 As New Guid("30323449-0000-0010-8000-00aa00389b71")
    End Class

    ''' <summary>
    ''' Media Foundation must be started with this call before any other function in this module is
    ''' used. PreserveSig:=False turns a failing HRESULT into a COMException here as well.
    ''' </summary>
    <DllImport("mfplat.dll", ExactSpelling:=True, PreserveSig:=False)>
    Public Sub MFStartup(Version As Integer, dwFlags As MFStartupEnum)
    End Sub

    ''' <summary>
    ''' cInitialSize only sets the starting capacity; the store grows as items are added.
    ''' </summary>
    <DllImport("mfplat.dll", ExactSpelling:=True, PreserveSig:=False)>
    Public Sub MFCreateAttributes(<MarshalAs(UnmanagedType.Interface)> ByRef ppMFAttributes As IMFAttributes, cInitialSize As Integer)
    End Sub

    ''' <summary>
    ''' The new type holds no keys, so the caller sets at least the major type and subtype before
    ''' using it.
    ''' </summary>
    <DllImport("mfplat.dll", ExactSpelling:=True, PreserveSig:=False)>
    Public Sub MFCreateMediaType(<MarshalAs(UnmanagedType.Interface)> ByRef ppMFType As IMFMediaType)
    End Sub

    ''' <summary>
    ''' SizeParamIndex:=2 tells the marshaller to take the array length from pcSourceActivate. The
    ''' native array is copied into a .NET array and the native block freed. Each IMFActivate in it
    ''' still holds a COM reference of its own.
    ''' </summary>
    <DllImport("mf.dll", ExactSpelling:=True, PreserveSig:=False)>
    Public Sub MFEnumDeviceSources(<MarshalAs(UnmanagedType.Interface)> pAttributes As IMFAttributes, <MarshalAs(UnmanagedType.LPArray, ArraySubType:=UnmanagedType.Interface, SizeParamIndex:=2)> ByRef pppSourceActivate As IMFActivate(), ByRef pcSourceActivate As Integer)
    End Sub

    ''' <summary>
    ''' pAttributes may be Nothing; it is where keys such as MF_READWRITE_DISABLE_CONVERTERS are
    ''' passed to the reader.
    ''' </summary>
    <DllImport("mfreadwrite.dll", ExactSpelling:=True, PreserveSig:=False)>
    Public Sub MFCreateSourceReaderFromMediaSource(<MarshalAs(UnmanagedType.Interface)> pMediaSource As IMFMediaSource, <MarshalAs(UnmanagedType.Interface)> pAttributes As IMFAttributes, <MarshalAs(UnmanagedType.Interface)> ByRef ppSourceReader As IMFSourceReader)
    End Sub

    ''' <summary>Releases a COM object now; anything else is left to the garbage collector.</summary>
    Public Sub SafeRelease(obj As Object)
        ' ReleaseComObject lowers the wrapper's reference count by one. Once it reaches zero, the
        ' COM object is released, and any further call through a reference to it throws
        ' InvalidComObjectException.
        If obj IsNot Nothing AndAlso Marshal.IsComObject(obj) Then
            Marshal.ReleaseComObject(obj)
        End If
    End Sub
End Module
End Namespace
