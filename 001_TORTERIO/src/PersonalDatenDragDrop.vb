''' <summary>
''' Carries drag-and-drop text lines and their delimiter; the single-string constructor wraps its
''' text in a one-element array.
''' </summary>
Public Class PersonalDatenDragDrop

    Public Property Text() As String()
    Public Property Delimiter() As String


    Public Sub New()

    End Sub
    Public Sub New(text() As String, delimiter As String)
        Me.Text = text
        Me.Delimiter = delimiter
    End Sub

    Public Sub New(text As String, delimiter As String)
        Me.Text = New String() {text}
        Me.Delimiter = delimiter
    End Sub
End Class
