''' <summary>
''' Edits a target path that is too long. Each renamed folder or file name gives one pair in
''' EditedPaths: the path up to that name as it stands, and the same path with the new name.
''' </summary>
Public Class FEditPath

    ''' <summary>
    ''' The path exactly as passed in. bOK_Click compares the edited text against it segment by
    ''' segment.
    ''' </summary>
    Private m_Path As String

    Public Property EditedPaths As List(Of KeyValuePair(Of String, String))

    Public Sub New(ByVal path As String)
        InitializeComponent()
        m_Path = path
        tbPath.Text = path
        lLength.Text = "Länge: " & path.Length
    End Sub

    Private Sub tbPath_TextChanged(sender As Object, e As EventArgs) Handles tbPath.TextChanged
        lLength.Text = "Länge: " & tbPath.Text.Length
    End Sub

    Private Sub bOK_Click(sender As Object, e As EventArgs) Handles bOK.Click
        Try
            ' Renaming is checked per segment, so the edited path must keep the same number of
            ' separators as the original. Adding or removing a level is refused and the dialog
            ' stays open.
            Dim oldParts() As String = m_Path.Split(IO.Path.DirectorySeparatorChar)
            Dim newParts() As String = tbPath.Text.Split(IO.Path.DirectorySeparatorChar)
            If oldParts.Length <> newParts.Length Then
                MsgBox("Nur Namen können geändert werden, nicht die Anzahl der Ordnerebenen.", MsgBoxStyle.Exclamation)
                Return
            End If
            ' Each pair's source is built from current, which already carries earlier renames. For
            ' C:\a\b\f.txt edited to C:\x\b\g.txt, the pairs are (C:\a, C:\x) and then
            ' (C:\x\b\f.txt, C:\x\b\g.txt), so they must be applied in list order.
            Dim current() As String = CType(oldParts.Clone(), String())
            EditedPaths = New List(Of KeyValuePair(Of String, String))
            For i As Integer = 0 To oldParts.Length - 1
                If oldParts(i) <> newParts(i) Then
                    Dim source As String = String.Join(IO.Path.DirectorySeparatorChar, current, 0, i + 1)
                    current(i) = newParts(i)
                    EditedPaths.Add(New KeyValuePair(Of String, String)(source, String.Join(IO.Path.DirectorySeparatorChar, current, 0, i + 1)))
                End If
            Next
            ' The dialog closes with OK only after every segment has been compared. If an
            ' exception occurs, the message is shown and the dialog stays open.
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            MsgBox("Fehler beim Ändern des Pfades!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub bCancel_Click(sender As Object, e As EventArgs) Handles bCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
