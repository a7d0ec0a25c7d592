''' <summary>
''' Form zur Auswahl eines Benutzers: weist ihn den Einträgen zu, oder gibt ihn bei den
''' Benachrichtigungen nur zurück (SelectedUserName, IssueId)
''' </summary>
Public Class FAssignedUsers
    Private ReadOnly m_Mode As UserType

    ''' <summary>
    ''' Die übergebenen Einträge: Eintrags-ID -> aktuell zugewiesener Benutzer
    ''' </summary>
    Public Property IssueId As Dictionary(Of Integer, String)

    ''' <summary>
    ''' Der gewählte Benutzer (Benutzername), leer solange keiner gewählt ist
    ''' </summary>
    Public Property SelectedUserName As String = String.Empty

    Public Sub New(issues As Dictionary(Of Integer, String))
        Me.New(issues, UserType.Assigned)
    End Sub

    Public Sub New(issues As Dictionary(Of Integer, String), mode As UserType)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        IssueId = issues
        m_Mode = mode
        Select Case mode
            Case UserType.NotificationAdd
                Me.Text = "Benachrichtigung hinzufügen"
            Case UserType.NotificationDel
                Me.Text = "Benachrichtigung löschen"
        End Select

        Try
            cmbUser.DisplayMember = "DisplayName"
            cmbUser.ValueMember = "UserName"
            cmbUser.DataSource = DbLayer.SelectAssignedUsers(String.Join(",", issues.Keys))
            cmbUser.SelectedIndex = -1
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Benutzer!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        If cmbUser.SelectedIndex < 0 Then
            MsgBox("Bitte einen Benutzer auswählen.", MsgBoxStyle.Information)
            Return
        End If
        Try
            SelectedUserName = CStr(cmbUser.SelectedValue)
            ' Notifications are added or deleted by the caller; only the assignment is written here.
            If m_Mode = UserType.Assigned Then
                For Each issue In IssueId
                    DbLayer.UpdateAssigned(issue.Key, SelectedUserName, issue.Value)
                Next
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Zuweisen des Benutzers!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
