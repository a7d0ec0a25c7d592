Imports System.Windows.Forms
Imports System.Security.Permissions

Namespace Win32API
''' <summary>
''' Declares Win32 functions from user32 and Shcore that set or read DPI awareness for the process
''' or the current thread, and callers invoke these Declare functions directly.
''' </summary>
Public Class DPIAware
    ''' <summary>
    ''' Values for the Shcore SetProcessDpiAwareness call.
    ''' </summary>
    Public Enum PROCESS_DPI_AWARENESS As Integer
        ''' <summary>
        ''' Each member passes to Shcore as its Integer value, because the enum's underlying type is
        ''' Integer.
        ''' </summary>
        PROCESS_DPI_UNAWARE = 0
        PROCESS_SYSTEM_DPI_AWARE = 1
        PROCESS_PER_MONITOR_DPI_AWARE = 2
    End Enum

    Private Declare Function SetThreadDpiAwarenessContext Lib "user32" (ByVal handle As Integer) As Integer
    Declare Function GetThreadDpiAwarenessContext Lib "user32" () As Integer
    ''' <summary>
    ''' Returns an HRESULT, where zero means success.
    ''' </summary>
    Public Declare Function SetProcessDpiAwareness Lib "Shcore" (ByVal mode As PROCESS_DPI_AWARENESS) As Integer
    ''' <summary>
    ''' The Boolean result is the Win32 BOOL return value, and any nonzero value becomes True.
    ''' </summary>
    Public Declare Function SetProcessDPIAware Lib "user32" () As Boolean

    Public Shared Function SetThreadDpiAwarenessContextInt(ByVal mode As PROCESS_DPI_AWARENESS) As Integer

        Return 0
    End Function

End Class
End Namespace
