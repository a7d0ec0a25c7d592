''' <summary>
''' Form für die Einstellungen (Anmeldung, Aktualisierung, Kalender) und die eigenen Listen
''' </summary>
Public Class FOptions
    ''' <summary>
    ''' True, wenn nur der Kalender angezeigt werden soll
    ''' </summary>
    Public Property OnlyKalendar As Boolean = False

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        txtUserName.Text = My.Settings.UserName
        txtPassword.Text = My.Settings.Password
        cbTimerEnable.Checked = My.Settings.TimerEnable
        ' TimerRefresh is kept in milliseconds and shown in minutes. Integer division drops
        ' partial minutes: 300000 gives 5, and 90000 gives 1. The value is clamped because
        ' NumericUpDown.Value throws when it is outside Minimum..Maximum.
        nudTimerRefresh.Value = Math.Max(nudTimerRefresh.Minimum, Math.Min(nudTimerRefresh.Maximum, My.Settings.TimerRefresh \ 60000))
        cbKalendarVisible.Checked = My.Settings.KalendarVisible
        lbLists.DisplayMember = "Name"
        lbLists.ValueMember = "Id"
        ' The lists load with nothing selected, so the name box and filter check start empty.
        LoadLists(Nothing)
    End Sub

    Private Sub LoadLists(selectName As String)
        Try
            lbLists.DataSource = DbLayer.SelectLists()
            ' Setting SelectedIndex raises SelectedIndexChanged, which fills the name box and the
            ' filter check from the selected row. An unknown name gives -1 and clears both.
            lbLists.SelectedIndex = If(selectName Is Nothing, -1, lbLists.FindStringExact(selectName))
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Listen!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub lbLists_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbLists.SelectedIndexChanged
        ' Each bound item is a DataRowView of the lists table; with no selection the row is
        ' Nothing.
        Dim row = If(lbLists.SelectedIndex < 0, Nothing, TryCast(lbLists.SelectedItem, DataRowView))
        txtListName.Text = If(row Is Nothing, "", CStr(row("Name")))
        ' AndAlso keeps the column from being read when no row is selected.
        cbFilterList.Checked = row IsNot Nothing AndAlso CBool(row("IsFilterList"))
    End Sub

    Private Function CheckListName() As Boolean
        If txtListName.Text.Trim() = String.Empty Then
            MsgBox("Bitte einen Namen für die Liste eingeben.", MsgBoxStyle.Information)
            Return False
        End If
        Return True
    End Function

    Private Sub bListNew_Click(sender As Object, e As EventArgs) Handles bListNew.Click
        If Not CheckListName() Then Return
        ' Lists are written as soon as the button is pressed, so Cancel does not undo them. Only
        ' the settings fields wait for OK.
        DbLayer.InsertList(txtListName.Text.Trim(), cbFilterList.Checked)
        ' The reload reselects the list by its trimmed name; if two lists share that name,
        ' FindStringExact finds the first one.
        LoadLists(txtListName.Text.Trim())
    End Sub

    Private Sub bListRename_Click(sender As Object, e As EventArgs) Handles bListRename.Click
        If lbLists.SelectedIndex < 0 Then
            MsgBox("Bitte eine Liste auswählen.", MsgBoxStyle.Information)
            Return
        End If
        If Not CheckListName() Then Return
        ' Rename also writes the current state of the filter check box, so it can change a list's
        ' type as well as its name.
        DbLayer.UpdateListName(CInt(lbLists.SelectedValue), txtListName.Text.Trim(), cbFilterList.Checked)
        LoadLists(txtListName.Text.Trim())
    End Sub

    Private Sub bListDelete_Click(sender As Object, e As EventArgs) Handles bListDelete.Click
        If lbLists.SelectedIndex < 0 Then
            MsgBox("Bitte eine Liste auswählen.", MsgBoxStyle.Information)
            Return
        End If
        ' lbLists.Text is the display name of the selected list.
        If MsgBox("Soll die Liste """ & lbLists.Text & """ gelöscht werden?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Return
        DbLayer.DeleteList(CInt(lbLists.SelectedValue))
        txtListName.Clear()
        ' Reloading with no name leaves nothing selected, which also clears the filter check
        ' through SelectedIndexChanged.
        LoadLists(Nothing)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Try
            ' Minutes are turned back into milliseconds: 5 gives 300000.
            Dim refresh As Integer = CInt(nudTimerRefresh.Value) * 60000
            ' OnlyKalendar is only filled on OK, for the caller to read after the dialog closes.
            OnlyKalendar = cbOnlyKalendar.Checked

            ' The user name is trimmed and the password is stored as typed. These settings supply
            ' the name used by the other dialogs.
            My.Settings.UserName = txtUserName.Text.Trim()
            My.Settings.Password = txtPassword.Text
            My.Settings.TimerEnable = cbTimerEnable.Checked
            My.Settings.TimerRefresh = refresh
            My.Settings.KalendarVisible = cbKalendarVisible.Checked
            ' The settings in memory are already changed before Save, so if Save throws they stay
            ' changed for this session and the dialog stays open.
            My.Settings.Save()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Einstellungen!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
