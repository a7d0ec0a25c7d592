' Carries one capture result: either a decoded frame in Image or the Exception that ended the
' capture, with the other left Nothing.
Namespace MediaFoundation
Public Class MFFrameCapturedEventArgs
    Inherits EventArgs
    Public Property Image As System.Drawing.Image
    Public Property Exception As Exception
    Public Sub New(image As System.Drawing.Image)
        Me.Image = image
    End Sub
    Public Sub New(ex As Exception)
        Me.Exception = ex
    End Sub
End Class
End Namespace
