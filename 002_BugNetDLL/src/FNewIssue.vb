''' <summary>
''' Form zur Auswahl des Projektes, für das die Seite für einen neuen Eintrag geöffnet wird
''' </summary>
Public Class FNewIssue
    ''' <summary>
    ''' Das gewählte Projekt; ein vorher gesetztes Projekt ist beim Öffnen ausgewählt
    ''' </summary>
    Public Property ProjectId As Integer

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Try
            cmbProject.DisplayMember = "ProjectName"
            cmbProject.ValueMember = "ProjectId"
            ' Without the "_Alle Projekte" entry of the filter boxes.
            cmbProject.DataSource = New DataView(DbLayer.SelectProjects(My.Settings.UserName), "ProjectId <> 0", "", DataViewRowState.CurrentRows)
            cmbProject.SelectedIndex = -1
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Projekte!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub FNewIssue_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ProjectId <> 0 Then cmbProject.SelectedValue = ProjectId
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        If cmbProject.SelectedIndex < 0 Then
            MsgBox("Bitte ein Projekt auswählen.", MsgBoxStyle.Information)
            Return
        End If
        ProjectId = CInt(cmbProject.SelectedValue)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
