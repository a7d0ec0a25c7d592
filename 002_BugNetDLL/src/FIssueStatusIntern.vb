''' <summary>
''' Form zum Setzen des internen Status der ausgewählten Einträge; ein neuer Status kann angelegt
''' werden
''' </summary>
Public Class FIssueStatusIntern
    Private ReadOnly m_IssueIds As List(Of Integer)

    Public Sub New(issueIds As List(Of Integer))
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        m_IssueIds = issueIds
        ' The combo box shows the Status column, and its SelectedValue is the Id column, which
        ' OK_Button_Click converts with CInt and writes to each issue.
        cmbStatus.DisplayMember = "Status"
        cmbStatus.ValueMember = "Id"
        ' Nothing is preselected, so the dialog opens with no status chosen and OK refuses until
        ' the user picks one.
        LoadStatus(Nothing)
    End Sub

    Private Sub LoadStatus(selectStatus As String)
        Try
            Dim table = DbLayer.SelectInternStatus()
            cmbStatus.DataSource = table
            ' Binding a non-empty DataSource selects its first row, so the index is reset to keep
            ' any status from being preset.
            cmbStatus.SelectedIndex = -1
            ' FindStringExact compares the display text without regard to case and gives -1 when
            ' nothing matches, which leaves the box empty.
            If selectStatus IsNot Nothing Then cmbStatus.SelectedIndex = cmbStatus.FindStringExact(selectStatus)
        Catch ex As Exception
            MsgBox("Fehler beim Laden der internen Status!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub bAddStatus_Click(sender As Object, e As EventArgs) Handles bAddStatus.Click
        ' A name of only blanks is refused; the trimmed text is what gets stored and then looked
        ' up again.
        If txtNewStatus.Text.Trim() = String.Empty Then
            MsgBox("Bitte einen Namen für den neuen Status eingeben.", MsgBoxStyle.Information)
            Return
        End If
        Try
            DbLayer.InsertInternStatus(txtNewStatus.Text.Trim())
            ' The list is reloaded so the new row arrives with its Id, and then it is selected by
            ' name. If the insert throws, the text box keeps the name so the user can try again.
            LoadStatus(txtNewStatus.Text.Trim())
            txtNewStatus.Clear()
        Catch ex As Exception
            MsgBox("Fehler beim Anlegen des internen Status!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        If cmbStatus.SelectedIndex < 0 Then
            MsgBox("Bitte einen internen Status auswählen.", MsgBoxStyle.Information)
            Return
        End If
        Try
            ' Issues are written one at a time. If one throws, the issues already written keep the
            ' new status and the dialog stays open, so pressing OK again writes all of them again.
            For Each issueId In m_IssueIds
                DbLayer.UpdateIssueStatusIntern(issueId, CInt(cmbStatus.SelectedValue))
            Next
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Setzen des internen Status!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
