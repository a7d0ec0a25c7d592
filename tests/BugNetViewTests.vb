Imports BugNetDLL

''' <summary>The list windows that ucBugNet opens, driven as a user drives them.</summary>
Public Class BugNetViewTests
    Inherits BugNetTestBase

    ''' <summary>Double-clicks the child of a root node whose value text is the given label.</summary>
    Private Shared Function Open(control As ucBugNet, root As String, label As String) As FBugView
        ' Children are matched on ValueText, the caption without its count suffix, so "Neu" is
        ' found whatever its count is.
        Dim node = Part(Of TreeView)(control, "trvBugNet").Nodes(root).Nodes.Cast(Of BugNode).First(Function(n) n.ValueText = label)
        Dim before = control.OpenForms.Count
        ' NodeDblClick is private and takes the node. The assert then checks that exactly one
        ' window was added to OpenForms, and the last value is returned as the window just opened.
        GetType(ucBugNet).GetMethod("NodeDblClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {node})
        Assert.Equal(before + 1, control.OpenForms.Count)
        Return control.OpenForms.Values.Last()
    End Function

    ''' <summary>Closes the host window and every list window it opened.</summary>
    Private Shared Sub Close(window As (Form, ucBugNet))
        ' Disposing the host form takes the control with it. List windows are separate top-level
        ' forms, so they are closed one by one from a copied list, because closing a form changes
        ' Application.OpenForms while it is being iterated.
        window.Item1.Dispose()
        For Each f In Application.OpenForms.OfType(Of FBugView).ToList()
            f.Close()
        Next
    End Sub

    Private Shared Function TableIds(table As DataTable) As List(Of Integer)
        ' The ids are sorted ascending so that a comparison ignores the order in which the table
        ' holds its rows.
        Return table.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("IssueId"))).OrderBy(Function(i) i).ToList()
    End Function

    Private Shared Function Rows(view As FBugView) As List(Of DataRow)
        ' The rows are taken from the grid through each DataRowView, so what the grid currently
        ' shows is what the tests check.
        Return Grid(view).Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView).Row).ToList()
    End Function

    ''' <summary>
    ''' Returns the host form and its control as a pair. The caller must dispose the form, either
    ''' through Close or in a Finally.
    ''' </summary>
    Private Shared Function Host() As (Form, ucBugNet)
        Dim window As New Form
        Dim control As New ucBugNet With {.Dock = DockStyle.Fill}
        window.Controls.Add(control)
        window.Show()
        Application.DoEvents()
        Return (window, control)
    End Function

    <Fact>
    Public Sub EachKindOfNodeOpensItsListAndTheWindowsComeBackAfterARestart()
        Dim settings = BugNetHost.Settings()
        Dim keys As List(Of String)
        ' The open status names are read first, because the priority list is expected to show only
        ' issues in these statuses.
        Dim openStatus = DbLayer.SelectOpenStatus().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("StatusName"))).ToList()
        Dim first = Host()
        Try
            Dim control = first.Item2
            Dim status = Open(control, "nStatus", "Neu")
            ' A status list must show exactly as many issues as the database layer reports for
            ' that status, and only that status.
            Assert.Equal(DbLayer.SelectIssues("StatusName = 'Neu'").Rows.Count, Rows(status).Count)
            Assert.All(Rows(status), Sub(r) Assert.Equal("Neu", r("StatusName")))
            Dim priority = Open(control, "nPriority", "Hoch")
            Assert.NotEmpty(Rows(priority))
            Assert.All(Rows(priority), Sub(r) Assert.True(CStr(r("PriorityName")) = "Hoch" AndAlso openStatus.Contains(CStr(r("StatusName")))))
            Dim type = Open(control, "nTyp", "Fehler")
            Assert.All(Rows(type), Sub(r) Assert.Equal("Fehler", r("IssueTypeName")))
            Dim user = Open(control, "nBenutzer", "bernd")
            Assert.NotEmpty(Rows(user))
            Assert.All(Rows(user), Sub(r) Assert.Equal("bernd", r("AssignedUsername")))
            Dim list = Open(control, "nBenutzerListen", "Sprint 12")
            ' A user-defined list shows the issues that the database holds for list id 1.
            Assert.Equal(TableIds(DbLayer.SelectListIssues(1, "")), Ids(list))
            ' This size is saved with the window and must come back after the restart below.
            list.Size = New Size(900, 500)
            ' The keys are kept to check later that the restored windows come back in the same
            ' order.
            keys = control.OpenForms.Keys.ToList()
            ' AddinSave writes the open windows to the settings, including LastOpenForms, which is
            ' checked after the host is gone.
            control.AddinSave()
            ' The pages are application settings: a save and a reload keep them.
            Dim url = settings("BugNetDLL_BugNetWebService_BugNetService")
            ' Reload reads the saved settings back, which would drop the service URL set for the
            ' tests, so it is written again right after.
            settings.Reload()
            settings("BugNetDLL_BugNetWebService_BugNetService") = url
            Assert.Equal("http://localhost:8080/Issues/IssueDetail.aspx?id=", settings("IssuePage"))
        Finally
            first.Item1.Dispose()
        End Try
        For Each f In Application.OpenForms.OfType(Of FBugView).ToList()
            f.Close()
        Next
        ' LastOpenForms holds "$"-separated records. Records equal to ";" are skipped, and the
        ' five windows opened above must remain.
        Assert.Equal(5, CStr(settings("LastOpenForms")).Split("$"c).Count(Function(r) r <> ";"))

        ' A second host reads LastOpenForms as it loads and reopens the windows from it.
        Dim second = Host()
        Try
            Dim restored = second.Item2.OpenForms
            Assert.Equal(keys, restored.Keys.ToList())
            Dim list = restored.Values.Last()
            Assert.Equal(New Size(900, 500), list.Size)
            Assert.Equal(TableIds(DbLayer.SelectListIssues(1, "")), Ids(list))
            ' The last restored window is the user list again, with its list id and its user-list
            ' flag.
            Assert.Equal(1, list.ListId)
            Assert.True(list.IsUserdefineList)
        Finally
            Close(second)
            ' Clearing LastOpenForms keeps hosts in other tests from reopening these windows.
            settings("LastOpenForms") = ""
        End Try
    End Sub

    Private Shared Function Box(view As FBugView, name As String) As TORTERIO.CheckBoxComboBox.CheckBoxComboBox
        Return Part(Of TORTERIO.CheckBoxComboBox.CheckBoxComboBox)(view, name)
    End Function

    Private Shared Function GetFilter(view As FBugView) As String
        ' GetFilter is private. Its string shows the effect of each box at once, before the
        ' reloaded rows arrive.
        Return CStr(GetType(FBugView).GetMethod("GetFilter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, Nothing))
    End Function

    ''' <summary>Runs posted callbacks on the thread that made it, when that thread pumps its messages.</summary>
    Private Class ThreadContext
        Inherits Threading.SynchronizationContext
        ''' <summary>
        ''' The control's handle is created on the constructing thread, so BeginInvoke queues
        ''' callbacks to that thread's message queue, where DoEvents runs them.
        ''' </summary>
        Private ReadOnly m_Control As New Control

        Public Sub New()
            m_Control.CreateControl()
        End Sub

        ''' <summary>
        ''' Only Post is overridden, so Send keeps the base behavior.
        ''' </summary>
        Public Overrides Sub Post(d As Threading.SendOrPostCallback, state As Object)
            m_Control.BeginInvoke(d, state)
        End Sub
    End Class

    <Fact>
    Public Sub FilterBoxesAndDateRangeReloadAStatusList()
        ' As under Application.Run, the window posts its reloads to the UI thread's context, which
        ' DoEvents runs. Mono's WindowsFormsSynchronizationContext posts to the thread that first
        ' used it, and xunit may run this test on another, so the context here posts to this thread.
        Dim context = Threading.SynchronizationContext.Current
        ' With AutoInstall off, creating controls does not replace this context with a Windows
        ' Forms one. Both the context and the flag are restored in the Finally.
        WindowsFormsSynchronizationContext.AutoInstall = False
        Threading.SynchronizationContext.SetSynchronizationContext(New ThreadContext())
        Dim window = Host()
        Try
            Dim view = Open(window.Item2, "nStatus", "Neu")
            Dim projects = Box(view, "cbcbProject")
            ' A fresh list starts with the "_Alle Projekte" entry ticked, so no project filter
            ' applies.
            Assert.True(projects.CheckBoxItems.Single(Function(i) i.ComboBoxItem.Name = "_Alle Projekte").Checked)
            ' Ticking one project adds an equality filter for it and unticks the all-projects
            ' entry.
            projects.CheckBoxItems.Single(Function(i) i.ComboBoxItem.Name = "Beta").Checked = True
            Assert.Contains("(ProjectName = 'Beta')", GetFilter(view))
            Assert.False(projects.CheckBoxItems.Single(Function(i) i.ComboBoxItem.Name = "_Alle Projekte").Checked)
            ' Reloads arrive as posted callbacks, so WaitFor keeps pumping until the grid shows
            ' only Beta rows. The label names the wait in a failure message.
            WaitFor(Function() Rows(view).All(Function(r) CStr(r("ProjectName")) = "Beta"), "Beta")
            Assert.NotEmpty(Rows(view))

            ' Setting the project check box to indeterminate turns the same selection into an
            ' exclusion.
            Part(Of CheckBox)(view, "cbFProjekte").CheckState = CheckState.Indeterminate
            Assert.Contains("(ProjectName <> 'Beta')", GetFilter(view))
            WaitFor(Function() Rows(view).Count > 0 AndAlso Rows(view).All(Function(r) CStr(r("ProjectName")) <> "Beta" AndAlso CStr(r("StatusName")) = "Neu"), "nicht Beta")

            ' The picker is set before cbFVon is ticked, so the filter built on the tick already
            ' uses that day as the lower bound for DateCreated.
            Part(Of DateTimePicker)(view, "dtpVonDate").Value = New Date(2026, 11, 1)
            Part(Of CheckBox)(view, "cbFVon").CheckState = CheckState.Checked
            Assert.Contains("DateCreated >= #11/01/2026 00:00:00#", GetFilter(view))
            WaitFor(Function() Rows(view).All(Function(r) CDate(r("DateCreated")) >= New Date(2026, 11, 1)), "Datum")
            ' The final rows must equal the database result for all three conditions combined:
            ' status, project exclusion and date bound.
            Assert.Equal(TableIds(DbLayer.SelectIssues("StatusName = 'Neu' AND ProjectName <> 'Beta' AND DateCreated >= #11/01/2026#")), Ids(view))
        Finally
            Threading.SynchronizationContext.SetSynchronizationContext(context)
            WindowsFormsSynchronizationContext.AutoInstall = True
            Close(window)
        End Try
    End Sub

    <Fact>
    Public Sub RowsDroppedIntoAUserListAreAddedAndRemovedAgain()
        Dim window = Host()
        Try
            Dim control = window.Item2
            Dim list = Open(control, "nBenutzerListen", "Sprint 12")
            Dim status = Open(control, "nStatus", "Rückfrage")
            ' The first row in the status list whose issue is not yet in the user list is dragged,
            ' so the drop has to add it.
            Dim dropped = Grid(status).Rows.Cast(Of DataGridViewRow).First(Function(r) Not Ids(list).Contains(CInt(r.Cells("colIssueID").Value)))
            Dim issueId = CInt(dropped.Cells("colIssueID").Value)
            Grid(status).ClearSelection()
            dropped.Selected = True
            ' The DataObject carries the source grid's selected rows, as a real drag would. The
            ' drop handler is called directly on the target window with a Copy effect.
            Dim data As New DataObject(Grid(status).SelectedRows)
            Dim drop = GetType(FBugView).GetMethod("dgvBugNet_DragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            drop.Invoke(list, {Grid(list), New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
            Assert.Contains(issueId, Ids(list))
            ' The drop is written to the database, not only to the grid.
            Assert.Contains(issueId, TableIds(DbLayer.SelectListIssues(1, "")))

            ' Removing the same issue through the context menu returns list 1 to its earlier
            ' content, both on screen and in the database.
            SelectIssue(list, issueId)
            Part(Of ToolStripMenuItem)(list, "tsmiRemove").PerformClick()
            Assert.DoesNotContain(issueId, Ids(list))
            Assert.DoesNotContain(issueId, TableIds(DbLayer.SelectListIssues(1, "")))
        Finally
            Close(window)
        End Try
    End Sub

    <Fact>
    Public Sub DetailTabsShowTheSelectedIssue()
        Dim window = Host()
        Try
            Dim view = Open(window.Item2, "nPriority", "Blocker")
            ' Once issue 1 is selected, the tab captions carry the counts of its attachments,
            ' mails and notifications.
            SelectIssue(view, 1)
            Dim tabs = Part(Of TabControl)(view, "tcProperties").TabPages.Cast(Of TabPage).Select(Function(t) t.Text).ToList()
            Assert.Contains("Anhänge (2)", tabs)
            Assert.Contains("Mails (1)", tabs)
            Assert.Contains("Benachrichtigungen (2)", tabs)
            Assert.True(Part(Of DataGridView)(view, "dgvComments").Rows.Count >= 2)
            ' The comments grid must hold at least two comments, one of them containing the
            ' expected text.
            Assert.Contains(Part(Of DataGridView)(view, "dgvComments").Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("colComCommand").Value).Contains("großen Dateien"))
        Finally
            Close(window)
        End Try
    End Sub

    <Fact>
    Public Sub ColumnLayoutSurvivesItsSerializedForm()
        Dim window = Host()
        Try
            Dim view = Open(window.Item2, "nTyp", "Idee")
            Dim title = Grid(view).Columns("colTitle")
            Dim order = Function() Grid(view).Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.Name).ToList()
            ' Width and position are set, saved, then changed again, so restoring from the saved
            ' string has to undo the second change.
            title.Width = 321
            title.DisplayIndex = 0
            Dim savedOrder = order()
            Dim saved = view.GetSerializedColumnWidth()
            title.Width = 50
            title.DisplayIndex = 5
            view.SetSerializedColumnWidth(saved)
            Assert.Equal(321, title.Width)
            ' Only the first visible column is compared, because that is where the title column
            ' was moved.
            Assert.Equal(savedOrder(0), order()(0))
        Finally
            Close(window)
        End Try
    End Sub

    ''' <summary>Selects one issue, then answers each dialog that a menu entry or button opens, once.</summary>
    Private Shared Sub Act(view As FBugView, issueId As Integer, entry As ToolStripItem, answer As Action(Of Form))
        SelectIssue(view, issueId)
        ' Each dialog is answered at most once, even if it is shown again. Single then requires
        ' that exactly one dialog appeared.
        Dim answered As New HashSet(Of Form)
        DialogHandler = Sub(form)
                            If answered.Add(form) Then answer(form)
                        End Sub
        entry.PerformClick()
        Assert.Single(answered)
    End Sub

    Private Shared Sub Choose(form As Form, combo As String, text As String)
        Dim box = Part(Of ComboBox)(form, combo)
        ' FindStringExact selects the entry with exactly this text before OK confirms it.
        box.SelectedIndex = box.FindStringExact(text)
        Part(Of Button)(form, "OK_Button").PerformClick()
    End Sub

    <Fact>
    Public Sub ContextMenuAndNotificationButtonsGoThroughTheirDialogs()
        Dim window = Host()
        Try
            Dim view = Open(window.Item2, "nPriority", "Normal")
            ' Each call reads the issue from the database again, so the asserts see what the
            ' dialogs wrote.
            Dim issue = Function(id As Integer) DbLayer.SelectIssues("IssueId = " & id).Rows(0)
            Act(view, 8, Part(Of ToolStripMenuItem)(view, "tsmiToMileStone"), Sub(f) Choose(f, "cmbMilestone", "Phase 1"))
            Assert.Equal("Phase 1", issue(8)("MilestoneName"))
            Act(view, 8, Part(Of ToolStripMenuItem)(view, "tsmiAssigneUser"), Sub(f) Choose(f, "cmbUser", "Clara Wolf"))
            ' The user box shows display names, while the issue stores the login name, which is
            ' what is compared here.
            Assert.Equal("clara", issue(8)("AssignedUsername"))
            Act(view, 8, Part(Of ToolStripMenuItem)(view, "tsmiInternenStatusSetzen"), Sub(f) Choose(f, "cmbStatus", "Eingeplant"))
            Assert.Equal("Eingeplant", issue(8)("StatusIntern"))
            Act(view, 8, Part(Of ToolStripMenuItem)(view, "tsmiAddComment"), Sub(f)
                                                                               Part(Of TextBox)(f, "txtComment").Text = "Aus dem Kontextmenü"
                                                                               Part(Of Button)(f, "OK_Button").PerformClick()
                                                                           End Sub)
            Assert.Contains(DbLayer.SelectComments(8).Rows.Cast(Of DataRow), Function(r) CStr(r("Comment")) = "Aus dem Kontextmenü")

            ' Adding and removing a notification are both checked through the e-mail addresses
            ' stored for issue 8.
            Dim notified = Function() DbLayer.SelectNotifications(8).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("NotificationEmail"))).ToList()
            Act(view, 8, Part(Of ToolStripButton)(view, "tsbAddNotification"), Sub(f) Choose(f, "cmbUser", "Clara Wolf"))
            Assert.Contains("clara@example.org", notified())
            Act(view, 8, Part(Of ToolStripButton)(view, "tspDeleteNotification"), Sub(f) Choose(f, "cmbUser", "Clara Wolf"))
            Assert.DoesNotContain("clara@example.org", notified())

            ' A status from the Status menu goes through its one dialog; the list is refreshed, no other dialog opens.
            Act(view, 11, Part(Of ToolStripMenuItem)(view, "tsmiStatus").DropDownItems("tsmiZurückgestellt"),
                Sub(f) If f.GetType().Name = "FSolved" Then Choose(f, "cmbResolution", "Wie vorgesehen") Else f.Close())
            ' In the Act call above, any dialog other than FSolved is closed unanswered but still
            ' counted, so a second dialog would fail Single.
            Assert.Equal("Wie vorgesehen", issue(11)("ResolutionName"))

            ' Solved and closed issues leave the list (closed statuses are filtered out) after the refresh.
            Act(view, 8, Part(Of ToolStripMenuItem)(view, "tsmiSolved"), Sub(f) Choose(f, "cmbResolution", "Doppelt"))
            ' Solving stores the new status and the chosen resolution together, and closing,
            ' checked next, does the same with its own status.
            Assert.Equal({"Gelöst", "Doppelt"}, {issue(8)("StatusName"), issue(8)("ResolutionName")})
            Act(view, 18, Part(Of ToolStripMenuItem)(view, "tsmiClosed"), Sub(f) Choose(f, "cmbResolution", "Behoben"))
            Assert.Equal({"Geschlossen", "Behoben"}, {issue(18)("StatusName"), issue(18)("ResolutionName")})
            ' Both issues are gone from the grid after the refresh that follows each dialog.
            Assert.DoesNotContain(8, Ids(view))
            Assert.DoesNotContain(18, Ids(view))
        Finally
            Close(window)
        End Try
    End Sub
End Class

''' <summary>The parts of the tree and the issue table that need no window.</summary>
Public Class BugNetPartsTests
    <Fact>
    Public Sub BugNodeCountReplacesItsSuffixAndExpandByNameFindsDescendants()
        ' BugNode takes a caption, a key and an optional count, and its Text is the caption
        ' followed by the count.
        Dim root As New BugNode("Status", "nStatus")
        Dim child As New BugNode("Neu", "nNeu", "5")
        root.Nodes.Add(child)
        child.Nodes.Add(New BugNode("Alpha", "1", "2 (2)"))
        Assert.Equal("Neu 5", child.Text)
        ' Setting Count replaces the old suffix rather than appending to it, while ValueText stays
        ' the bare caption.
        child.Count = "7"
        Assert.Equal("Neu 7", child.Text)
        Assert.Equal("Neu", child.ValueText)
        Using tree As New TreeView
            tree.Nodes.Add(root)
            ' The key is matched without regard to case: "NNEU" finds the child keyed "nNeu" under
            ' the root and expands it.
            root.ExpandByName("NNEU")
            Assert.True(child.IsExpanded)
        End Using
    End Sub
End Class
