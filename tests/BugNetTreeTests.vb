Imports BugNetDLL

''' <summary>ucBugNet, as the example host shows it, against the service replacement.</summary>
Public Class BugNetTreeTests
    Inherits BugNetTestBase

    ''' <summary>
    ''' The tests below reach the tree only through this lookup by its designer name, so they read
    ''' the same nodes the user sees.
    ''' </summary>
    Private Shared Function Tree(control As ucBugNet) As TreeView
        Return Part(Of TreeView)(control, "trvBugNet")
    End Function

    <Fact>
    Public Sub TreeShowsCountsPerStatusPriorityTypeUserAndList()
        ' The control fills a real, shown form, and DoEvents lets its load run, so the tree is
        ' built before any node is read.
        Using window As New Form, control As New ucBugNet With {.Dock = DockStyle.Fill}
            window.Controls.Add(control)
            window.Show()
            Application.DoEvents()
            ' Root nodes are addressed by key (nStatus, nPriority, nTyp, nBenutzer,
            ' nBenutzerListen), and texts returns the captions of the children under one key.
            Dim nodes = Tree(control).Nodes
            Dim texts = Function(key As String) nodes(key).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToList()
            ' Each status row must appear as a child captioned "name open (total)". For example, a
            ' status Neu with 4 open of 6 would read "Neu 4 (6)". The expected text comes from the
            ' database layer, so the test follows whatever data it holds.
            For Each row As DataRow In DbLayer.SelectStatusCount().Rows
                Assert.Contains(row("StatusName") & " " & row("Offen") & " (" & row("Anzahl") & ")", texts("nStatus"))
            Next
            Assert.NotEmpty(texts("nPriority"))
            Assert.NotEmpty(texts("nTyp"))
            ' A user-defined list node shows its name followed by its issue count, here the list
            ' "Sprint 12" with 3 entries.
            Assert.Contains("Sprint 12 3", texts("nBenutzerListen"))
            Assert.Equal(3, nodes("nBenutzer").Nodes.Count)
            ' Status children have children of their own: under the "Neu" node, one child caption
            ' starts with the project name "Alpha ".
            Dim neu = nodes("nStatus").Nodes.Cast(Of TreeNode).First(Function(n) n.Text.StartsWith("Neu"))
            Assert.Contains(neu.Nodes.Cast(Of TreeNode), Function(n) n.Text.StartsWith("Alpha "))
        End Using
    End Sub

    <Fact>
    Public Sub OptionsTellTheHostWhetherBugNetStaysVisible()
        Using window As New Form, control As New ucBugNet With {.Dock = DockStyle.Fill}
            window.Controls.Add(control)
            window.Show()
            Application.DoEvents()
            Dim shown As New List(Of Boolean)
            ' Only the second argument of OptionsClosed is recorded: whether the tree stays
            ' visible after the dialog.
            AddHandler control.OptionsClosed, Sub(calendarVisible, bugNetVisible) shown.Add(bugNetVisible)
            For Each onlyCalendar In {False, True}
                ' The dialog handler answers the options dialog once the click opens it, setting
                ' the calendar-only box and then pressing OK.
                DialogHandler = Sub(form)
                                    Part(Of CheckBox)(form, "cbOnlyKalendar").Checked = onlyCalendar
                                    Part(Of Button)(form, "OK_Button").PerformClick()
                                End Sub
                ' The private click handler is invoked by reflection once per pass, first with
                ' onlyCalendar False, then True.
                GetType(ucBugNet).GetMethod("tsddbOptions_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {Nothing, EventArgs.Empty})
            Next
            ' An unticked calendar-only box leaves the tree visible and a ticked one hides it,
            ' recorded in that call order.
            Assert.Equal({True, False}, shown)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionCheckShowsTheNotConnectedButtonForAWrongPasswordAndAStoppedService()
        ' These are shared application settings, so each change below is undone in a Finally
        ' before a failed assert could leave it in place.
        Dim settings = BugNetHost.Settings()
        Using window As New Form, control As New ucBugNet With {.Dock = DockStyle.Fill}
            window.Controls.Add(control)
            window.Show()
            Application.DoEvents()
            Dim button = Part(Of ToolStripButton)(control, "tsbNotConnected")
            Assert.False(button.Visible)
            ' A wrong password makes CheckConnection return False. The Finally puts the working
            ' password back before the next check.
            settings("Password") = "falsch"
            Try
                Assert.False(control.CheckConnection())
            Finally
                settings("Password") = "anna123"
            End Try
            ' A failed login shows the not-connected button with the login tooltip, and the next
            ' passing check hides it again.
            Assert.True(button.Visible)
            Assert.Equal("Sie sind nicht Angemeldet!", button.ToolTipText)
            Assert.True(control.CheckConnection())
            Assert.False(button.Visible)

            ' The service stopped: nothing answers at its address.
            Dim url = settings("BugNetDLL_BugNetWebService_BugNetService")
            ' A listener on port 0 gets a free port from the system. Stopping it right away leaves
            ' a service address on which nothing answers.
            Dim probe As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
            probe.Start()
            settings("BugNetDLL_BugNetWebService_BugNetService") = "http://localhost:" & CType(probe.LocalEndpoint, System.Net.IPEndPoint).Port & "/BugNetService.asmx"
            probe.Stop()
            Try
                Assert.False(control.CheckConnection())
            Finally
                settings("BugNetDLL_BugNetWebService_BugNetService") = url
                ' The reconnect runs after the URL is restored and inside the Finally, so it also
                ' runs when the assert fails.
                DbLayer.ReConnectServiece()
            End Try
            ' An unreachable service shows the same button, but with a tooltip different from the
            ' wrong-password case.
            Assert.True(button.Visible)
            Assert.Equal("Es konnte keine Verbindung zum BugNet erstellt werden!", button.ToolTipText)
        End Using
    End Sub

    <Fact>
    Public Sub TimerRefreshShowsTheNewListCount()
        Using window As New Form, control As New ucBugNet With {.Dock = DockStyle.Fill}
            window.Controls.Add(control)
            window.Show()
            Application.DoEvents()
            Dim lists = Tree(control).Nodes("nBenutzerListen")
            ' The lambda reads the count of the list node keyed "1" on each call, so the values
            ' before and after the refresh can be compared.
            Dim count = Function() CInt(CType(lists.Nodes("1"), BugNode).Count)
            Dim before = count()
            ' Adding issue 17 to list 1 changes only the database. The tree shows the new count
            ' only after the timer handler, called by reflection, refreshes it. The Finally
            ' removes the entry again so the shared data stays as the other tests expect.
            DbLayer.InsertListIssue(17, 1)
            Try
                GetType(ucBugNet).GetMethod("tRefresh_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {Nothing, EventArgs.Empty})
                Assert.Equal(before + 1, count())
            Finally
                DbLayer.DeleteListIssue(17, 1)
            End Try
        End Using
    End Sub
End Class
