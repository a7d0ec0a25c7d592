Imports BugNetDLL

''' <summary>The seven dialogs, each opened, chosen in, confirmed, and read back through DbLayer.</summary>
Public Class BugNetDialogTests
    Inherits BugNetTestBase

    ''' <summary>
    ''' Reads the issue back from the service through a DbLayer filter string, so assertions see
    ''' what was stored, not what the form still holds; Rows(0) throws when the id is not found.
    ''' </summary>
    Private Shared Function IssueRow(issueId As Integer) As DataRow
        Return DbLayer.SelectIssues("IssueId = " & issueId).Rows(0)
    End Function

    ''' <summary>
    ''' FindStringExact returns -1 when no item has exactly this text, and the assert then reports
    ''' the missing text instead of a later step failing without a clear cause.
    ''' </summary>
    Private Shared Sub Choose(combo As ComboBox, text As String)
        combo.SelectedIndex = combo.FindStringExact(text)
        Assert.True(combo.SelectedIndex >= 0, text)
    End Sub

    ''' <summary>
    ''' Clicks the OK button as a user would, so the dialog's own validation and save code run
    ''' instead of the test just setting DialogResult.
    ''' </summary>
    Private Shared Sub PressOk(form As Form)
        Part(Of Button)(form, "OK_Button").PerformClick()
    End Sub

    <Fact>
    Public Sub SolvedSetsStatusAndResolutionOfEachIssue()
        Dim issues As New Dictionary(Of Integer, KeyValuePair(Of String, String)) From {{9, New KeyValuePair(Of String, String)("Neu", "")}}
        Using dialog As New FSolved(issues, "Gelöst")
            ' Show, not ShowDialog: the form stays non-modal, so the test keeps running and can
            ' press the form's buttons itself.
            dialog.Show()
            Assert.Equal(1, Part(Of DataGridView)(dialog, "dgvIssues").Rows.Count)
            Choose(Part(Of ComboBox)(dialog, "cmbResolution"), "Behoben")
            PressOk(dialog)
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
        ' Checked after the Using block, so the assertion covers what the OK click saved through
        ' the service.
        Assert.Equal("Gelöst", IssueRow(9)("StatusName"))
        Assert.Equal("Behoben", IssueRow(9)("ResolutionName"))
    End Sub

    <Fact>
    Public Sub DialogsRefuseOkWithoutAChoice()
        ' Each dialog opens with nothing chosen or typed, so its OK must be refused; FNewIssue
        ' gets no preset project.
        Dim forms As Form() = {
            New FSolved(New Dictionary(Of Integer, KeyValuePair(Of String, String)) From {{9, New KeyValuePair(Of String, String)("Neu", "")}}, "Geschlossen"),
            New FMilestone(New Dictionary(Of Integer, String) From {{10, ""}}),
            New FAssignedUsers(New Dictionary(Of Integer, String) From {{16, ""}}),
            New FNewComment(18),
            New FIssueStatusIntern(New List(Of Integer) From {19}),
            New FNewIssue()}
        For Each dialog In forms
            dialog.Show()
            PressOk(dialog)
            ' A refusal shows a message box, which the base class timer records in Messages and
            ' closes.
            Assert.NotEqual(DialogResult.OK, dialog.DialogResult)
            dialog.Dispose()
        Next
        ' One message per dialog, recorded in the order of the forms array, so the expected texts
        ' must follow that same order.
        Assert.Equal({"Bitte eine Lösung auswählen.", "Bitte einen Meilenstein auswählen.", "Bitte einen Benutzer auswählen.", "Bitte einen Kommentar eingeben.", "Bitte einen internen Status auswählen.", "Bitte ein Projekt auswählen."}, Messages.ToArray())
        ' Cleared because BugNetTestBase.Dispose fails the test when any recorded message is left
        ' over.
        Messages.Clear()
    End Sub

    <Fact>
    Public Sub MilestoneOffersTheProjectsMilestonesAndMovesTheIssue()
        Using dialog As New FMilestone(New Dictionary(Of Integer, String) From {{10, ""}})
            dialog.Show()
            Dim combo = Part(Of ComboBox)(dialog, "cmbMilestone")
            ' Exactly two entries: only the milestones of issue 10's project in the test data are
            ' offered.
            Assert.Equal(2, combo.Items.Count)
            Choose(combo, "Version 1.1")
            PressOk(dialog)
        End Using
        Assert.Equal("Version 1.1", IssueRow(10)("MilestoneName"))
    End Sub

    <Fact>
    Public Sub AssignedUsersAssignsOrOnlyNamesTheUserForNotifications()
        Using dialog As New FAssignedUsers(New Dictionary(Of Integer, String) From {{16, ""}})
            dialog.Show()
            Choose(Part(Of ComboBox)(dialog, "cmbUser"), "Clara Wolf")
            PressOk(dialog)
        End Using
        ' The issue stores the login name, while the combo lists the user's display name.
        Assert.Equal("clara", IssueRow(16)("AssignedUsername"))

        ' Kept to prove that the notification mode leaves the issue's assignment unchanged.
        Dim before = IssueRow(15)("AssignedUsername")
        ' With UserType.NotificationAdd the dialog only reports the choice through
        ' SelectedUserName and IssueId; the issue's assigned user is not written.
        Using dialog As New FAssignedUsers(New Dictionary(Of Integer, String) From {{15, ""}}, UserType.NotificationAdd)
            dialog.Show()
            Choose(Part(Of ComboBox)(dialog, "cmbUser"), "Bernd Huber")
            PressOk(dialog)
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
            Assert.Equal("bernd", dialog.SelectedUserName)
            Assert.Equal({15}, dialog.IssueId.Keys.ToArray())
        End Using
        Assert.Equal(before, IssueRow(15)("AssignedUsername"))
    End Sub

    <Fact>
    Public Sub NewCommentIsSavedUnderTheCurrentUser()
        Using dialog As New FNewComment(18)
            dialog.Show()
            Part(Of TextBox)(dialog, "txtComment").Text = "Bitte prüfen"
            PressOk(dialog)
        End Using
        ' The comment is filed under the user set in the library settings by
        ' BugNetHost.EnsureService, not under anything chosen in the dialog.
        Assert.Contains(DbLayer.SelectComments(18).Rows.Cast(Of DataRow), Function(r) CStr(r("Comment")) = "Bitte prüfen" AndAlso CStr(r("UserName")) = "anna")
    End Sub

    <Fact>
    Public Sub IssueStatusInternAddsAStatusAndSetsIt()
        Using dialog As New FIssueStatusIntern(New List(Of Integer) From {19, 20})
            dialog.Show()
            Part(Of TextBox)(dialog, "txtNewStatus").Text = "Extern"
            ' Adding the new status also selects it in the combo, which the next assert relies on.
            Part(Of Button)(dialog, "bAddStatus").PerformClick()
            Assert.Equal("Extern", Part(Of ComboBox)(dialog, "cmbStatus").Text)
            PressOk(dialog)
        End Using
        ' Every issue in the list handed to the dialog gets the same internal status.
        Assert.Equal("Extern", IssueRow(19)("StatusIntern"))
        Assert.Equal("Extern", IssueRow(20)("StatusIntern"))
    End Sub

    <Fact>
    Public Sub NewIssueKeepsThePresetProject()
        ' ProjectId is set before Show, so loading must preselect that project, and the "_Alle
        ' Projekte" entry must not be offered.
        Using dialog As New FNewIssue() With {.ProjectId = 2}
            dialog.Show()
            Dim combo = Part(Of ComboBox)(dialog, "cmbProject")
            Assert.Equal("Beta", combo.Text)
            Assert.DoesNotContain("_Alle Projekte", combo.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("ProjectName"))))
            Choose(combo, "Gamma")
            PressOk(dialog)
            ' Choosing another project replaces the preset; 3 is the id behind "Gamma" in the test
            ' data.
            Assert.Equal(3, dialog.ProjectId)
        End Using
    End Sub

    <Fact>
    Public Sub OptionsManagesListsAndSavesTheSettings()
        ' Holds the library's settings object, so the values the dialog saves can be checked and
        ' then restored.
        Dim settings = BugNetHost.Settings()
        Using dialog As New FOptions
            dialog.Show()
            ' Lets queued work of the form's load finish before its controls are used.
            Application.DoEvents()
            Dim name = Part(Of TextBox)(dialog, "txtListName")
            ' An empty list name is refused with a message, taken from Messages here so Dispose
            ' does not fail.
            Part(Of Button)(dialog, "bListNew").PerformClick()
            Assert.Equal("Bitte einen Namen für die Liste eingeben.", Messages.Single())
            Messages.Clear()
            name.Text = "Kunde A"
            Part(Of CheckBox)(dialog, "cbFilterList").Checked = True
            Part(Of Button)(dialog, "bListNew").PerformClick()
            name.Text = "Kunde B"
            ' Renames the list just created, so afterwards only "Kunde B" exists.
            Part(Of Button)(dialog, "bListRename").PerformClick()
            ' The form takes minutes and the setting holds milliseconds: 2 × 60 × 1000 = 120000,
            ' as asserted below.
            Part(Of NumericUpDown)(dialog, "nudTimerRefresh").Value = 2
            Part(Of CheckBox)(dialog, "cbKalendarVisible").Checked = True
            PressOk(dialog)
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
            Assert.False(dialog.OnlyKalendar)
        End Using
        Dim list = DbLayer.SelectLists().Select("Name = 'Kunde B'").Single()
        Assert.True(CBool(list("IsFilterList")))
        Assert.Equal(120000, CInt(settings("TimerRefresh")))
        Assert.True(CBool(settings("KalendarVisible")))
        ' Puts the settings back and deletes the list, so later tests start from the same state;
        ' the last assert confirms the deletion.
        settings("KalendarVisible") = False
        settings("TimerRefresh") = 300000
        DbLayer.DeleteList(CInt(list("Id")))
        Assert.Empty(DbLayer.SelectLists().Select("Name = 'Kunde B'"))
    End Sub
End Class
