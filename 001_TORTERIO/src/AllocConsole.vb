' Opens a new console window for the process through kernel32 and points Console output at it.
' ShowConsole first creates the console, then takes its standard output handle, wraps it in a file
' stream with a code page 437 encoder, and installs that writer as Console.Out.
Imports TORTERIO.TORTERIOGeometrics
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles
Imports TORTERIO.LogHandler
Imports System.IO

Public Class AllocConsole

    <DllImport("kernel32.dll",
       EntryPoint:="GetStdHandle",
       SetLastError:=True,
       CharSet:=CharSet.Auto,
       CallingConvention:=CallingConvention.StdCall)>
    Private Shared Function GetStdHandle(ByVal nStdHandle As Integer) As IntPtr
    End Function

    <DllImport("kernel32.dll",
       EntryPoint:="AllocConsole",
       SetLastError:=True,
       CharSet:=CharSet.Auto,
       CallingConvention:=CallingConvention.StdCall)>
    Private Shared Function CreateConsole() As Integer
    End Function

    ''' <summary>
    ''' Win32 value that selects the standard output device in GetStdHandle.
    ''' </summary>
    Private Const STD_OUTPUT_HANDLE As Integer = -11
    Private Const MY_CODE_PAGE As Integer = 437

    Public Shared Sub ShowConsole()

        CreateConsole()

        ' Wir bauen hier die Console um, und lenken die völlig normale Ausgabe des Programms um
        Dim stdHandle = GetStdHandle(STD_OUTPUT_HANDLE)
        ' Passing True makes the handle owned by this wrapper, so it is closed when the stream is
        ' disposed.
        Dim safeFileHandle = New SafeFileHandle(stdHandle, True)
        Dim fileStream = New FileStream(safeFileHandle, FileAccess.Write)
        Dim encoding = System.Text.Encoding.GetEncoding(MY_CODE_PAGE)
        Dim standardOutput = New StreamWriter(fileStream, encoding)
        ' Each Console.Write reaches the window at once, without an explicit Flush.
        standardOutput.AutoFlush = True
        ' From here on every Console.Write and Console.WriteLine in the process goes to this
        ' writer.
        Console.SetOut(standardOutput)

    End Sub

End Class
