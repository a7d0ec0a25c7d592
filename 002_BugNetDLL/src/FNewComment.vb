''' <summary>
''' Form zum Schreiben eines Kommentars zu einem Eintrag
''' </summary>
Public Class FNewComment
    Private ReadOnly m_IssueId As Integer

    Public Sub New(issueId As Integer)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        m_IssueId = issueId
        ' The title carries the id, so issue 42 gives "Neuer Kommentar zu Eintrag 42".
        Me.Text = "Neuer Kommentar zu Eintrag " & issueId
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        ' Only the check is trimmed; the comment is saved exactly as typed, with its leading and
        ' trailing whitespace.
        If txtComment.Text.Trim() = String.Empty Then
            MsgBox("Bitte einen Kommentar eingeben.", MsgBoxStyle.Information)
            Return
        End If
        Try
            ' The author is the user name saved in the settings by FOptions. If saving fails, the
            ' dialog stays open and the text is kept.
            DbLayer.InsertNewComment(My.Settings.UserName, m_IssueId, txtComment.Text)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Speichern des Kommentars!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
