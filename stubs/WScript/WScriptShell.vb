' Stand-in for the COM server "WScript.Shell" that ExtendedFileCopy.CreateShortcut creates with
' CreateObject. Its shortcut writes a plain text file (not the Windows .lnk format) holding the
' target, working folder, icon and window style.
Imports System.Runtime.InteropServices

Namespace WScript

    <ProgId("WScript.Shell")>
    Public Class Shell
        Public Function CreateShortcut(pathLink As String) As Shortcut
            Return New Shortcut(pathLink)
        End Function
    End Class

    Public Class Shortcut
        Public ReadOnly Property FullName As String
        Public Property TargetPath As String = ""
        Public Property WorkingDirectory As String = ""
        Public Property IconLocation As String = ""
        Public Property WindowStyle As Integer = 1

        Public Sub New(fullName As String)
            Me.FullName = fullName
        End Sub

        Public Sub Save()
            IO.File.WriteAllLines(FullName, {"[Shortcut]", "TargetPath=" & TargetPath, "WorkingDirectory=" & WorkingDirectory,
                                             "IconLocation=" & IconLocation, "WindowStyle=" & WindowStyle})
        End Sub
    End Class

End Namespace
