' Context-menu actions and detail tabs for the issue grid dgvBugNet. Each action collects issue
' IDs, and sometimes the current cell values, from the selected rows and hands them to a modal
' dialog. When that dialog returns OK, the action calls RefreshView. RefreshView reloads the grid
' for the group stored in m_ListSelect and selects again the issue that was first selected before.
' FillTabs loads one issue's description, comments, attachments, mails and notifications, and
' writes the row counts into the tab captions. Errors are shown in message boxes rather than
' passed to the caller.
Imports System.Text.RegularExpressions
Imports System.Web

Partial Public Class FBugView
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Eventhandler"

    ''' <summary>
    ''' Acts only while the view shows a user-defined list. Each selected issue's entry in ListId is
    ''' deleted with its own DbLayer call. If one delete throws, the rows already deleted stay
    ''' deleted, and neither the event nor the refresh runs.
    ''' </summary>
    Private Sub tsmiRemove_Click(sender As Object, e As EventArgs) Handles tsmiRemove.Click
        Try
            If IsUserdefineList Then
                For Each row As DataGridViewRow In dgvBugNet.SelectedRows
                    DbLayer.DeleteListIssue(CInt(row.Cells(colIssueID.Name).Value), ListId)
                Next
                RaiseEvent ItemRemovedFromList()
                RefreshView()
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Entfernen des Eintrages aus der Liste!" & vbNewLine & ex.ToString(), MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Maps each selected issue ID to its current (status, resolution) pair and passes the map to
    ''' FSolved with the caption "Gelöst". Dictionary.Add throws if the same ID appears twice.
    ''' </summary>
    Private Sub tsmiSolved_Click(sender As Object, e As EventArgs) Handles tsmiSolved.Click
        Try
            Dim dict = New Dictionary(Of Integer, KeyValuePair(Of String, String))
            For Each row As DataGridViewRow In dgvBugNet.SelectedRows
                dict.Add(CInt(row.Cells(colIssueID.Name).Value), New KeyValuePair(Of String, String)(CStr(row.Cells(colStatus.Name).Value), CStr(row.Cells(colResolution.Name).Value)))
            Next

            Dim solvedForm As FSolved = New FSolved(dict, "Gelöst")
            If solvedForm.ShowDialog = DialogResult.OK Then
                RefreshView()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString(), MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the "solved" action except for the caption passed to FSolved, so both actions share
    ''' one dialog.
    ''' </summary>
    Private Sub tsmiClosed_Click(sender As Object, e As EventArgs) Handles tsmiClosed.Click
        Try
            Dim dict = New Dictionary(Of Integer, KeyValuePair(Of String, String))
            For Each row As DataGridViewRow In dgvBugNet.SelectedRows
                dict.Add(CInt(row.Cells(colIssueID.Name).Value), New KeyValuePair(Of String, String)(CStr(row.Cells(colStatus.Name).Value), CStr(row.Cells(colResolution.Name).Value)))
            Next

            Dim solvedForm As FSolved = New FSolved(dict, "Geschlossen")
            If solvedForm.ShowDialog = DialogResult.OK Then
                RefreshView()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString(), MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Passes each selected issue's current milestone text to FMilestone. The grid is reloaded only
    ''' when the dialog is confirmed with OK.
    ''' </summary>
    Private Sub tsmiToMileStone_Click(sender As Object, e As EventArgs) Handles tsmiToMileStone.Click
        Try
            Dim dict = New Dictionary(Of Integer, String)
            For Each row As DataGridViewRow In dgvBugNet.SelectedRows
                dict.Add(CInt(row.Cells(colIssueID.Name).Value), CStr(row.Cells(colMileStone.Name).Value))
            Next
            Dim mileStones As FMilestone = New FMilestone(dict)
            If mileStones.ShowDialog = DialogResult.OK Then
                RefreshView()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString(), MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the milestone action, but FAssignedUsers receives the currently assigned
    ''' user of each selected row.
    ''' </summary>
    Private Sub tsmiAssigneUser_Click(sender As Object, e As EventArgs) Handles tsmiAssigneUser.Click
        Try
            Dim dict = New Dictionary(Of Integer, String)
            For Each row As DataGridViewRow In dgvBugNet.SelectedRows
                dict.Add(CInt(row.Cells(colIssueID.Name).Value), CStr(row.Cells(colAssignedUser.Name).Value))
            Next
            Dim userForm As FAssignedUsers = New FAssignedUsers(dict)
            If userForm.ShowDialog = DialogResult.OK Then
                RefreshView()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString(), MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub tsmiAddComment_Click(sender As Object, e As EventArgs) Handles tsmiAddComment.Click
        AddComment()
    End Sub

    ''' <summary>
    ''' Only IDs are collected here because FIssueStatusIntern is constructed without any current
    ''' values.
    ''' </summary>
    Private Sub tsmiInternenStatusSetzen_Click(sender As Object, e As EventArgs) Handles tsmiInternenStatusSetzen.Click
        Try
            Dim lst = New List(Of Integer)
            For Each row As DataGridViewRow In dgvBugNet.SelectedRows
                lst.Add(CInt(row.Cells(colIssueID.Name).Value))
            Next
            Dim frm As FIssueStatusIntern = New FIssueStatusIntern(lst)
            If frm.ShowDialog = DialogResult.OK Then
                RefreshView()
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Setzen des internen Status!" & vbNewLine & ex.ToString(), MsgBoxStyle.Exclamation)
        End Try
    End Sub

#End Region

#Region "Methods"

#Region "Right click"

    ''' <summary>
    ''' A comment always belongs to exactly one issue. Zero or several selected rows show an
    ''' information message instead of opening FNewComment.
    ''' </summary>
    Private Sub AddComment()
        Try
            If dgvBugNet.SelectedRows.Count = 1 Then
                Dim issueId As Integer = CInt(dgvBugNet.SelectedRows(0).Cells(colIssueID.Name).Value)
                Dim frmComment As FNewComment = New FNewComment(issueId)
                If frmComment.ShowDialog = DialogResult.OK Then
                    RefreshView()
                End If
            Else
                MsgBox("Kommentare können nur für einen Eintrag geschrieben werden.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString(), MsgBoxStyle.Exclamation)
        End Try
    End Sub

#End Region

#Region "Fill tabs"

    ''' <summary>
    ''' Empties the description browser and unbinds the comment and attachment grids. Any exception
    ''' is swallowed without a message.
    ''' </summary>
    Private Sub ClearTabs()
        Try
            wbDescription.DocumentText = ""
            dgvComments.DataSource = Nothing
            dgvAttachment.DataSource = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each Fill method catches and reports its own errors. A failure in one tab therefore shows a
    ''' message, and the following tabs are still filled.
    ''' </summary>
    Private Sub FillTabs(issueId As Integer)
        Try
            FillDescription(issueId)
            FillComments(issueId)
            FillAttachments(issueId)
            FillAttachedMails(issueId)
            FillNotifications(issueId)
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The description is assigned as DocumentText, so the browser renders it as HTML markup rather
    ''' than plain text.
    ''' </summary>
    Private Sub FillDescription(issueId As Integer)
        Try
            Dim description As String = DbLayer.SelectDescription(issueId)
            wbDescription.DocumentText = description
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    Private Sub FillComments(issueId As Integer)
        Try
            Dim dt As DataTable = DbLayer.SelectComments(issueId)
            For Each dr As DataRow In dt.Rows
                ' Entities are decoded before tags are stripped, so encoded markup is removed as
                ' well. For example, "&lt;b&gt;Hi&lt;/b&gt;" becomes "<b>Hi</b>" and then "Hi".
                ' The cleaned text is written back into the table before it is bound.
                dr("Comment") = Regex.Replace(HttpUtility.HtmlDecode(CStr(dr("Comment"))), "<.*?>", "")
            Next
            ' The caption shows the number of comments, e.g. three rows give "Kommentare (3)".
            tpComments.Text = "Kommentare (" & dt.Rows.Count & ")"
            dgvComments.DataSource = dt
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' DataSource is typed Object, so Rows is resolved at run time through late binding. This works
    ''' only if SelectAttachments returns an object that has a Rows collection.
    ''' </summary>
    Private Sub FillAttachments(issueId As Integer)
        Try
            dgvAttachment.DataSource = DbLayer.SelectAttachments(issueId)
            tpAttachments.Text = "Anhänge (" & dgvAttachment.DataSource.Rows.Count & ")"
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    Private Sub FillHistory(issueId As Integer)
        Try
            DbLayer.SelectHistory(issueId)
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The count is read from the table before it is bound, which gives the same number shown in
    ''' the grid.
    ''' </summary>
    Private Sub FillNotifications(issueId As Integer)
        Try
            Dim dt As DataTable = DbLayer.SelectNotifications(issueId)
            tpNotifications.Text = "Benachrichtigungen (" & dt.Rows.Count & ")"
            dgvNotification.DataSource = dt
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    Private Sub FillSubIssues(issueId As Integer)
        Try
            DbLayer.SelectSubIssues(issueId)
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    Private Sub FillParentIssues(issueId As Integer)
        Try
            DbLayer.SelectParentIssues(issueId)
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    Private Sub FillRevision(issueId As Integer)
        Try
            DbLayer.SelectRevision(issueId)
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    Private Sub FillWorkReports(issueId As Integer)
        Try
            DbLayer.SelectWorkReports(issueId)
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Like the attachment tab, this relies on late binding of Rows on the returned data source.
    ''' </summary>
    Private Sub FillAttachedMails(issueId As Integer)
        Try
            dgvMails.DataSource = DbLayer.SelectMails(issueId)
            tpMails.Text = "Mails (" & dgvMails.DataSource.Rows.Count & ")"
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Remembers the ID of the first selected row, with 0 meaning no selection, and reloads the
    ''' grid through the view method chosen by m_ListSelect.Key. It then selects every row with that
    ''' ID and deselects all the others. For example, if issue 42 was selected, the row for 42 is
    ''' selected again after the reload. An issue whose ID is 0 is never selected again.
    ''' </summary>
    Public Sub RefreshView()
        Try
            Dim selectedKey As Integer = 0
            If dgvBugNet.SelectedRows.Count > 0 Then
                selectedKey = CInt(dgvBugNet.SelectedRows(0).Cells(colIssueID.Name).Value)
            End If

            ' Status, priority and type views get an empty second argument. A key that matches no
            ' Case leaves the grid as it was, although the reselection below still runs.
            Select Case m_ListSelect.Key
                Case Groups.Status
                    ViewStatus(m_ListSelect.Value, "")
                Case Groups.Priority
                    ViewPriority(m_ListSelect.Value, "")
                Case Groups.Type
                    ViewType(m_ListSelect.Value, "")
                Case Groups.Assignee
                    ViewAssignee(m_ListSelect.Value)
                Case Groups.Lists
                    ' For lists the value is a '%'-separated record: field 0 is the title, field 2
                    ' the list ID and field 4 the filter-list flag. A record with fewer than five
                    ' fields throws here and ends up in the error message below.
                    Dim data() As String = m_ListSelect.Value.Split("%"c)
                    Dim listId As Integer = CInt(data(2))
                    Dim listTitle As String = data(0)
                    Dim isFilterList As Boolean = CBool(data(4))
                    ' The last argument is always False for a refresh, whatever value the original
                    ' list view was opened with.
                    ViewListIssues(listId, listTitle, isFilterList, False)

            End Select

            If selectedKey <> 0 Then
                For Each row As DataGridViewRow In dgvBugNet.Rows
                    row.Selected = False
                    ' The cell value is an Object compared with an Integer, so the comparison is
                    ' late-bound. A value that cannot be converted throws and ends the loop in the
                    ' error handler.
                    If row.Cells(colIssueID.Name).Value = selectedKey Then
                        row.Selected = True
                    End If
                Next
            End If

        Catch ex As Exception
            ' Any error during the reload or the reselection ends up here, and the grid is left in
            ' whatever state it had reached.
            MsgBox("Fehler beim Aktualisieren der Anzeige!" & vbNewLine & ex.ToString(), MsgBoxStyle.Exclamation)
        End Try
    End Sub


#End Region

End Class
