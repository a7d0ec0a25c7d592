''' <summary>
''' Form zum Lösen/Schließen der ausgewählten Einträge: zeigt sie mit Status und Lösung und setzt
''' für jeden den Zielstatus und die gewählte Lösung
''' </summary>
Public Class FSolved
    ''' <summary>
    ''' Maps each issue id to a pair of its current status (Key) and current resolution (Value).
    ''' These are the old values OK passes on.
    ''' </summary>
    Private ReadOnly m_Issues As Dictionary(Of Integer, KeyValuePair(Of String, String))
    ''' <summary>
    ''' Every selected issue gets this one status; it also names the dialog, as in "Lösung setzen
    ''' (Geschlossen)".
    ''' </summary>
    Private ReadOnly m_TargetStatus As String

    ''' <param name="issues">Eintrags-ID -> (Status, Lösung)</param>
    ''' <param name="targetStatus">Status, den alle Einträge bekommen</param>
    Public Sub New(issues As Dictionary(Of Integer, KeyValuePair(Of String, String)), targetStatus As String)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        m_Issues = issues
        m_TargetStatus = targetStatus
        Me.Text = "Lösung setzen (" & targetStatus & ")"

        Try
            ' The grid shows a separate copy built from the dictionary. OK reads m_Issues, not
            ' this table, so edits in the grid change nothing.
            Dim table As New DataTable
            table.Columns.Add("Id", GetType(Integer))
            table.Columns.Add("Status", GetType(String))
            table.Columns.Add("Lösung", GetType(String))
            For Each issue In issues
                table.Rows.Add(issue.Key, issue.Value.Key, issue.Value.Value)
            Next
            dgvIssues.DataSource = table

            cmbResolution.DisplayMember = "ResolutionName"
            ' The value is the resolution name, not its id.
            cmbResolution.ValueMember = "ResolutionName"
            ' The ids are joined with commas, so 3 and 7 give "3,7".
            cmbResolution.DataSource = DbLayer.SelectResolutions(String.Join(",", issues.Keys))
            ' Clears the first row that binding selects, so OK refuses until a resolution is
            ' picked.
            cmbResolution.SelectedIndex = -1
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Lösungen!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        If cmbResolution.SelectedIndex < 0 Then
            MsgBox("Bitte eine Lösung auswählen.", MsgBoxStyle.Information)
            Return
        End If
        Try
            Dim resolution As String = CStr(cmbResolution.SelectedValue)
            For Each issue In m_Issues
                ' Status comes first and then the resolution, each with the issue's old value
                ' followed by the new one. A throw between the two calls leaves that issue with
                ' its status changed but its resolution not, and leaves the earlier issues fully
                ' done.
                DbLayer.UpdateStatus(issue.Key, issue.Value.Key, m_TargetStatus)
                DbLayer.UpdateResolution(issue.Key, issue.Value.Value, resolution)
            Next
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Setzen der Lösung!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
