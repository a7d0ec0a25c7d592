Imports System.Runtime.InteropServices

''' <summary>
''' Win32 structures for the printer driver calls of ucPrinterSettings.
''' </summary>
Public Class PrinterSettingsHelper

    ''' <summary>The public part of the Win32 DEVMODE (wingdi.h), in its field order.</summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Public Structure DEVMODE
        ''' <summary>
        ''' ByValTStr with SizeConst 32 marshals an inline buffer of 32 characters, and CharSet.Auto
        ''' makes those characters Unicode on current Windows.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public dmDeviceName As String
        Public dmSpecVersion As Short
        Public dmDriverVersion As Short
        ''' <summary>
        ''' dmSize is the byte count of this public part, and dmDriverExtra counts the
        ''' driver-private bytes that follow it in the native buffer.
        ''' </summary>
        Public dmSize As Short
        Public dmDriverExtra As Short
        ''' <summary>
        ''' The bit flags in dmFields tell which of the following members hold valid values.
        ''' </summary>
        Public dmFields As Integer
        Public dmOrientation As Short
        Public dmPaperSize As Short
        Public dmPaperLength As Short
        Public dmPaperWidth As Short
        Public dmScale As Short
        Public dmCopies As Short
        Public dmDefaultSource As Short
        Public dmPrintQuality As Short
        Public dmColor As Short
        Public dmDuplex As Short
        Public dmYResolution As Short
        Public dmTTOption As Short
        Public dmCollate As Short
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public dmFormName As String
        ''' <summary>
        ''' Sequential layout fixes each offset by the fields before it, so reordering or resizing
        ''' any field shifts every later one.
        ''' </summary>
        Public dmLogPixels As Short
        Public dmBitsPerPel As Integer
        Public dmPelsWidth As Integer
        Public dmPelsHeight As Integer
        Public dmDisplayFlags As Integer
        Public dmDisplayFrequency As Integer
        Public dmICMMethod As Integer
        Public dmICMIntent As Integer
        Public dmMediaType As Integer
        Public dmDitherType As Integer
        ''' <summary>
        ''' The reserved and panning fields close the public part and must stay so the marshaled
        ''' size matches.
        ''' </summary>
        Public dmReserved1 As Integer
        Public dmReserved2 As Integer
        Public dmPanningWidth As Integer
        Public dmPanningHeight As Integer
    End Structure

End Class
