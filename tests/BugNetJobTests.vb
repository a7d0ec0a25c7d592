Imports BugNetDLL
Imports NPOI.HSSF.UserModel

''' <summary>The remaining jobs of ucBugNet and its list windows, driven through their own controls.</summary>
Public Class BugNetJobTests
    Inherits BugNetTestBase

    ''' <summary>
    ''' Binding flags for reaching the non-public event handlers and methods of the tested controls.
    ''' </summary>
    Private Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    Private m_Window As Form
    Private m_Control As ucBugNet

    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test gets its own host window with the
    ''' user control filling it; DoEvents lets the control load before Open searches its tree.
    ''' </summary>
    Public Sub New()
        m_Window = New Form
        m_Control = New ucBugNet With {.Dock = DockStyle.Fill}
        m_Window.Controls.Add(m_Control)
        m_Window.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Disposes the host window and closes every list window still open, so no window carries over
    ''' into the next test.
    ''' </summary>
    Private Sub CloseWindows()
        m_Window.Dispose()
        For Each f In Application.OpenForms.OfType(Of FBugView).ToList()
            f.Close()
        Next
    End Sub

    ''' <summary>
    ''' Calls a private event handler by name with hand-built event arguments, as if the event had
    ''' fired on the control.
    ''' </summary>
    Private Shared Sub Invoke(target As Object, name As String, ParamArray args As Object())
        target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Sub

    ''' <summary>
    ''' Finds the child node under the given root whose ValueText equals the label, runs the
    ''' control's double-click handler on it, and returns the last entry of the control's OpenForms
    ''' as the window just opened.
    ''' </summary>
    Private Function Open(root As String, label As String) As FBugView
        Dim node = Part(Of TreeView)(m_Control, "trvBugNet").Nodes(root).Nodes.Cast(Of BugNode).First(Function(n) n.ValueText = label)
        Invoke(m_Control, "NodeDblClick", node)
        Return m_Control.OpenForms.Values.Last()
    End Function

    <Fact>
    Public Sub SearchBoxFiltersTheListAndImageColumnsSortByName()
        Try
            Dim view = Open("nTyp", "Fehler")
            Dim all = Ids(view).Count
            ' The text box sits inside the filter box control, so Part is applied twice to reach
            ' it.
            Part(Of TextBox)(Part(Of TORTERIO.DataGridFilterBox)(view, "dgfbFilter"), "txtFilter").Text = "Speichern"
            ' Filtering hides rows instead of removing them, so visible rows are counted; WaitFor
            ' pumps messages for up to ten seconds until exactly one is visible.
            WaitFor(Function() Grid(view).Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Visible) = 1)
            ' Together with the single visible row, this shows the filter narrowed a longer list.
            Assert.True(all > 1)

            Dim statusImage = Grid(view).Columns("colStatusImage").Index
            ' Row index -1 makes this a header click on the status image column; the handler sorts
            ' the grid by the colStatus text column instead.
            Invoke(view, "dgvBugNet_ColumnHeaderMouseClick", Grid(view), New DataGridViewCellMouseEventArgs(statusImage, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
            Assert.Equal("colStatus", Grid(view).SortedColumn.Name)
            Assert.Equal(SortOrder.Ascending, Grid(view).SortOrder)
            ' A second click on the same header reverses the order to descending.
            Invoke(view, "dgvBugNet_ColumnHeaderMouseClick", Grid(view), New DataGridViewCellMouseEventArgs(statusImage, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
            Assert.Equal(SortOrder.Descending, Grid(view).SortOrder)
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub ListFilterIsSavedReloadedAndListsSwitch()
        Try
            ' The user list "Meine Filter"; its filter is stored under list id 2, as the next
            ' assert reads.
            Dim view = Open("nBenutzerListen", "Meine Filter")
            Dim status = Part(Of TORTERIO.CheckBoxComboBox.CheckBoxComboBox)(view, "cbcbStatus")
            ' Ticks or unticks one status, found by its item name.
            Dim check = Sub(name As String, value As Boolean) status.CheckBoxItems.Single(Function(i) i.ComboBoxItem.Name = name).Checked = value
            ' Leaves only "Rückfrage" checked, so the saved Status filter holds just that name.
            For Each item In status.CheckBoxItems
                item.Checked = CStr(item.ComboBoxItem.Name) = "Rückfrage"
            Next
            Part(Of Button)(view, "bSaveFilter").PerformClick()
            Assert.Equal("Rückfrage", DbLayer.SelectListFilter(2).Rows(0)("Status"))
            ' Moves the boxes away from the saved state, so the reload has to restore it.
            check("Rückfrage", False)
            check("Neu", True)
            Part(Of Button)(view, "bReloadList").PerformClick()
            Assert.Equal({"Rückfrage"}, status.CheckBoxItems.Where(Function(i) i.Checked).Select(Function(i) CStr(i.ComboBoxItem.Name)).ToArray())

            ' Choosing another list in the combo switches the window's ListId and title to list 1.
            Part(Of ComboBox)(view, "cmbLists").SelectedValue = 1
            Assert.Equal(1, view.ListId)
            Assert.Contains("Sprint 12", view.Text)
            ' The other list is shown through the filter boxes as they stand.
            Dim members = DbLayer.SelectListIssues(1, "").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("IssueId"))).ToList()
            ' Every shown id must belong to list 1; the filter boxes as they stand can only narrow
            ' that set.
            Assert.All(Ids(view), Sub(i) Assert.Contains(i, members))
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub ColumnConfigurationChangesTheGridAndIsStored()
        Try
            Dim view = Open("nStatus", "In Arbeit")
            ' Remembers which column sits at display position 10, to prove that saving the
            ' configuration keeps the column order.
            Dim tenth = Grid(view).Columns.Cast(Of DataGridViewColumn).Single(Function(c) c.DisplayIndex = 10).Name
            Using config As New FColumnConfig(view)
                config.Show()
                Application.DoEvents()
                Dim columns = Part(Of DataGridView)(config, "dgvColumns")
                Dim rows = columns.Rows.Cast(Of DataGridViewRow)
                ' The width is typed into the cell's own NumericUpDown editor.
                columns.CurrentCell = rows.Single(Function(r) CStr(r.Cells("colSpaltenName").Value) = "colTitle").Cells("colWidth")
                ' BeginEdit returns True only when the cell entered edit mode, so EditingControl
                ' exists for the cast.
                Assert.True(columns.BeginEdit(True))
                CType(columns.EditingControl, NumericUpDown).Value = 333
                Assert.True(columns.EndEdit())
                ' A width typed straight into a cell, as the grid gets the keys, replaces the old one.
                columns.CurrentCell = rows.Single(Function(r) CStr(r.Cells("colSpaltenName").Value) = "colMileStone").Cells("colWidth")
                ' ProcessKeyEventArgs is protected, so it is reached by reflection; each character
                ' is sent as WM_KEYDOWN (&H100) and then WM_CHAR (&H102), as real typing would be.
                Dim press = GetType(Control).GetMethod("ProcessKeyEventArgs", Flags)
                For Each key In "260"
                    press.Invoke(columns, {Message.Create(columns.Handle, &H100, New IntPtr(AscW(key)), IntPtr.Zero)})
                    press.Invoke(columns, {Message.Create(columns.Handle, &H102, New IntPtr(AscW(key)), IntPtr.Zero)})
                Next
                ' After the keys 2, 6 and 0 the cell holds 260 in place of its old width, as the
                ' stored view confirms below.
                Assert.True(columns.EndEdit())
                ' Unticking colVisible for colCategory must hide that grid column after OK.
                rows.Single(Function(r) CStr(r.Cells("colSpaltenName").Value) = "colCategory").Cells("colVisible").Value = False
                Part(Of Button)(config, "OK_Button").PerformClick()
            End Using
            Assert.Equal(333, Grid(view).Columns("colTitle").Width)
            Assert.Equal(10, Grid(view).Columns(tenth).DisplayIndex)
            Assert.False(Grid(view).Columns("colCategory").Visible)
            ' Read back from the service under the test user's name, showing the widths were
            ' stored beyond the open window.
            Dim stored = DbLayer.SelectColumnView("anna")
            Assert.Equal(333, CInt(stored.Select("ColumnName = 'colTitle'")(0)("Width")))
            Assert.Equal(260, CInt(stored.Select("ColumnName = 'colMileStone'")(0)("Width")))
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub ExcelExportWritesTheListsRows()
        ' The folder under My Documents into which the export button writes its file.
        Dim folder = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "ELDATIA-View\Themenbericht")
        ' One second earlier, so a file whose timestamp lags the clock slightly still counts as
        ' newly written.
        Dim start = Date.Now.AddSeconds(-1)
        Try
            Dim view = Open("nPriority", "Normal")
            Part(Of Button)(view, "tExcelExport").PerformClick()
            ' The name holds the minute, so a run in the same minute writes over the last one.
            Dim file = IO.Directory.GetFiles(folder, "*.xls").Single(Function(f) IO.File.GetLastWriteTime(f) >= start)
            Using stream = IO.File.OpenRead(file)
                Dim sheet = New HSSFWorkbook(stream).GetSheetAt(0)
                ' LastRowNum is zero-based and row 0 is the header, so it equals the number of
                ' data rows.
                Assert.Equal(Ids(view).Count, sheet.LastRowNum)
                Dim header = sheet.GetRow(0).Cells.Select(Function(c) c.StringCellValue).ToList()
                ' Finds the IssueTitle column by its header text, then collects that cell from
                ' rows 1 to LastRowNum.
                Dim titles = Enumerable.Range(1, sheet.LastRowNum).Select(Function(i) sheet.GetRow(i).GetCell(header.IndexOf("IssueTitle")).StringCellValue).ToList()
                Assert.Contains(CStr(Grid(view).Rows(0).Cells("colTitle").Value), titles)
            End Using
            ' After the export, a message box asks whether to open the file; the timer closed it
            ' without a Yes, and its text is checked and cleared.
            Assert.Contains("Soll sie geöffnet werden?", Messages.Single())
            Messages.Clear()
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub MailsFromOutlookAreDroppedOpenedAndDeleted()
        ' A new, uniquely named temp folder, so no mail files from other runs are picked up.
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        IO.File.WriteAllText(IO.Path.Combine(folder, "a.eml"), "From: kunde@example.org" & vbCrLf & "Subject: Rückruf erbeten" & vbCrLf & vbCrLf & "Bitte melden." & vbCrLf)
        Outlook.Application.MailFolder = folder
        Try
            Dim view = Open("nStatus", "Zurückgestellt")
            ' This first drop carries only an empty FileGroupDescriptor stream, so the stored mail
            ' has to come from the OutlookApp object, which was given the folder holding a.eml.
            view.OutlookApp = CreateObject("Outlook.Application")
            Dim issueId = Ids(view).First()
            ' The dropped mail is attached to the selected issue, so exactly one row is selected
            ' first.
            SelectIssue(view, issueId)
            Dim data As New DataObject("FileGroupDescriptor", New IO.MemoryStream())
            Invoke(view, "dgvMails_DragDrop", Part(Of DataGridView)(view, "dgvMails"), New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
            Dim mails = Part(Of DataGridView)(view, "dgvMails")
            ' MailHeader holds the subject line written into a.eml.
            Dim mail = DbLayer.SelectMails(issueId).Rows.Cast(Of DataRow).Single(Function(r) CStr(r("MailHeader")) = "Rückruf erbeten")
            Assert.Equal(1, mails.Rows.Count)

            ' A click on the open column shows the mail in a form named OutlookMailItem, titled
            ' with its subject.
            Invoke(view, "dgvMails_CellContentClick", mails, New DataGridViewCellEventArgs(mails.Columns("colOpenMail").Index, 0))
            Dim shown = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Name = "OutlookMailItem")
            Assert.Equal("Rückruf erbeten", shown.Text)
            shown.Close()

            ' Yes answers the confirmation that the delete click raises; that question is
            ' recorded, hence the Messages.Clear below.
            Answer = DialogResult.Yes
            Invoke(view, "dgvMails_CellContentClick", mails, New DataGridViewCellEventArgs(mails.Columns("colDelete").Index, 0))
            Assert.Equal(0, DbLayer.SelectMails(issueId).Select("Id = " & CInt(mail("Id"))).Length)
            Assert.Equal(0, mails.Rows.Count)
            Messages.Clear()

            ' Without Outlook the dropped data itself holds the mail: its file name and contents.
            view.OutlookApp = Nothing
            ' A FileGroupDescriptorW block: a four-byte count set to 1, then one file descriptor
            ' record whose name field receives the UTF-16 file name below.
            Dim descriptor(4 + 592 - 1) As Byte
            descriptor(0) = 1
            Text.Encoding.Unicode.GetBytes("Angebot.msg").CopyTo(descriptor, 4 + 72)
            data = New DataObject("FileGroupDescriptor", New IO.MemoryStream())
            data.SetData("FileGroupDescriptorW", New IO.MemoryStream(descriptor))
            ' The FileContents stream carries the mail itself; its Subject line becomes the stored
            ' MailHeader.
            data.SetData("FileContents", New IO.MemoryStream(Text.Encoding.UTF8.GetBytes("Subject: Angebot")))
            Invoke(view, "dgvMails_DragDrop", mails, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
            Dim offer = DbLayer.SelectMails(issueId).Rows.Cast(Of DataRow).Single(Function(r) CStr(r("MailHeader")) = "Angebot")
            Assert.Equal(1, mails.Rows.Count)
            ' Removes the mail so the issue is left as it was found.
            DbLayer.DeleteMail(CInt(offer("Id")))
        Finally
            ' Cleared so that later tests do not read this folder.
            Outlook.Application.MailFolder = Nothing
            CloseWindows()
        End Try
    End Sub
End Class
