' Routes trace output into one shared file. The TraceListener subclass forwards Write and
' WriteLine to TORTERIOTrace. TORTERIOTrace writes through a single TextWriterTraceListener chosen
' by InitListener, and that listener is shared by the whole process.
Imports TORTERIO.TORTERIOGeometrics
Imports Microsoft.Win32.SafeHandles
Imports TORTERIO.LogHandler
Imports System.IO
Imports System.Diagnostics

Public Class TORTERIOTraceListener
    Inherits TraceListener

    Sub New()

    End Sub

    Public Overrides Sub Write(message As String)
        TORTERIOTrace.Write(message)
    End Sub

    Public Overrides Sub WriteLine(message As String)
        TORTERIOTrace.WriteLine(message)
    End Sub
End Class

Public Class TORTERIOTrace

    ''' <summary>
    ''' The one file writer shared by all callers. It is Nothing until InitListener runs.
    ''' </summary>
    Shared pListener As TextWriterTraceListener

#Region "TraceMethoden"

    Public Shared Sub InitListener(Path As String)

        ' The old writer is closed before it is replaced, so calling InitListener again switches
        ' files without leaving the previous one open.
        If Not pListener Is Nothing Then pListener.Close()

        pListener = New TextWriterTraceListener(Path)

    End Sub

    ''' <summary>
    ''' This does nothing until InitListener has been called. Each line is flushed to the file.
    ''' </summary>
    Public Shared Sub WriteLine(message As String)

        If Not pListener Is Nothing Then

            pListener.WriteLine(message)
            pListener.Flush()

        End If

    End Sub

    Public Shared Sub Write(message As String)

        If Not pListener Is Nothing Then

            pListener.Write(message)
            pListener.Flush()

        End If

    End Sub

#End Region

End Class
