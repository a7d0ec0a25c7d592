' Populates and drives the issue grid dgvBugNet: it restores the user's saved column layout, fills
' the checkbox-combo filters and reloads the grid for a chosen status, priority, type, assignee or
' list. The filter lists come from database tables and from the distinct values found across all
' issues. Each View method clears m_AllowChanges while it checks filter items (only when
' m_IsLoaded is False), sets it again, then fills the grid from DbLayer.SelectIssues(GetFilter())
' or a list query, stores the choice in m_ListSelect and calls ShowItemCount. The mouse handlers
' share m_DragRect and m_LastSelectedRows so a left-drag carries the selected rows; the grid
' accepts drops only when IsUserdefineList is set, adding each dropped issue to the current list.
Imports TORTERIO.CheckBoxComboBox
Imports TORTERIO.Tools
Imports System.Drawing.Drawing2D

Partial Public Class FBugView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the user's stored column rows to the grid; rows naming a column the grid does not
    ''' have are skipped and do not advance position.
    ''' </summary>
    Private Sub LoadView()

        Try
            Dim dtColumns As DataTable = DbLayer.SelectColumnView(My.Settings.UserName)

            Dim position As Integer = 0
            If dtColumns IsNot Nothing Then
                For Each dr As DataRow In dtColumns.Rows
                    'neue Columns
                    If dgvBugNet.Columns.Contains(dr.Item("ColumnName")) Then
                        ' Width and order are restored only when IsOpenLast is False, while
                        ' visibility is applied in both cases.
                        If (IsOpenLast = False) Then
                            dgvBugNet.Columns.Item(dr.Item("ColumnName")).Width = dr.Item("Width")
                            dgvBugNet.Columns.Item(dr.Item("ColumnName")).DisplayIndex = position
                        End If
                        dgvBugNet.Columns.Item(dr.Item("ColumnName")).Visible = dr.Item("Visible")
                        ' position counts matching columns only, so stored rows A, X (not in
                        ' grid), B give A DisplayIndex 0 and B DisplayIndex 1.
                        position += 1


                    End If
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub FBugView_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Clearing first leaves exactly the first row selected, which lets the
            ' SelectionChanged handler fill the detail tabs for it once m_IsLoaded is True.
            If (dgvBugNet.Rows.Count > 0) Then
                dgvBugNet.ClearSelection()
                dgvBugNet.Rows(0).Selected = True
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Project, type, status and priority lists wrap database rows by their name column; milestone,
    ''' category and assignee lists are built from the distinct values of all issues returned by
    ''' SelectIssues with an empty filter.
    ''' </summary>
    Private Sub GetFilters()
        Try

            cbcbProject.DataSource = New ListSelectionWrapper(Of DataRow)(DbLayer.SelectProjects(My.Settings.UserName).Rows, "ProjectName")
            cbcbProject.DisplayMemberSingleItem = "Name"
            cbcbProject.DisplayMember = "NameConcatenated"
            cbcbProject.ValueMember = "Selected"


            cbcbType.DataSource = New ListSelectionWrapper(Of DataRow)(DbLayer.SelectTypes().Rows, "IssueTypeName")
            cbcbType.DisplayMemberSingleItem = "Name"
            cbcbType.DisplayMember = "NameConcatenated"
            cbcbType.ValueMember = "Selected"


            cbcbStatus.DataSource = New ListSelectionWrapper(Of DataRow)(DbLayer.SelectAllStatus().Rows, "StatusName")
            cbcbStatus.DisplayMemberSingleItem = "Name"
            cbcbStatus.DisplayMember = "NameConcatenated"
            cbcbStatus.ValueMember = "Selected"


            cbcbPriority.DataSource = New ListSelectionWrapper(Of DataRow)(DbLayer.SelectPriorities().Rows, "PriorityName")
            cbcbPriority.DisplayMemberSingleItem = "Name"
            cbcbPriority.DisplayMember = "NameConcatenated"
            cbcbPriority.ValueMember = "Selected"

            Dim listMilestone As New List(Of String)()
            Dim listCategories As New List(Of String)()
            Dim listAssignee As New List(Of String)()

            ' These catch-all entries are added before any data value, and the Sort calls below
            ' reorder them together with the rest.
            listAssignee.Add("_Alle Zugeordneten")
            listCategories.Add("_Alle Kategorien")
            listMilestone.Add("_Alle Meilensteine")

            Dim dt As DataTable = DbLayer.SelectIssues("")
            For Each dr As DataRow In dt.Rows
                ' A DBNull milestone turns into an empty string through ToString, and the check
                ' below then maps it to "Unassigned".
                Dim tmpMilestone As String = If(dr("MilestoneName").ToString() = String.Empty, String.Empty, dr("MilestoneName").ToString())
                ' These assignments convert the column value straight to String; a DBNull value
                ' cannot convert, and the exception leaves the method through the Catch before the
                ' last three combos are bound.
                Dim tmpCategory As String = dr("CategoryName")
                Dim tmpAssignee As String = dr("AssignedUsername")

                If tmpMilestone Is String.Empty Then
                    tmpMilestone = "Unassigned"
                End If
                If tmpCategory Is String.Empty Then
                    tmpCategory = "Unassigned"
                End If
                If tmpAssignee Is String.Empty Then
                    tmpAssignee = "Unassigned"
                End If

                ' Contains keeps each name once; milestones "M1", empty, "M1" give "_Alle
                ' Meilensteine", "M1", "Unassigned" before sorting.
                If (Not listMilestone.Contains(tmpMilestone)) Then
                    listMilestone.Add(tmpMilestone)
                End If
                If (Not listCategories.Contains(tmpCategory)) Then
                    listCategories.Add(tmpCategory)
                End If
                If (Not listAssignee.Contains(tmpAssignee)) Then
                    listAssignee.Add(tmpAssignee)
                End If
            Next
            listMilestone.Sort()
            listCategories.Sort()
            listAssignee.Sort()

            ' These three combos wrap plain strings, so no property name is passed to the wrapper.
            cbcbMileStones.DataSource = New ListSelectionWrapper(Of String)(listMilestone)
            cbcbMileStones.DisplayMemberSingleItem = "Name"
            cbcbMileStones.DisplayMember = "NameConcatenated"
            cbcbMileStones.ValueMember = "Selected"


            cbcbCategory.DataSource = New ListSelectionWrapper(Of String)(listCategories)
            cbcbCategory.DisplayMemberSingleItem = "Name"
            cbcbCategory.DisplayMember = "NameConcatenated"
            cbcbCategory.ValueMember = "Selected"


            cbcbAssigned.DataSource = New ListSelectionWrapper(Of String)(listAssignee)
            cbcbAssigned.DisplayMemberSingleItem = "Name"
            cbcbAssigned.DisplayMember = "NameConcatenated"
            cbcbAssigned.ValueMember = "Selected"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Checks, in cbcbStatus, the first item matching each status returned by SelectOpenStatus,
    ''' ignoring case; it never unchecks an item, so earlier checks stay in place.
    ''' </summary>
    Private Sub CheckOpenStatus()
        Try
            Dim dt As DataTable = DbLayer.SelectOpenStatus()
            Dim cbcbItem As CheckBoxComboBoxItem
            If (dt IsNot Nothing) Then
                For Each dr As DataRow In dt.Rows
                    'Check open status
                    For Each cbcbItem In cbcbStatus.CheckBoxItems
                        If cbcbItem.ComboBoxItem.Name.ToString().ToLower() = dr("StatusName").ToString().ToLower() Then
                            cbcbItem.Checked = True
                            Exit For
                        End If
                    Next
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region " ViewStatus / Priority / Type / Assignee"

    ''' <summary>
    ''' The title shows the status as passed, before "nicht zugewiesen" is mapped to "Unassigned";
    ''' the mapping here ignores case, unlike the other View methods.
    ''' </summary>
    Public Sub ViewStatus(status As String, Optional project As String = "")
        Dim item As CheckBoxComboBoxItem

        m_AllowChanges = False

        Text = "Bugs: Status (" + status + ")"
        If (project <> "") Then
            Text = Text + " Projekt (" + project + ")"
        End If

        If status.ToLower = "nicht zugewiesen" Then
            status = "Unassigned"
        End If

        ' Filter items are only set up on the first call; later calls keep whatever the user has
        ' checked and only refresh title, grid and count.
        If (m_IsLoaded = False) Then
            GetFilters()

            ' Open statuses are not added here, because the status filter is set to the requested
            ' status.
            For Each item In cbcbStatus.CheckBoxItems
                If (item.ComboBoxItem.Name.ToString().ToLower() = status.ToLower()) Then
                    item.Checked = True
                    Exit For
                End If
            Next

            If project <> "" Then
                For Each item In cbcbProject.CheckBoxItems
                    If (item.ComboBoxItem.Name.ToString().ToLower() = project.ToLower()) Then
                        item.Checked = True
                        Exit For
                    End If
                Next
            End If
        End If

        m_AllowChanges = True

        ' The grid is filled after m_AllowChanges is set back, and m_ListSelect stores the mapped
        ' value, e.g. "Unassigned" rather than the German text.
        DataGridViewServiceProvider.Fill(dgvBugNet, DbLayer.SelectIssues(GetFilter()))
        m_ListSelect = New KeyValuePair(Of Groups, String)(Groups.Status, status)

        ShowItemCount()
    End Sub

    ''' <summary>
    ''' Same flow as ViewStatus, but "nicht zugewiesen" is matched exactly, and on first load the
    ''' open statuses are checked as well.
    ''' </summary>
    Public Sub ViewPriority(priority As String, Optional project As String = "")
        Dim item As CheckBoxComboBoxItem

        m_AllowChanges = False

        Text = "Bugs: Priorität (" + priority + ")"
        If (project <> "") Then
            Text = Text + " Projekt (" + project + ")"
        End If

        If priority = "nicht zugewiesen" Then
            priority = "Unassigned"
        End If

        If (m_IsLoaded = False) Then
            GetFilters()

            For Each item In cbcbPriority.CheckBoxItems
                If (item.ComboBoxItem.Name.ToString().ToLower() = priority.ToLower()) Then
                    item.Checked = True
                    Exit For
                End If
            Next

            If project <> "" Then
                For Each item In cbcbProject.CheckBoxItems
                    If (item.ComboBoxItem.Name.ToString().ToLower() = project.ToLower()) Then
                        item.Checked = True
                        Exit For
                    End If
                Next
            End If

            ' Without this the status filter would start with nothing checked for priority views.
            CheckOpenStatus()
        End If

        m_AllowChanges = True

        DataGridViewServiceProvider.Fill(dgvBugNet, DbLayer.SelectIssues(GetFilter()))
        m_ListSelect = New KeyValuePair(Of Groups, String)(Groups.Priority, priority)

        ShowItemCount()
    End Sub

    ''' <summary>
    ''' Same flow as ViewPriority with the type filter; the title keeps the original text while
    ''' "Unassigned" is used for matching.
    ''' </summary>
    Public Sub ViewType(type As String, Optional project As String = "")
        Dim item As CheckBoxComboBoxItem

        m_AllowChanges = False

        Text = "Bugs: Typ (" + type + ")"
        If (project <> "") Then
            Text = Text + " Projekt (" + project + ")"
        End If

        If type = "nicht zugewiesen" Then
            type = "Unassigned"
        End If

        If (m_IsLoaded = False) Then
            GetFilters()

            For Each item In cbcbType.CheckBoxItems
                If (item.ComboBoxItem.Name.ToString().ToLower() = type.ToLower()) Then
                    item.Checked = True
                    Exit For
                End If
            Next

            If project <> "" Then
                For Each item In cbcbProject.CheckBoxItems
                    If (item.ComboBoxItem.Name.ToString().ToLower() = project.ToLower()) Then
                        item.Checked = True
                        Exit For
                    End If
                Next
            End If

            CheckOpenStatus()
        End If

        m_AllowChanges = True

        DataGridViewServiceProvider.Fill(dgvBugNet, DbLayer.SelectIssues(GetFilter()))
        m_ListSelect = New KeyValuePair(Of Groups, String)(Groups.Type, type)

        ShowItemCount()
    End Sub

    ''' <summary>
    ''' No project argument and no mapping of "nicht zugewiesen"; the name is matched, ignoring
    ''' case, against the assignee list from GetFilters, where empty assignees already appear as
    ''' "Unassigned".
    ''' </summary>
    Public Sub ViewAssignee(assignee As String)
        Dim item As CheckBoxComboBoxItem

        m_AllowChanges = False

        Text = "Bugs: Benutzer (" + assignee + ")"

        If (m_IsLoaded = False) Then
            GetFilters()

            For Each item In cbcbAssigned.CheckBoxItems
                If (item.ComboBoxItem.Name.ToString().ToLower() = assignee.ToLower()) Then
                    item.Checked = True
                    Exit For
                End If
            Next

            CheckOpenStatus()
        End If

        m_AllowChanges = True

        DataGridViewServiceProvider.Fill(dgvBugNet, DbLayer.SelectIssues(GetFilter()))
        m_ListSelect = New KeyValuePair(Of Groups, String)(Groups.Assignee, assignee)

        ShowItemCount()
    End Sub

    ''' <summary>
    ''' Switches the form into list mode; the save-filter and reload buttons are shown only for
    ''' filter lists.
    ''' </summary>
    Public Sub ViewListIssues(listId As Integer, listName As String, isFilterList As Boolean, Optional reloadAll As Boolean = False)
        m_AllowChanges = False

        m_ListId = listId
        IsUserdefineList = True

        cmbLists.Visible = True

        Text = "Bugs: Listen (" + listName + ")"

        If (isFilterList) Then
            bSaveFilter.Visible = True
            bReloadList.Visible = True
        Else
            bSaveFilter.Visible = False
            bReloadList.Visible = False
        End If

        ' The list key packs name, id and flag with "%-%", so name "Sprint", id 7 and a filter
        ' list give "Sprint%-%7%-%True".
        m_ListSelect = New KeyValuePair(Of Groups, String)(Groups.Lists, listName + "%-%" + CStr(listId) + "%-%" + CStr(isFilterList))

        ' Filters are rebuilt on first load or when reloadAll is True; the saved list filters are
        ' loaded unless a refresh is in progress.
        If (m_IsLoaded = False Or reloadAll = True) Then
            GetFilters()
        End If
        If (m_IsRefresh = False) Then
            LoadListFilters()
        End If

        GetLists()

        m_AllowChanges = True

        ' A filter list queries all issues through the current filter, while a plain list
        ' restricts the query to the issues stored under listId.
        If (isFilterList) Then
            DataGridViewServiceProvider.Fill(dgvBugNet, DbLayer.SelectIssues(GetFilter()))
        Else
            DataGridViewServiceProvider.Fill(dgvBugNet, DbLayer.SelectListIssues(listId, GetFilter()))
        End If

        ShowItemCount()
    End Sub

#End Region

#Region "dgvBugNet Events"

    Private Sub dgvBugNet_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvBugNet.CellContentClick

        ' Header cells report index -1, so clicks on headers open nothing.
        If e.ColumnIndex > -1 And e.RowIndex > -1 Then
            Dim colName As String = dgvBugNet.Columns(e.ColumnIndex).Name

            If (colName = colProjectName.Name) Then
                ' The project name column opens the project page with the project id appended, the
                ' id column the issue page with the issue id; the value is appended as it stands.
                Process.Start(My.Settings.ProjectPage & dgvBugNet(colProjectId.Name, e.RowIndex).Value)
            ElseIf (colName = colId.Name) Then
                Process.Start(My.Settings.IssuePage & dgvBugNet(colIssueID.Name, e.RowIndex).Value)
            End If
        End If
    End Sub

    Private Sub dgvBugNet_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvBugNet.CellMouseDown
        ' A right-click on a cell replaces a selection of zero or one row with the clicked row;
        ' with two or more rows selected the selection stays as it is.
        If (e.RowIndex >= 0 And e.ColumnIndex >= 0 And e.Button = MouseButtons.Right And dgvBugNet.SelectedRows.Count <= 1) Then
            dgvBugNet.ClearSelection()
            dgvBugNet.Rows(e.RowIndex).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' The image columns take their tooltip from the text in the matching status, priority or type
    ''' column of the same row.
    ''' </summary>
    Private Sub dgvBugNet_CellToolTipTextNeeded(sender As Object, e As DataGridViewCellToolTipTextNeededEventArgs) Handles dgvBugNet.CellToolTipTextNeeded

        Try
            If e.ColumnIndex > -1 And e.RowIndex > -1 Then
                Dim colName As String = dgvBugNet.Columns(e.ColumnIndex).Name
                If (colName = colStatusImage.Name) Then
                    e.ToolTipText = dgvBugNet(colStatus.Name, e.RowIndex).Value.ToString()
                ElseIf (colName = colPriorityImage.Name) Then
                    e.ToolTipText = dgvBugNet(colPriority.Name, e.RowIndex).Value.ToString()
                ElseIf (colName = colTypeImage.Name) Then
                    e.ToolTipText = dgvBugNet(colType.Name, e.RowIndex).Value.ToString()
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub dgvBugNet_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvBugNet.SelectionChanged
        Try
            ' Only a single selected row on a loaded form fills the tabs, by its issue id; none or
            ' several rows clear them, and the estimated sum is recomputed in every case.
            If (dgvBugNet.SelectedRows.Count = 1 And m_IsLoaded = True) Then
                FillTabs(CInt(dgvBugNet.SelectedRows(0).Cells(colIssueID.Name).Value))
            Else
                ClearTabs()
            End If
            GetSelectedEstimatedSum()

        Catch ex As Exception

        End Try
    End Sub

#End Region


#Region " DragDrop"

    ''' <summary>
    ''' Dropped data is read as the selected-row collection handed to DoDragDrop; each row's issue
    ''' id is inserted into the current list before listeners are notified and the view reloads.
    ''' </summary>
    Private Sub dgvBugNet_DragDrop(sender As Object, e As DragEventArgs) Handles dgvBugNet.DragDrop

        Try
            If e.Effect = DragDropEffects.Copy And IsUserdefineList Then
                Dim rows As DataGridViewSelectedRowCollection = CType(e.Data.GetData(GetType(DataGridViewSelectedRowCollection)), DataGridViewSelectedRowCollection)

                For Each r As DataGridViewRow In rows
                    DbLayer.InsertListIssue(CInt(r.Cells(colIssueID.Name).Value), ListId)
                Next
                RaiseEvent ItemAddedToList()
                RefreshView()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgvBugNet_DragOver(sender As Object, e As DragEventArgs) Handles dgvBugNet.DragOver

        ' Dropping onto the grid is allowed only while it shows a user-defined list.
        If (IsUserdefineList) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub dgvBugNet_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvBugNet.MouseDown

        Try
            If e.Button = MouseButtons.Left Then
                Dim hti As DataGridView.HitTestInfo = dgvBugNet.HitTest(e.X, e.Y)
                If hti IsNot Nothing Then
                    If hti.RowIndex > -1 And hti.ColumnIndex > -1 Then
                        ' Pressing on an already selected row without Ctrl remembers the whole
                        ' selection, so MouseMove can reselect those rows and drag them together.
                        If (dgvBugNet.Rows(hti.RowIndex).Selected = True And Not My.Computer.Keyboard.CtrlKeyDown) Then
                            m_LastSelectedRows = dgvBugNet.SelectedRows
                        Else
                            m_LastSelectedRows = Nothing
                        End If

                        Dim ds As Size = SystemInformation.DragSize
                        ' The drag rectangle is centred on the press point; a 4 by 4 DragSize at
                        ' (100, 50) gives a rectangle starting at (98, 48).
                        m_DragRect = New Rectangle(New Point(CInt((e.X - (ds.Width / 2))), CInt((e.Y - (ds.Height / 2)))), ds)
                    Else
                        ' Pressing outside the cells empties the rectangle, so MouseMove starts no
                        ' drag.
                        m_DragRect = Rectangle.Empty
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub dgvBugNet_MouseUp(sender As Object, e As MouseEventArgs) Handles dgvBugNet.MouseUp

        Try
            If e.Button = MouseButtons.Left Then
                Dim hti As DataGridView.HitTestInfo = dgvBugNet.HitTest(e.X, e.Y)
                If hti IsNot Nothing Then
                    If hti.RowIndex > -1 And hti.ColumnIndex > -1 Then
                        ' Releasing on a cell with fewer than two rows selected drops the
                        ' remembered selection, so the next drag uses the current one.
                        If (dgvBugNet.SelectedRows.Count < 2) Then
                            m_LastSelectedRows = Nothing
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A drag starts only while the left button is held and the pointer has left the rectangle set
    ''' in MouseDown.
    ''' </summary>
    Private Sub dgvBugNet_MouseMove(sender As Object, e As MouseEventArgs) Handles dgvBugNet.MouseMove

        Try
            If ((e.Button And MouseButtons.Left) = MouseButtons.Left) Then
                If (Not m_DragRect = Rectangle.Empty) Then
                    If (Not m_DragRect.Contains(e.X, e.Y)) Then
                        If Not m_LastSelectedRows Is Nothing Then
                            ' The remembered rows are selected again before dragging, in case the
                            ' click reduced the selection to one row.
                            For Each r As DataGridViewRow In m_LastSelectedRows
                                r.Selected = True
                            Next
                            dgvBugNet.DoDragDrop(m_LastSelectedRows, DragDropEffects.All)
                        Else
                            dgvBugNet.DoDragDrop(dgvBugNet.SelectedRows, DragDropEffects.All)
                        End If

                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region


End Class
