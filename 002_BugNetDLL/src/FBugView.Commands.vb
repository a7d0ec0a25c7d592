' Builds the issue list filter from the checkbox combo boxes and date pickers, and handles the
' form's commands. These commands create issues, open and download attachments, attach and open
' mails, export to Excel and save or restore column layouts. GetFilter asks GetSpecificFilter for
' one clause per category, then joins the non-empty clauses with AND. It records in the
' m_Prev*Filtered fields whether each category was restricted. Mail and attachment handlers act on
' the issue in the first selected row of dgvBugNet and refresh the mail list through
' FillAttachedMails after each change.
Imports TORTERIO.CheckBoxComboBox
Imports TORTERIO.DataVisualizer
Imports System.IO
Imports System.Globalization
Imports System.Xml.Serialization

Partial Public Class FBugView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a row filter expression for the issue table, or an empty string when nothing
    ''' restricts the view or building the filter fails, because the empty Catch returns whatever
    ''' was assembled so far.
    ''' </summary>
    Private Function GetFilter() As String

        Dim filter As String = ""

        Try

            ' Held False while the filter is built; the Finally block sets it back to True on
            ' every exit, including the recursive return and an exception.
            m_AllowChanges = False

            ' get the items to filter
            Dim checkedProjects As List(Of CheckBoxComboBoxItem) = GetCheckedItems(cbcbProject)
            ' Each list holds the checked items of one combo box in item order, possibly including
            ' the "_Alle ..." entry that stands for no restriction.
            Dim checkedMileStones As List(Of CheckBoxComboBoxItem) = GetCheckedItems(cbcbMileStones)
            Dim checkedTypes As List(Of CheckBoxComboBoxItem) = GetCheckedItems(cbcbType)
            Dim checkedStatus As List(Of CheckBoxComboBoxItem) = GetCheckedItems(cbcbStatus)
            Dim checkedCategory As List(Of CheckBoxComboBoxItem) = GetCheckedItems(cbcbCategory)
            Dim checkedAssigned As List(Of CheckBoxComboBoxItem) = GetCheckedItems(cbcbAssigned)
            Dim checkedPriority As List(Of CheckBoxComboBoxItem) = GetCheckedItems(cbcbPriority)

            ' Passed to every GetSpecificFilter call; if any call leaves it True, the whole filter
            ' is rebuilt below.
            Dim bEmptyFilter As Boolean = False

            ' Each call gets the combo box, its checked items, the matching enable checkbox, the
            ' data column to test, the name of the "all" item and the previous filtered flag for
            ' that category.
            Dim filterProjects As String = GetSpecificFilter(cbcbProject,
                                                             checkedProjects,
                                                             cbFProjekte.CheckState,
                                                             bEmptyFilter,
                                                             "ProjectName",
                                                             "_Alle Projekte",
                                                             m_PrevProjectsFiltered)

            Dim filterMileStones As String = GetSpecificFilter(cbcbMileStones,
                                 checkedMileStones,
                                 cbFMeilenstein.CheckState,
                                 bEmptyFilter,
                                 "MilestoneName",
                                 "_Alle Meilensteine",
                                 m_PrevMilestonesFiltered)

            Dim filterTypes As String = GetSpecificFilter(cbcbType,
                                 checkedTypes,
                                 cbFTyp.CheckState,
                                 bEmptyFilter,
                                 "IssueTypeName",
                                 "_Alle Typen",
                                 m_PrevTypesFiltered)

            Dim filterStatus As String = GetSpecificFilter(cbcbStatus,
                                 checkedStatus,
                                 cbFStatus.CheckState,
                                 bEmptyFilter,
                                 "StatusName",
                                 "_Alle Status",
                                 m_PrevStatusFiltered)

            Dim filterCategory As String = GetSpecificFilter(cbcbCategory,
                                 checkedCategory,
                                 cbFKategorie.CheckState,
                                 bEmptyFilter,
                                 "CategoryName",
                                 "_Alle Kategorien",
                                 m_PrevCategoryFiltered)

            Dim filterAssigned As String = GetSpecificFilter(cbcbAssigned,
                                 checkedAssigned,
                                 cbFZugewiesen.CheckState,
                                 bEmptyFilter,
                                 "AssignedUsername",
                                 "_Alle Zugeordneten",
                                 m_PrevAssignedFiltered)


            Dim filterPriority As String = GetSpecificFilter(cbcbPriority,
                                 checkedPriority,
                                 cbFPrioritaet.CheckState,
                                 bEmptyFilter,
                                 "PriorityName",
                                 "_Alle Prioritäten",
                                 m_PrevPriorityFiltered)

            Dim filterVon As String = ""
            Dim filterBis As String = ""
            ' The date bound is used whenever its checkbox is not Unchecked, so Indeterminate
            ' counts as on; the date part comes from one picker and the time of day from the
            ' other.
            If cbFVon.CheckState <> CheckState.Unchecked Then
                ' Formatting with the invariant DateTimeFormat writes the value in the
                ' culture-neutral form that #...# date literals in DataTable expressions expect,
                ' whatever the user's locale.
                filterVon = String.Format(CultureInfo.InvariantCulture.DateTimeFormat, "DateCreated >= #{0}#", dtpVonDate.Value.Date + dtpVonTime.Value.TimeOfDay)
            End If

            If cbFBis.CheckState <> CheckState.Unchecked Then
                filterBis = String.Format(CultureInfo.InvariantCulture.DateTimeFormat, "DateCreated <= #{0}#", dtpBisDate.Value.Date + dtpBisTime.Value.TimeOfDay)
            End If

            ' Building again reads all controls afresh and skips the m_Prev flag updates of this
            ' pass, so those flags are only stored by a pass that did not set bEmptyFilter.
            If bEmptyFilter Then
                ' filtered on empty control --> deny filtering
                ' end of recursion
                Return GetFilter()
            End If

            ' A category counts as filtered when more than one item is checked, or exactly one
            ' that is not the "all" item: {"_Alle Projekte"} gives False, {A} or {A, B} gives
            ' True, nothing checked gives False.
            m_PrevProjectsFiltered = (checkedProjects.Count > 1 OrElse (checkedProjects.Count = 1 AndAlso checkedProjects(0).ComboBoxItem.Name <> "_Alle Projekte"))
            m_PrevMilestonesFiltered = (checkedMileStones.Count > 1 OrElse (checkedMileStones.Count = 1 AndAlso checkedMileStones(0).ComboBoxItem.name <> "_Alle Meilensteine"))
            m_PrevTypesFiltered = (checkedTypes.Count > 1 OrElse (checkedTypes.Count = 1 AndAlso checkedTypes(0).ComboBoxItem.Name <> "_Alle Typen"))
            m_PrevStatusFiltered = (checkedStatus.Count > 1 OrElse (checkedStatus.Count = 1 AndAlso checkedStatus(0).ComboBoxItem.Name <> "_Alle Status"))
            m_PrevCategoryFiltered = (checkedCategory.Count > 1 OrElse (checkedCategory.Count = 1 AndAlso checkedCategory(0).ComboBoxItem.Name <> "_Alle Kategorien"))
            m_PrevAssignedFiltered = (checkedAssigned.Count > 1 OrElse (checkedAssigned.Count = 1 AndAlso checkedAssigned(0).ComboBoxItem.Name <> "_Alle Zugeordneten"))
            m_PrevPriorityFiltered = (checkedPriority.Count > 1 OrElse (checkedPriority.Count = 1 AndAlso checkedPriority(0).ComboBoxItem.Name <> "_Alle Prioritäten"))

            ' TrimEnd removes any trailing run of the characters in the set (space, O, R, A, N,
            ' D), which clears a trailing joiner left after the last item of a category clause.
            filterProjects = filterProjects.TrimEnd(" OR ".ToCharArray()).TrimEnd(" AND ".ToCharArray())
            filterMileStones = filterMileStones.TrimEnd(" OR ".ToCharArray()).TrimEnd(" AND ".ToCharArray())
            filterTypes = filterTypes.TrimEnd(" OR ".ToCharArray()).TrimEnd(" AND ".ToCharArray())
            filterStatus = filterStatus.TrimEnd(" OR ".ToCharArray()).TrimEnd(" AND ".ToCharArray())
            filterCategory = filterCategory.TrimEnd(" OR ".ToCharArray()).TrimEnd(" AND ".ToCharArray())
            filterAssigned = filterAssigned.TrimEnd(" OR ".ToCharArray()).TrimEnd(" AND ".ToCharArray())
            filterPriority = filterPriority.TrimEnd(" OR ".ToCharArray()).TrimEnd(" AND ".ToCharArray())

            ' Each non-empty category clause is wrapped in parentheses so its internal ORs stay
            ' grouped when the categories are joined by AND.
            If filterProjects IsNot String.Empty Then
                ' every seperately checked category is attached by AND to the overall filter
                filter = filter & " AND (" & filterProjects & ")"
            End If
            If filterMileStones IsNot String.Empty Then
                ' every seperately checked category is attached by AND to the overall filter
                filter = filter & " AND (" & filterMileStones & ")"
            End If
            If filterTypes IsNot String.Empty Then
                ' every seperately checked category is attached by AND to the overall filter
                filter = filter & " AND (" & filterTypes & ")"
            End If
            If filterStatus IsNot String.Empty Then
                ' every seperately checked category is attached by AND to the overall filter
                filter = filter & " AND (" & filterStatus & ")"
            End If
            If filterCategory IsNot String.Empty Then
                ' every seperately checked category is attached by AND to the overall filter
                filter = filter & " AND (" & filterCategory & ")"
            End If
            If filterAssigned IsNot String.Empty Then
                ' every seperately checked user is attached by AND to the overall filter
                filter = filter & " AND (" & filterAssigned & ")"
            End If
            If filterPriority IsNot String.Empty Then
                ' every seperately checked priority is attached by AND to the overall filter
                filter = filter & " AND (" & filterPriority & ")"
            End If
            ' The date bounds join the same way, so From and To together give an inclusive range
            ' on DateCreated.
            If filterVon IsNot String.Empty Then
                filter = filter & " AND (" & filterVon & ")"
            End If
            If filterBis IsNot String.Empty Then
                filter = filter & " AND (" & filterBis & ")"
            End If


            ' Removes the leading " AND " left by the first appended clause: " AND (A) AND (B)"
            ' becomes "(A) AND (B)"; trimming stops at the "(" because it is not in the character
            ' set.
            filter = filter.TrimStart(" AND ".ToCharArray())
        Catch ex As Exception
        Finally
            m_AllowChanges = True
        End Try

        Return filter

    End Function

    ''' <summary>
    ''' Appends the current grid row count to the window title as " - (n)", replacing any count
    ''' added earlier, e.g. "BugNet - (12)" becomes "BugNet - (15)".
    ''' </summary>
    Private Sub ShowItemCount()

        Try

            ' Remove old item count
            Dim index As Integer = Me.Text.IndexOf(" - (")
            ' Only a suffix found after position 0 is removed, so the title text before it is
            ' kept.
            If index > 0 Then
                Me.Text = Me.Text.Remove(index)
            End If

            ' Add new item count
            Me.Text = Me.Text & " - (" & dgvBugNet.Rows.Count & ")"

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Collects the checked items of a checkbox combo box in their list order; an exception stops
    ''' the scan and returns the items gathered up to that point.
    ''' </summary>
    Private Function GetCheckedItems(ByVal checkComboBox As CheckBoxComboBox) As List(Of CheckBoxComboBoxItem)
        Dim result As New List(Of CheckBoxComboBoxItem)
        Try
            For Each CheckBoxItem As CheckBoxComboBoxItem In checkComboBox.CheckBoxItems
                If CheckBoxItem.Checked = True Then
                    result.Add(CheckBoxItem)
                End If
            Next
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' m_IsRefresh is True only for the duration of RefreshView, so code it runs can tell a
    ''' user-requested refresh from other reloads.
    ''' </summary>
    Private Sub bRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bRefresh.Click
        m_IsRefresh = True

        RefreshView()

        m_IsRefresh = False
    End Sub

    ''' <summary>
    ''' Opens the new-issue dialog, preselecting a project only when exactly one real project is
    ''' checked, then opens the configured new-issue page for the chosen project id.
    ''' </summary>
    Private Sub bNewIssue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bNewIssue.Click
        Try
            Dim newIssueForm As New FNewIssue()

            ' get the items to filter
            Dim checkedProjects As List(Of CheckBoxComboBoxItem) = GetCheckedItems(cbcbProject)
            ' just add the id if there is only ONE project selected
            If checkedProjects.Count = 1 AndAlso Not checkedProjects(0).ComboBoxItem.Name = "_Alle Projekte" Then
                ' The project id is read from the DataRow behind the combo item; if that item is
                ' not a DataRow or lacks the column, the dialog keeps its default ProjectId.
                Try
                    newIssueForm.ProjectId = CType(checkedProjects(0).ComboBoxItem.item, DataRow)("ProjectId")
                Catch ex As Exception

                End Try
            End If

            If newIssueForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The settings value and the id are concatenated and handed to the shell, which
                ' opens them with the default handler.
                Call Process.Start(My.Settings.NewIssuePage & newIssueForm.ProjectId)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen eines neuen Eintrages!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' All seven filter combo boxes share this handler, so any check change routes through
    ''' OnFilterChanged.
    ''' </summary>
    Private Sub cbcb_CheckBoxCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbcbMileStones.CheckBoxCheckedChanged, cbcbType.CheckBoxCheckedChanged, cbcbProject.CheckBoxCheckedChanged, cbcbCategory.CheckBoxCheckedChanged, cbcbStatus.CheckBoxCheckedChanged, cbcbPriority.CheckBoxCheckedChanged, cbcbAssigned.CheckBoxCheckedChanged
        OnFilterChanged()
    End Sub

    Private Sub dgvAttachment_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAttachment.CellContentClick

        Try

            ' Header clicks report index -1 and are ignored.
            If e.RowIndex > -1 And e.ColumnIndex > -1 Then

                Dim sColumnName As String = dgvAttachment.Columns(e.ColumnIndex).Name

                If sColumnName = colOpenButton.Name Then

                    ' DbLayer.OpenAttachment maps the attachment id to a file name; an empty
                    ' result means nothing is opened.
                    Dim filename As String = DbLayer.OpenAttachment(dgvAttachment.Rows(e.RowIndex).Cells(colAttId.Name).Value)
                    If filename IsNot String.Empty Then
                        Call Process.Start(My.Settings.AttachmentPage & filename)
                    End If

                ElseIf sColumnName = colSave.Name Then

                    Dim row As DataGridViewRow = dgvAttachment.Rows(e.RowIndex)
                    ' Saving hands a download address built from the attachment id to the shell
                    ' instead of writing a file here.
                    Call Process.Start("http://www.bugtracker.example/Webreport/Issues/UserControls/DownloadAttachment.axd?id=" & row.Cells(colAttId.Name).Value)

                End If

            End If
        Catch ex As Exception
            MsgBox("Fehler beim Downloaden eines Anhangs!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try


    End Sub

    ''' <summary>
    ''' Shows the column configuration dialog modally and passes this form to it; any error is
    ''' ignored.
    ''' </summary>
    Private Sub bConfig_Click(sender As System.Object, e As System.EventArgs) Handles bConfig.Click
        Try
            Dim Form As New FColumnConfig(Me)
            Form.ShowDialog()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Attaches mails dropped from a mail client to the issue selected in dgvBugNet;
    ''' SelectedRows(0) requires a selected row, otherwise the error message is shown.
    ''' </summary>
    Private Sub dgvMails_DragDrop(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles dgvMails.DragDrop
        ' Declared outside Try so the Finally block can delete the temporary file after a failure.
        Dim tmpFile As String = String.Empty
        Try

            If (e.Data.GetDataPresent("FileGroupDescriptor")) Then
                Dim filename As String

                ' With the Outlook automation object available, the drop data is ignored and every
                ' item currently selected in the active explorer is saved and stored instead.
                If OutlookApp IsNot Nothing Then
                    For Each outlookItem As Object In OutlookApp.ActiveExplorer().Selection
                        ' A GUID file name keeps each temporary .msg file distinct within
                        ' SaveMailPath.
                        Dim sFilename As String = Guid.NewGuid().ToString() & ".msg"
                        tmpFile = IO.Path.Combine(SaveMailPath, sFilename)
                        If IO.File.Exists(tmpFile) = True Then
                            IO.File.Delete(tmpFile)
                        End If

                        ' The item is saved to disk first because the database insert takes the
                        ' raw file bytes, read back on the next line.
                        outlookItem.SaveAs(tmpFile)

                        Dim filebytes() As Byte = File.ReadAllBytes(tmpFile)
                        DbLayer.InsertMail(My.Settings.UserName, dgvBugNet.SelectedRows(0).Cells(colIssueID.Name).Value, Now(), filebytes, outlookItem.Subject)

                        ' The mail list is reloaded after every insert so each added mail appears
                        ' even if a later item fails.
                        FillAttachedMails(dgvBugNet.SelectedRows(0).Cells(colIssueID.Name).Value)
                    Next
                Else
                    ' use the raw drop data 
                    Dim dataObject As OutlookDataObject = New OutlookDataObject(e.Data)
                    ' Names and content streams are matched by index: filenames(i) describes
                    ' filestreams(i).
                    Dim filenames() As String = CType(dataObject.GetData("FileGroupDescriptorW"), String())
                    Dim filestreams() As System.IO.MemoryStream = CType(dataObject.GetData("FileContents"), System.IO.MemoryStream())

                    ' use the fileindex to extract the msg
                    For fileindex = 0 To filenames.Length - 1
                        Dim sFilename As String = Guid.NewGuid().ToString() & ".msg"
                        filename = System.IO.Path.Combine(SaveMailPath, sFilename)
                        ' save file from the filestream
                        Dim ms As System.IO.MemoryStream = filestreams(fileindex)
                        ' Each stream is also written to a GUID-named file in SaveMailPath before
                        ' its bytes are inserted.
                        Dim fs As System.IO.FileStream = System.IO.File.Create(filename)
                        ms.WriteTo(fs)
                        fs.Close()

                        ' Stored like an Outlook item: the subject is the file name without ".msg".
                        DbLayer.InsertMail(My.Settings.UserName, dgvBugNet.SelectedRows(0).Cells(colIssueID.Name).Value, Now(), ms.ToArray(), IO.Path.GetFileNameWithoutExtension(filenames(fileindex)))
                        FillAttachedMails(dgvBugNet.SelectedRows(0).Cells(colIssueID.Name).Value)
                    Next

                End If
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Hinzufügen einer Mail!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        Finally
            If IO.File.Exists(tmpFile) = True Then
                IO.File.Delete(tmpFile)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Allows a copy drop only for data carrying the FileGroupDescriptor format, the same check
    ''' DragDrop applies.
    ''' </summary>
    Private Sub dgvMails_DragOver(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles dgvMails.DragOver
        Try
            If (e.Data.GetDataPresent("FileGroupDescriptor")) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            e.Effect = DragDropEffects.None
        End Try
    End Sub

    Private Sub tsbAddCommentar_Click(sender As System.Object, e As System.EventArgs) Handles tsbAddCommentar.Click
        AddComment()
    End Sub

    ''' <summary>
    ''' Handles the delete and open buttons of the mail grid for the clicked row.
    ''' </summary>
    Private Sub dgvMails_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvMails.CellContentClick
        Try

            If e.RowIndex > -1 Then
                Dim sColumnName As String = dgvMails.Columns(e.ColumnIndex).Name

                If sColumnName = colDelete.Name Then
                    ' Deletion asks for confirmation first, then removes the mail by its id and
                    ' reloads the list for the selected issue.
                    If MsgBox("Möchten Sie diese Mail wirklich löschen?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        DbLayer.DeleteMail(dgvMails(colMailId.Name, e.RowIndex).Value)
                        FillAttachedMails(dgvBugNet.SelectedRows(0).Cells(colIssueID.Name).Value)
                    End If

                ElseIf sColumnName = colOpenMail.Name Then

                    ' Opening writes the stored bytes from the mail-bytes column to a new
                    ' GUID-named .msg file, because both viewers below open from a file path.
                    Dim sFilename As String = Guid.NewGuid().ToString() & ".msg"
                    Dim tmpFile As String = IO.Path.Combine(SaveMailPath, sFilename)

                    If IO.File.Exists(tmpFile) = True Then
                        IO.File.Delete(tmpFile)
                    End If

                    File.WriteAllBytes(tmpFile, dgvMails(tColMailByte.Name, e.RowIndex).Value)

                    If IO.File.Exists(tmpFile) = True Then
                        Try
                            ' Through the Outlook session the file is opened as a shared item;
                            ' without it the shell picks the default program for .msg.
                            If OutlookApp IsNot Nothing Then
                                OutlookApp.Session.OpenSharedItem(tmpFile).Display()
                            Else
                                Process.Start(tmpFile)
                            End If
                        Catch ex As Exception
                            ' The temporary file is deleted only when opening fails; on success it
                            ' stays for the viewer that opened it.
                            If IO.File.Exists(tmpFile) = True Then
                                IO.File.Delete(tmpFile)
                            End If
                            MsgBox(ex.ToString)
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Serializes the layout of dgvBugNet's visible columns to XML: the DataTable name plus three
    ''' parallel lists of column name, display index and width, in Columns order. Returns an empty
    ''' string on any failure, such as a DataSource that is not a DataTable.
    ''' </summary>
    Public Function GetSerializedColumnWidth() As String
        Dim result As String = ""
        Try

            ' Erstellung der Klassen und des Xml-Serializers
            Dim colWidth As New SerializeableDataVisualizer
            Dim xmlSerializer As New XmlSerializer(GetType(SerializeableDataVisualizer))
            Dim myStringWriter As New StringWriter()

            colWidth.Thema = CType(dgvBugNet.DataSource, DataTable).TableName

            For Each col As DataGridViewColumn In dgvBugNet.Columns
                If col.Visible = True Then
                    colWidth.VisibleCols.Add(col.Name)
                    colWidth.DisplayIndex.Add(col.DisplayIndex)
                    colWidth.ColWidth.Add(col.Width)
                End If
            Next

            ' Objekt serialisieren
            xmlSerializer.Serialize(myStringWriter, colWidth)

            ' serialisiertes Objekt als Erfolg zurückgeben
            result = myStringWriter.ToString()

        Catch ex As Exception
            result = ""
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Restores a layout produced by GetSerializedColumnWidth; any deserialization or lookup error
    ''' ends the restore silently, keeping the changes already applied.
    ''' </summary>
    Public Sub SetSerializedColumnWidth(ByVal serializedString As String)
        Try
            ' Erstellung der Klassen und des Xml-Serializers
            Dim xmlSerializer As New XmlSerializer(GetType(SerializeableDataVisualizer))
            Dim mySR As New StringReader(serializedString)
            Dim colWidthNew As SerializeableDataVisualizer

            ' Objekt deserializieren
            colWidthNew = CType(xmlSerializer.Deserialize(mySR), SerializeableDataVisualizer)

            ' Display indexes are applied in ascending order so each assignment lands before
            ' higher ones. Stored {A:3, B:0, C:1} is applied as B→0, C→1, A→3.
            Dim iTempList As New List(Of Integer)
            iTempList.AddRange(colWidthNew.DisplayIndex)
            iTempList.Sort()

            For Each DisplayIdx As Integer In iTempList
                ' IndexOf returns the first match, so the position in the parallel lists is found
                ' from the display index value.
                Dim pos As Integer = colWidthNew.DisplayIndex.IndexOf(DisplayIdx)
                ' A stored column name no longer present in the grid makes the lookup return
                ' Nothing, and that entry is skipped.
                If dgvBugNet.Columns(colWidthNew.VisibleCols(pos)) IsNot Nothing Then
                    dgvBugNet.Columns(colWidthNew.VisibleCols(pos)).DisplayIndex = colWidthNew.DisplayIndex(pos)
                    dgvBugNet.Columns(colWidthNew.VisibleCols(pos)).Width = colWidthNew.ColWidth(pos)
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Exports the current issue table to Excel through a temporary grid bound to the same data
    ''' source.
    ''' </summary>
    Private Sub tExcelExport_Click(sender As System.Object, e As System.EventArgs) Handles tExcelExport.Click

        Dim formToHideTheDGV As New Windows.Forms.Form

        Try

            Dim tmpDGV As New System.Windows.Forms.DataGridView
            tmpDGV.DataSource = dgvBugNet.DataSource
            ' The temporary grid lives on a borderless 1×1 form kept out of the taskbar.
            tmpDGV.Parent = formToHideTheDGV

            formToHideTheDGV.FormBorderStyle = FormBorderStyle.None
            formToHideTheDGV.ShowInTaskbar = False
            formToHideTheDGV.Size = New System.Drawing.Size(1, 1)
            System.Windows.Forms.Application.DoEvents()
            ' Showing the host form creates the grid's control so its data binding produces
            ' columns and rows before the adapter reads it; it is hidden right after.
            formToHideTheDGV.Show()
            formToHideTheDGV.Visible = False

            Dim vAdapter As New BugDataGridViewReportDataAdapter(tmpDGV, True)
            Dim infoSettings As New ReportExporters.Common.Exporting.ExcelDeviceInfoSettings
            ' ExportToFile receives the Excel device settings and the adapter wrapping the
            ' temporary grid.
            ExportToFile(infoSettings, vAdapter, Nothing)

        Catch ex As Exception

        Finally
            ' The hidden form is closed and disposed in Finally, so it is cleaned up even when the
            ' export throws.
            formToHideTheDGV.Close()
            If formToHideTheDGV.IsDisposed = False Then
                formToHideTheDGV.Dispose()
            End If
        End Try

    End Sub

End Class
