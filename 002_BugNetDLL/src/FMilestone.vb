''' <summary>
''' Form zum Verschieben der ausgewählten Einträge in einen Meilenstein ihrer Projekte
''' </summary>
Public Class FMilestone
    ''' <summary>
    ''' Maps each issue id to its current milestone name. The dictionary is the caller's own
    ''' reference.
    ''' </summary>
    Private ReadOnly m_Issues As Dictionary(Of Integer, String)

    ''' <param name="issues">Eintrags-ID -> aktueller Meilenstein</param>
    Public Sub New(issues As Dictionary(Of Integer, String))
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        m_Issues = issues

        Try
            cmbMilestone.DisplayMember = "MilestoneName"
            ' Both the display and the value are the milestone name, not an id, so OK passes a
            ' name and never a key.
            cmbMilestone.ValueMember = "MilestoneName"
            ' The issue ids are joined with commas to load the milestones that can be chosen; for
            ' example, ids 12 and 15 give "12,15".
            cmbMilestone.DataSource = DbLayer.SelectMileStonesByIssues(String.Join(",", issues.Keys))
            ' Clears the first row that binding selects, so OK refuses until a milestone is
            ' picked.
            cmbMilestone.SelectedIndex = -1
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Meilensteine!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        If cmbMilestone.SelectedIndex < 0 Then
            MsgBox("Bitte einen Meilenstein auswählen.", MsgBoxStyle.Information)
            Return
        End If
        Try
            Dim milestone As String = CStr(cmbMilestone.SelectedValue)
            For Each issue In m_Issues
                ' The chosen name goes into the second and fourth arguments, and the issue's
                ' current milestone from the dictionary goes into the third. A throw partway
                ' through leaves the earlier issues moved and the dialog open.
                DbLayer.UpdateMileStone(issue.Key, milestone, issue.Value, milestone)
            Next
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Setzen des Meilensteines!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
