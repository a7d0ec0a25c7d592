Imports BugNetDLL

''' <summary>The service replacement driven through BugNetDLL's own DbLayer.</summary>
Public Class BugNetServiceTests
    Inherits BugNetTestBase

    ''' <summary>
    ''' The issue ids of a result table, sorted so comparisons do not depend on the row order the
    ''' service returns.
    ''' </summary>
    Private Shared Function Ids(table As DataTable) As List(Of Integer)
        Return table.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("IssueId"))).OrderBy(Function(i) i).ToList()
    End Function

    <Fact>
    Public Sub LoginChecksUserAndPassword()
        ' User name and password must match as a pair; a known password under an unknown user
        ' fails as well.
        Assert.True(DbLayer.TestLogin("anna", "anna123"))
        Assert.False(DbLayer.TestLogin("anna", "falsch"))
        Assert.False(DbLayer.TestLogin("niemand", "anna123"))
        ' TestConnect succeeds with the credentials held in the library settings.
        Assert.True(DbLayer.TestConnect())
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefusedAndShownAsError()
        ' Another user's password does not do for anna.
        Dim settings = BugNetHost.Settings()
        ' A valid password, but another user's, so the service must check it against the user and
        ' not merely that it exists.
        settings("Password") = "bernd123"
        Try
            ' The refused call does not throw into the test; DbLayer reports the error in a
            ' message box, which the base class records.
            DbLayer.InsertNewComment("anna", 20, "<p>abgelehnt</p>")
        Finally
            ' Restored in Finally, so later calls log in again as the test user.
            settings("Password") = "anna123"
        End Try
        Assert.Equal(0, DbLayer.SelectComments(20).Rows.Count)
        ' Both asserts read the one recorded message, which names the failed action and the failed
        ' login; Single also proves only one message showed.
        Assert.Contains("Fehler beim Erstellen eines Kommentars", Messages.Single())
        Assert.Contains("Anmeldung fehlgeschlagen", Messages.Single())
        Messages.Clear()
    End Sub

    <Fact>
    Public Sub EachSelectReturnsTheColumnsTheClientReads()
        ' Each key lists, separated by spaces, the column names the client reads from that table;
        ' every table must also hold at least one row.
        Dim expected As New Dictionary(Of String, DataTable) From {
            {"ProjectName ProjectId", DbLayer.SelectProjects("anna")},
            {"UserId Username Count", DbLayer.SelectProjectUsers("anna")},
            {"StatusName Anzahl Offen", DbLayer.SelectStatusCount()},
            {"PriorityName Anzahl Offen", DbLayer.SelectPriorityCount()},
            {"IssueTypeName Anzahl Offen", DbLayer.SelectTypeCount()},
            {"StatusName ProjectName ProjectID Anzahl NotClosed", DbLayer.SelectStatusCountPerProject()},
            {"PriorityName ProjectName ProjectID Anzahl NotClosed", DbLayer.SelectPriorityCountPerProject()},
            {"IssueTypeName ProjectName ProjectID Anzahl NotClosed", DbLayer.SelectTypeCountPerProject()},
            {"Id Name Count IsFilterList", DbLayer.SelectLists()},
            {"StatusId StatusName StatusImageUrl", DbLayer.SelectStatus()},
            {"priorityid PriorityName PriorityImageUrl", DbLayer.SelectPriorities()},
            {"IssueTypeId IssueTypeName IssueTypeImageUrl", DbLayer.SelectTypes()},
            {"StatusName", DbLayer.SelectAllStatus()},
            {"StatusIntern Id StatusName IssueDueDate IssueTitle CategoryName IssueTypeName MilestoneName PriorityName FullAssignedUsername ProjectName DateCreated LastUpdate FullLastUpdateUserName IssueEstimation LastUpdateUserName AssignedUsername ResolutionName ProjectId IssueId IssueDescription StatusImage PriorityImage TypeImage", DbLayer.SelectIssues("")},
            {"Comment DateCreated FullUserName UserName", DbLayer.SelectComments(1)},
            {"FileName FileSize Description UserName FullUserName DateCreated IssueAttachmentId", DbLayer.SelectAttachments(1)},
            {"Id Created FullUsername IssuId MailHeader Mail", DbLayer.SelectMails(1)},
            {"NotificationDisplayName NotificationEmail", DbLayer.SelectNotifications(1)},
            {"Status Project Milestone Category Priority Assigned Type SearchText", DbLayer.SelectListFilter(2)}}
        For Each pair In expected
            Assert.True(pair.Value.Rows.Count > 0, pair.Key)
            For Each column In pair.Key.Split(" "c)
                Assert.True(pair.Value.Columns.Contains(column), column & " in " & pair.Key)
            Next
        Next
        ' SelectAllStatus has exactly one row more than SelectStatus, and SelectOpenStatus must
        ' leave out at least one status.
        Assert.Equal(DbLayer.SelectStatus().Rows.Count + 1, DbLayer.SelectAllStatus().Rows.Count)
        Assert.True(DbLayer.SelectOpenStatus().Rows.Count < DbLayer.SelectAllStatus().Rows.Count)
        ' Issue 1's description comes back as the stored HTML text.
        Assert.Equal("<p>Absturz beim Speichern</p><p>Schritte zum Nachstellen: ...</p>", DbLayer.SelectDescription(1))
        ' OpenAttachment returns the attachment's file name.
        Assert.Equal("log.txt", DbLayer.OpenAttachment(1))
    End Sub

    <Fact>
    Public Sub CountsAreComputedFromTheIssues()
        ' Every count below is checked against a recount over the full, unfiltered issue table.
        Dim issues = DbLayer.SelectIssues("")
        Dim counts = DbLayer.SelectStatusCount()
        For Each row As DataRow In counts.Rows
            Dim name = CStr(row("StatusName"))
            ' Anzahl must equal the number of issues having that status name.
            Assert.Equal(issues.Select("StatusName = '" & name & "'").Length, CInt(row("Anzahl")))
        Next
        Dim open = DbLayer.SelectOpenStatus().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("StatusName"))).ToList()
        ' The Offen column summed over all statuses equals the number of issues whose status is
        ' one of the open statuses.
        Assert.Equal(issues.Rows.Cast(Of DataRow).Count(Function(r) open.Contains(CStr(r("StatusName")))), counts.Rows.Cast(Of DataRow).Sum(Function(r) CInt(r("Offen"))))
        Dim perProject = DbLayer.SelectPriorityCountPerProject()
        ' The per-project priority counts add up to the total number of issues.
        Assert.Equal(issues.Rows.Count, perProject.Rows.Cast(Of DataRow).Sum(Function(r) CInt(r("Anzahl"))))
    End Sub

    <Fact>
    Public Sub FilterWithIncludeExcludeAndDateParts()
        Dim all = DbLayer.SelectIssues("")
        Dim since = New Date(2026, 11, 1)
        ' The expected ids are computed in memory from the unfiltered table with the same
        ' conditions, then compared with the service's result for the filter string.
        Dim expected = all.Rows.Cast(Of DataRow).Where(Function(r) (CStr(r("ProjectName")) = "Alpha" OrElse CStr(r("ProjectName")) = "Beta") AndAlso CStr(r("StatusName")) <> "Neu" AndAlso CDate(r("DateCreated")) >= since).Select(Function(r) CInt(r("IssueId"))).OrderBy(Function(i) i).ToList()
        ' Written as a DataTable-style expression: grouped ORs, <> to exclude a value and a #...#
        ' date literal.
        Dim filtered = DbLayer.SelectIssues("(ProjectName = 'Alpha' OR ProjectName = 'Beta') AND (StatusName <> 'Neu') AND (DateCreated >= #11/01/2026 00:00:00#)")
        Assert.NotEmpty(expected)
        ' Makes sure the filter actually excluded some issues, so the equality below is not met
        ' trivially.
        Assert.True(expected.Count < all.Rows.Count)
        Assert.Equal(expected, Ids(filtered))
        ' A filter matching nothing returns an empty table, not an error.
        Assert.Equal(0, DbLayer.SelectIssues("IssueId = -1").Rows.Count)
        ' Issues without a milestone are found as "Unassigned", as the filter boxes name them.
        Dim none = DbLayer.SelectIssues("MilestoneName = 'Unassigned'")
        Assert.NotEmpty(none.Rows)
        ' Issues without a milestone carry an empty MilestoneName, yet filtering on "Unassigned"
        ' returns exactly those ids.
        Assert.Equal(all.Rows.Cast(Of DataRow).Where(Function(r) CStr(r("MilestoneName")) = "").Select(Function(r) CInt(r("IssueId"))).ToList(), Ids(none))
    End Sub

    <Fact>
    Public Sub ListIssueInsertAndDeleteChangeTheListAndItsCount()
        ' Reads the Count that SelectLists reports for list 1, fresh on each call.
        Dim count = Function() CInt(DbLayer.SelectLists().Select("Id = 1")(0)("Count"))
        Dim before = count()
        DbLayer.InsertListIssue(11, 1)
        Assert.Equal(before + 1, count())
        Assert.Contains(11, Ids(DbLayer.SelectListIssues(1, "")))
        ' Issue 11 is in the list but not in status "Neu", so the filter argument narrows the
        ' list's members.
        Assert.DoesNotContain(11, Ids(DbLayer.SelectListIssues(1, "StatusName = 'Neu'")))
        DbLayer.DeleteListIssue(11, 1)
        Assert.Equal(before, count())
        Assert.DoesNotContain(11, Ids(DbLayer.SelectListIssues(1, "")))
    End Sub

    <Fact>
    Public Sub CommentMailNotificationColumnViewAndListFilterRoundTrips()
        ' The stored comment carries the full user name, looked up from the login name passed in.
        DbLayer.InsertNewComment("anna", 13, "<p>Neu</p>")
        Assert.Contains(DbLayer.SelectComments(13).Rows.Cast(Of DataRow), Function(r) CStr(r("Comment")) = "<p>Neu</p>" AndAlso CStr(r("FullUserName")) = "Anna Berger")

        Dim mail = Text.Encoding.UTF8.GetBytes("Subject: Test" & vbCrLf & vbCrLf & "Inhalt")
        DbLayer.InsertMail("anna", 13, New Date(2026, 12, 14, 9, 0, 0), mail, "Test")
        Dim stored = DbLayer.SelectMails(13).Rows.Cast(Of DataRow).Single()
        ' The stored mail bytes come back unchanged.
        Assert.Equal(mail, CType(stored("Mail"), Byte()))
        DbLayer.DeleteMail(CInt(stored("Id")))
        Assert.Equal(0, DbLayer.SelectMails(13).Rows.Count)

        ' The notification is added by login name and listed with that user's e-mail address.
        DbLayer.InsertNotification("clara", 13)
        Assert.Contains(DbLayer.SelectNotifications(13).Rows.Cast(Of DataRow), Function(r) CStr(r("NotificationEmail")) = "clara@example.org")
        DbLayer.DeleteNotification("clara", 13)
        Assert.Equal(0, DbLayer.SelectNotifications(13).Rows.Count)

        Dim settings = BugNetHost.Settings()
        ' The password in the settings is switched to the one matching the user passed to these
        ' calls, and restored in Finally.
        settings("Password") = "clara123"
        Try
            DbLayer.InsertColumnView("clara", "colTitle", 250, True, "2")
            DbLayer.InsertColumnView("clara", "colId", 40, False, "1")
            ' A second write for the same column replaces the earlier row, so colTitle appears
            ' once, with width 300.
            DbLayer.InsertColumnView("clara", "colTitle", 300, True, "2")
        Finally
            settings("Password") = "anna123"
        End Try
        Dim view = DbLayer.SelectColumnView("clara")
        ' Exactly two rows, colId first.
        Assert.Equal({"colId", "colTitle"}, view.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ColumnName"))).ToArray())
        Assert.Equal(300, CInt(view.Rows(1)("Width")))

        ' Empty strings leave those filter parts unset; Single below shows list 2 keeps one filter
        ' row, this insert replacing any earlier one.
        DbLayer.InsertListFilter(2, "Neu", "Beta", "", "", "Hoch", "", "", "Export")
        Dim filter = DbLayer.SelectListFilter(2).Rows.Cast(Of DataRow).Single()
        Assert.Equal("Beta", filter("Project"))
        Assert.Equal("Export", filter("SearchText"))
    End Sub

    <Fact>
    Public Sub StatusMilestoneAndHistoryUpdatesAreSeenBySelectIssues()
        ' Takes the old and the new status; the issue's last-update user becomes the user logged
        ' in through the settings.
        DbLayer.UpdateStatus(14, "Neu", "Test")
        DbLayer.UpdateMileStone(14, "Release 2027", "", "Release 2027")
        Dim row = DbLayer.SelectIssues("IssueId = 14").Rows.Cast(Of DataRow).Single()
        Assert.Equal("Test", row("StatusName"))
        Assert.Equal("Release 2027", row("MilestoneName"))
        Assert.Equal("anna", row("LastUpdateUserName"))
        ' InsertNewIssueHistory returns True once the entry is written, and SelectHistory then
        ' lists it.
        Assert.True(DbLayer.InsertNewIssueHistory(14, "anna", "Status", "Neu", "Test"))
        Assert.Contains(DbLayer.SelectHistory(14).Rows.Cast(Of DataRow), Function(r) CStr(r("NewValue")) = "Test")
    End Sub
End Class
