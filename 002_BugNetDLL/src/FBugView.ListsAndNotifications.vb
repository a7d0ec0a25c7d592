' Drives the bug grid's secondary actions: exporting the grid as a report, sorting by image
' columns, adding and removing notifications, changing status from a menu, and saving and
' restoring per-list filter selections. Filter edits from checkboxes and date pickers go through
' OnFilterChanged, which restarts m_UpdateTimer. The timer's Elapsed handler then posts a reload
' to m_GUIContext, so rapid edits collapse into one grid fill. m_AllowChanges blocks overlapping
' reloads, and m_WatchChange stops list-combo rebinding from opening a list. m_ListId and
' m_ListSelect decide which query fills dgvBugNet.
Imports System.Threading
Imports System.Timers
Imports BugNetDLL.DbLayer
Imports TORTERIO.CheckBoxComboBox
Imports TORTERIO.Tools
Imports ReportExporters.Common
Imports ReportExporters.Common.Adapters
Imports ReportExporters.Common.Exporting
Imports ReportExporters.WinForms
Imports ReportExporters.WinForms.Adapters

Partial Public Class FBugView
    Inherits System.Windows.Forms.Form

    Public Delegate Sub ItemAddedToListEventHandler()
    Public Delegate Sub ItemRemovedFromListEventHandler()

    ''' <summary>
    ''' Picks the exporter call from the runtime type of exportTypeSetting, so only the Excel, PDF
    ''' and image settings types are accepted; any other type throws and ends in the error message
    ''' box below. The resulting memory stream is handed to SaveExcelFileDialog, which stores it
    ''' under a generated name.
    ''' </summary>
    Private Sub ExportToFile(exportTypeSetting As BaseDeviceInfoSettings, reportDataAdapter As IReportDataAdapter, deviceInfoXml As String)
        Dim start As DateTime = DateTime.Now
        Try
            Dim exporter As IReportExporter = New WinFormsReportExporter(reportDataAdapter)

            Dim stream As IO.MemoryStream
            If TypeOf exportTypeSetting Is ExcelDeviceInfoSettings Then
                stream = exporter.ExportToXls(deviceInfoXml)
            ElseIf TypeOf exportTypeSetting Is PdfDeviceInfoSettings Then
                stream = exporter.ExportToPdf(deviceInfoXml)
            ElseIf TypeOf exportTypeSetting Is ImageDeviceInfoSettings Then
                stream = exporter.ExportToImage(deviceInfoXml)
            Else
                Throw New ApplicationException("Unknown export type format")
            End If
            Dim done As TimeSpan = DateTime.Now.Subtract(start)

            ' The lowercased OutputFormat serves both as the file extension and as the format
            ' argument; if OutputFormat is "PDF", a file saved at 14:05 is named with the date,
            ' then "_1405_BugNet.pdf", and "pdf" is passed along.
            Dim OutputExtension As String = exportTypeSetting.OutputFormat.ToLower()
            Dim AktueDefaultOrder = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "ELDATIA-View\Themenbericht")
            Try
                ' The folder is created only when it is missing and the AutoSaveExport setting is
                ' true; with auto-save off, a missing folder is still set as DefaultFolder.
                If Not IO.Directory.Exists(AktueDefaultOrder) AndAlso TORTERIO.PropertyService.Get(Of Boolean)("ELDATIAView.Themereport.AutoSaveExport", True) Then
                    IO.Directory.CreateDirectory(AktueDefaultOrder)
                End If

                SaveExcelFileDialog.DefaultFolder = AktueDefaultOrder
                SaveExcelFileDialog.AskOpen = TORTERIO.PropertyService.Get(Of Boolean)("ELDATIAView.Themereport.AskOpenExport", True)
                SaveExcelFileDialog.AutoSave = TORTERIO.PropertyService.Get(Of Boolean)("ELDATIAView.Themereport.AutoSaveExport", True)

            Catch ex As Exception
                ' If reading settings or creating the folder fails, the dialog falls back to My
                ' Documents, asks whether to open the file, and does not auto-save.
                SaveExcelFileDialog.DefaultFolder = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                SaveExcelFileDialog.AskOpen = True
                SaveExcelFileDialog.AutoSave = False
            End Try
            SaveExcelFileDialog.SaveMemoryStream(stream, Format(Now, "yyyyMMdd_HHmm_") & "BugNet." & OutputExtension, OutputExtension)
        Catch ex As Exception
            ' Builds a two-line message from the outer and, when present, the inner exception, and
            ' shows it modally over the containing form.
            Dim innerTxt As String
            If ex.InnerException IsNot Nothing Then
                innerTxt = "Innerer Fehler: " & ex.InnerException.Message
            Else
                innerTxt = String.Empty
            End If
            Dim errorMsg = "Fehler: " & ex.Message & vbLf & innerTxt
            MessageBox.Show(FindForm, errorMsg, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Wraps the base grid adapter for dgv and sets the inherited m_UseStringAsColType flag to
    ''' True.
    ''' </summary>
    Private Class BugDataGridViewReportDataAdapter
        Inherits DataGridViewReportDataAdapter

        Public Sub New(dgv As DataGridView, col As Boolean)
            MyBase.New(dgv)
            m_UseStringAsColType = True
        End Sub
    End Class

    ''' <summary>
    ''' Clicks on the three image columns sort by their companion text columns instead; clicks on
    ''' any other header leave column as Nothing and do nothing.
    ''' </summary>
    Private Sub dgvBugNet_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvBugNet.ColumnHeaderMouseClick
        Try
            Dim column As DataGridViewColumn = Nothing

            Select Case dgvBugNet.Columns.Item(e.ColumnIndex).Name
                Case colTypeImage.Name
                    ' A column's first click stores Descending, which the toggle below flips at
                    ' once, so the first sort is Ascending and later clicks alternate.
                    If Not m_SortedColumns.ContainsKey(colType) Then
                        m_SortedColumns.Add(colType, ComponentModel.ListSortDirection.Descending)
                    End If
                    column = colType
                Case colPriorityImage.Name
                    If Not m_SortedColumns.ContainsKey(colPriority) Then
                        m_SortedColumns.Add(colPriority, ComponentModel.ListSortDirection.Descending)
                    End If
                    column = colPriority
                Case colStatusImage.Name
                    If Not m_SortedColumns.ContainsKey(colStatus) Then
                        m_SortedColumns.Add(colStatus, ComponentModel.ListSortDirection.Descending)
                    End If
                    column = colStatus
            End Select

            If Not column Is Nothing Then
                Select Case m_SortedColumns(column)
                    Case ComponentModel.ListSortDirection.Ascending
                        m_SortedColumns(column) = ComponentModel.ListSortDirection.Descending
                    Case ComponentModel.ListSortDirection.Descending
                        m_SortedColumns(column) = ComponentModel.ListSortDirection.Ascending
                End Select
                dgvBugNet.Sort(column, m_SortedColumns(column))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Gathers the issue IDs of the selected rows as dictionary keys; the empty string values carry
    ''' nothing. The dialog then picks a user and hands back the IDs to act on.
    ''' </summary>
    Private Sub tsbAddNotification_Click(sender As Object, e As EventArgs) Handles tsbAddNotification.Click
        Try
            Dim dic As New Dictionary(Of Integer, String)
            For Each sItem As DataGridViewRow In dgvBugNet.SelectedRows
                dic.Add(sItem.Cells(colIssueID.Name).Value, "")
            Next

            Dim fAssigned As New FAssignedUsers(dic, UserType.NotificationAdd)
            If fAssigned.ShowDialog = DialogResult.OK Then
                If Not fAssigned.SelectedUserName Is String.Empty AndAlso Not fAssigned.IssueId Is Nothing Then
                    ' Writes one notification per issue ID returned by the dialog, then refreshes
                    ' the view once after all inserts.
                    For Each i As Integer In fAssigned.IssueId.Keys
                        DbLayer.InsertNotification(fAssigned.SelectedUserName, i)
                    Next
                    RefreshView()
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors tsbAddNotification_Click, but opens the dialog in NotificationDel mode and deletes
    ''' one notification per returned issue ID.
    ''' </summary>
    Private Sub tspDeleteNotification_Click(sender As Object, e As EventArgs) Handles tspDeleteNotification.Click
        Try
            Dim dic As New Dictionary(Of Integer, String)
            For Each sItem As DataGridViewRow In dgvBugNet.SelectedRows
                dic.Add(sItem.Cells(colIssueID.Name).Value, "")
            Next

            Dim fAssigned As New FAssignedUsers(dic, UserType.NotificationDel)
            If fAssigned.ShowDialog = DialogResult.OK Then
                If Not fAssigned.SelectedUserName Is String.Empty Then
                    For Each i As Integer In fAssigned.IssueId.Keys
                        DbLayer.DeleteNotification(fAssigned.SelectedUserName, i)
                    Next
                    RefreshView()
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the current filter selection for the open list; with no list ID (Nothing or 0)
    ''' nothing is saved. Each combo is stored as a semicolon-joined string of checked item names,
    ''' and LoadListFilters reads these columns back.
    ''' </summary>
    Private Sub bSaveFilter_Click(sender As Object, e As EventArgs) Handles bSaveFilter.Click
        Try
            If m_ListId = Nothing OrElse m_ListId = 0 Then Return

            Dim sStatus As String = GetSelectedNames(cbcbStatus)
            Dim sProject As String = GetSelectedNames(cbcbProject)
            Dim sMilestone As String = GetSelectedNames(cbcbMileStones)
            Dim sCategory As String = GetSelectedNames(cbcbCategory)
            Dim sPriority As String = GetSelectedNames(cbcbPriority)
            Dim sAssigned As String = GetSelectedNames(cbcbAssigned)
            Dim sType As String = GetSelectedNames(cbcbType)
            Dim sText As String = dgfbFilter.SetFiltertext

            DbLayer.InsertListFilter(m_ListId, sStatus, sProject, sMilestone, sCategory, sPriority, sAssigned, sType, sText)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Joins the Name of every checked item with ";" and trims the trailing separator; checking
    ''' items named A and C gives "A;C;", which becomes "A;C". With nothing checked, the result is
    ''' an empty string.
    ''' </summary>
    Private Function GetSelectedNames(cbcb As CheckBoxComboBox) As Object
        Dim str As String = ""
        For Each Item As CheckBoxComboBoxItem In cbcb.CheckBoxItems
            If Item.Checked Then
                str &= Item.ComboBoxItem.Name.ToString & ";"
            End If
        Next
        Return str.TrimEnd(";")
    End Function

    ''' <summary>
    ''' Restores the filters saved by bSaveFilter_Click, using only the first row returned for the
    ''' list. The same m_ListId guard applies.
    ''' </summary>
    Private Sub LoadListFilters()
        Try
            If m_ListId = Nothing OrElse m_ListId = 0 Then Return

            Dim dt As DataTable = DbLayer.SelectListFilter(m_ListId)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                SetFilter(cbcbStatus, dt.Rows(0)("Status"))
                SetFilter(cbcbProject, dt.Rows(0)("Project"))
                SetFilter(cbcbMileStones, dt.Rows(0)("Milestone"))
                SetFilter(cbcbCategory, dt.Rows(0)("Category"))
                SetFilter(cbcbPriority, dt.Rows(0)("Priority"))
                SetFilter(cbcbAssigned, dt.Rows(0)("Assigned"))
                SetFilter(cbcbType, dt.Rows(0)("Type"))
                dgfbFilter.SetFiltertext = dt.Rows(0)("SearchText")
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Laden der Listenfilter!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every item's check state from the stored string, so items not named in it are
    ''' unchecked; for "A;C", items A and C end up checked and all others cleared. A Nothing combo
    ''' or Nothing values leave the combo untouched.
    ''' </summary>
    Private Sub SetFilter(cbcb As CheckBoxComboBox, values As String)
        If cbcb IsNot Nothing AndAlso values IsNot Nothing Then
            Dim List As List(Of String) = values.Split(";").ToList
            For Each Item As CheckBoxComboBoxItem In cbcb.CheckBoxItems
                If List.Contains(Item.ComboBoxItem.Name.ToString) Then
                    Item.Checked = True
                Else
                    Item.Checked = False
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the list combo to all lists and reselects the current list ID. m_WatchChange stays
    ''' False during the rebind so the SelectedValueChanged handler does not open a list; Finally
    ''' turns it back on even if loading fails.
    ''' </summary>
    Public Sub GetLists()
        Try
            m_WatchChange = False
            cmbLists.DisplayMember = "Name"
            cmbLists.ValueMember = "Id"
            cmbLists.DataSource = DbLayer.SelectLists
            cmbLists.SelectedValue = m_ListId
        Catch ex As Exception
        Finally
            m_WatchChange = True
        End Try
    End Sub

    Private Sub cmbLists_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbLists.SelectedValueChanged
        ' Opens a list only when the user picks one other than m_ListId and the combo is not being
        ' rebound by GetLists. The name and IsFilterList flag come from the selected data item.
        If cmbLists.SelectedValue <> m_ListId AndAlso Not cmbLists.SelectedValue Is Nothing AndAlso m_WatchChange Then
            ViewListIssues(cmbLists.SelectedValue, cmbLists.SelectedItem("Name"), cmbLists.SelectedItem("IsFilterList"), False)
        End If
    End Sub

    ''' <summary>
    ''' Adds one context-menu entry per status row. Each entry's Tag holds the status name, which
    ''' ChangeStatus_Click passes on as the target status. The icon is set only when ilStatus has an
    ''' image keyed by the row's image URL.
    ''' </summary>
    Private Sub LoadStatus()
        Dim dt As DataTable
        Try
            dt = DbLayer.SelectStatus()
            'Status
            If Not dt Is Nothing Then
                For Each row As DataRow In dt.Rows
                    Dim tsmi As New ToolStripMenuItem
                    tsmi.Text = "auf """ & row("StatusName") & """ setzen"
                    tsmi.Name = "tsmi" & row("StatusName")
                    tsmi.Tag = row("StatusName")
                    If ilStatus.Images.ContainsKey(row("StatusImageUrl")) Then
                        tsmi.Image = ilStatus.Images.Item(row("StatusImageUrl"))
                    End If
                    AddHandler tsmi.Click, AddressOf ChangeStatus_Click
                    tsmiStatus.DropDownItems.Add(tsmi)
                Next
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen des Status!" & vbNewLine & ex.ToString)
        End Try
    End Sub

    Private Sub ChangeStatus_Click(sender As Object, e As EventArgs)
        Try
            'Alle selektierten Issues auf den gewünschten Status
            Dim dic As New Dictionary(Of Integer, KeyValuePair(Of String, String))
            ' Maps each selected issue ID to its current status and resolution, so FSolved
            ' receives the old values alongside the target status taken from the clicked menu
            ' item's Tag.
            For Each sItem As DataGridViewRow In dgvBugNet.SelectedRows
                dic.Add(sItem.Cells(colIssueID.Name).Value, New KeyValuePair(Of String, String)(sItem.Cells(colStatus.Name).Value, sItem.Cells(colResolution.Name).Value))
            Next
            'Status setzen
            Dim fSolved As New FSolved(dic, DirectCast(sender, ToolStripMenuItem).Tag)
            If fSolved.ShowDialog = DialogResult.OK Then
                'Refresh
                RefreshView()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub cbF_CheckStateChanged(sender As Object, e As EventArgs) Handles _
        cbFStatus.CheckStateChanged,
        cbFKategorie.CheckStateChanged,
        cbFProjekte.CheckStateChanged,
        cbFPrioritaet.CheckStateChanged,
        cbFMeilenstein.CheckStateChanged,
        cbFZugewiesen.CheckStateChanged,
        cbFTyp.CheckStateChanged,
        cbFVon.CheckStateChanged,
        cbFBis.CheckStateChanged
        ' Every filter checkbox funnels into the same debounced reload.
        OnFilterChanged()
    End Sub

    Private Sub dtp_ValueChanged(sender As Object, e As EventArgs) Handles _
        dtpVonDate.ValueChanged, dtpVonTime.ValueChanged, dtpBisTime.ValueChanged, dtpBisDate.ValueChanged
        OnFilterChanged()
    End Sub

    ''' <summary>
    ''' Manual reload: reapplies the saved list filters, then fills the grid right away with a
    ''' freshly built filter instead of waiting for the timer. It does nothing while a timed reload
    ''' is still pending.
    ''' </summary>
    Private Sub bReloadList_Click(sender As Object, e As EventArgs) Handles bReloadList.Click
        If m_AllowChanges Then
            LoadListFilters()
            DataGridViewServiceProvider.Fill(dgvBugNet, DbLayer.SelectIssues(GetFilter))
            ShowItemCount()
        End If
    End Sub

    ''' <summary>
    ''' Ignored until the form is loaded. The filter string is captured now, and stopping then
    ''' starting the timer restarts its interval, so a burst of changes triggers one reload after
    ''' the last change.
    ''' </summary>
    Private Sub OnFilterChanged()
        If m_IsLoaded Then
            m_Filter = GetFilter()
            m_UpdateTimer.Stop()
            m_UpdateTimer.Start()
        End If
    End Sub


    ''' <summary>
    ''' m_AllowChanges is cleared before posting and set back only at the end of the posted
    ''' callback, so timer ticks arriving during a reload are ignored. The grid is filled through
    ''' m_GUIContext.Post, with the filter captured by OnFilterChanged passed as the state argument.
    ''' </summary>
    Private Sub m_UpdateTimer_Elapsed() Handles m_UpdateTimer.Elapsed
        If m_AllowChanges Then
            m_AllowChanges = False
            m_UpdateTimer.Stop()
            m_GUIContext.Post(New SendOrPostCallback(Sub(tFilter)

                                                         ' The overview and grouping views all run the plain
                                                         ' issue query with the filter. The Lists view
                                                         ' instead decides per list, as below; other keys
                                                         ' skip the fill but still update the count and
                                                         ' release m_AllowChanges.
                                                         Select Case m_ListSelect.Key
                                                             Case Groups.Overview, Groups.MySaves, Groups.Saller, Groups.Developer, Groups.Status, Groups.Priority, Groups.Type, Groups.Assignee
                                                                 DataGridViewServiceProvider.Fill(dgvBugNet, DbLayer.SelectIssues(CStr(tFilter)))
                                                             Case Groups.Lists
                                                                 ' The list selection value is split on "%". At least
                                                                 ' five fields are needed: 0 is the name, 2 the list
                                                                 ' id and 4 the filter-list flag. Fewer fields or
                                                                 ' non-numeric text throw here.
                                                                 Dim sNames As String() = m_ListSelect.Value.Split("%")
                                                                 Dim id As Integer = sNames(2)
                                                                 Dim isFilterList As Boolean = sNames(4)
                                                                 ' A filter list is itself a saved filter, so it
                                                                 ' queries all issues; an ordinary list restricts the
                                                                 ' query to its own issues by id.
                                                                 If isFilterList Then
                                                                     DataGridViewServiceProvider.Fill(dgvBugNet, DbLayer.SelectIssues(CStr(tFilter)))

                                                                 Else
                                                                     DataGridViewServiceProvider.Fill(dgvBugNet, DbLayer.SelectListIssues(id, CStr(tFilter)))
                                                                 End If
                                                         End Select
                                                         ShowItemCount()
                                                         m_AllowChanges = True
                                                     End Sub), m_Filter)
        End If
    End Sub

    ''' <summary>
    ''' Sums the estimation column over all rows and over selected rows with a positive value, and
    ''' shows both divided by 8 with the unit "AT". Selected values 12 and 4 give 16 / 8 = 2. When
    ''' the column is hidden, the label is cleared.
    ''' </summary>
    Private Sub GetSelectedEstimatedSum()
        If colIssueEstimation.Visible = True Then
            Dim selSum As Double = 0D
            Dim allSum As Double = 0D

            Dim accumulatedEstimatedTimeAll As Double = 0.0
            Dim accumulatedEstimatedTimeSelected As Double = 0.0

            For Each row As DataGridViewRow In dgvBugNet.Rows
                If row.Selected AndAlso row.Cells(colIssueEstimation.Index).Value > 0 Then selSum += row.Cells(colIssueEstimation.Index).Value
                allSum += row.Cells(colIssueEstimation.Index).Value
            Next
            accumulatedEstimatedTimeAll = (allSum / 8)
            accumulatedEstimatedTimeSelected = (selSum / 8)
            clEstimateSum.Text = "Geschätzte Dauer Summe: " & accumulatedEstimatedTimeAll & " AT,  Ausgewählt: " & accumulatedEstimatedTimeSelected & " AT"
        Else
            clEstimateSum.Text = ""
        End If
    End Sub

End Class
