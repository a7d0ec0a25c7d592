' Turns the tick states of seven checkbox combo boxes (project, milestone, type, status, category,
' assignee, priority) into one row-filter expression, hands it to dgfbFilter.ManualFilter, and
' then refreshes the item count. Each box has a three-state checkbox: unchecked leaves that column
' unfiltered, checked keeps rows matching any ticked name, and indeterminate drops rows matching
' any ticked name. A "_Alle ..." catch-all item is kept apart from concrete items, and when ticks
' are corrected the filter is rebuilt from scratch. GetSpecificFilter holds the same per-box
' logic, with the box, column and catch-all name passed in.
Partial Public Class FBugView
    Inherits System.Windows.Forms.Form

#Region "Private Fields"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Works in two passes. First, each enabled box yields a clause and may correct its ticks. Only
    ''' when no ticks were corrected are the clauses trimmed, bracketed and joined with AND.
    ''' Example: project checked with X and Y ticked, milestone indeterminate with M1 ticked, and
    ''' all else unchecked gives "(ProjectName = 'X' OR ProjectName = 'Y') AND (MilestoneName
    ''' &lt;&gt; 'M1')".
    ''' </summary>
    Private Sub FilterDataGrid()
        Try
            ' The flag stays False while this method changes ticks itself. It is set back in
            ' Finally, also after an error or a recursive rebuild.
            m_AllowChanges = False

            ' Collects the bracketed clauses, each prefixed with " AND "; the first prefix is
            ' trimmed off at the end.
            Dim mNewFilter As String = ""

            'holen der Filterlisten
            Dim mSelectedListProject As List(Of TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem) = GetCheckedItems(cbcbProject)
            Dim mSelectedListMilestone As List(Of TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem) = GetCheckedItems(cbcbMileStones)
            Dim mSelectedListType As List(Of TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem) = GetCheckedItems(cbcbType)
            Dim mSelectedListStateName As List(Of TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem) = GetCheckedItems(cbcbStatus)
            Dim mSelectedListCategory As List(Of TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem) = GetCheckedItems(cbcbCategory)
            Dim mSelectedListAssigned As List(Of TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem) = GetCheckedItems(cbcbAssigned)
            Dim mSelectedListPriority As List(Of TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem) = GetCheckedItems(cbcbPriority)

            'Teilfilter für die einzelnen Items, die für das AND-Verknüpfen am Schluß wichtig sind.
            'Zuerst einmal noch alle leer.
            Dim mFilterProject As String = ""
            Dim mFilterMilestone As String = ""
            Dim mFilterState As String = ""
            Dim mFilterCategory As String = ""
            Dim mFilterType As String = ""
            Dim mFilterAssigned As String = ""
            Dim mFilterPriority As String = ""

            ' Set when any box's ticks are corrected; the clauses built so far then no longer
            ' match the boxes and are discarded.
            Dim ReFilter As Boolean = False

            'bindend ist der Teilfilter, der immer mit AND (bzw. <> '' AND, wen über die Inverse Auswahl (=Checkbox am Ende) gegangen wird) formuliert ist abzgl. dem letzen 'AND'!!! (dies wird außerhalb der Schleife gemacht!)
            If mSelectedListProject IsNot Nothing AndAlso Not cbFProjekte.CheckState = CheckState.Unchecked Then

                ' Every ticked name becomes one comparison. Single quotes inside a name are
                ' doubled so that the name stays inside its string literal.
                For Each li As TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem In mSelectedListProject
                    If Not li.ComboBoxItem.Name = "_Alle Projekte" Then
                        ' Checked means include: comparisons are joined with OR, so a row passes
                        ' if it equals any ticked name. Indeterminate means exclude: comparisons
                        ' are joined with AND, so a row passes only if it differs from every
                        ' ticked name.
                        If cbFProjekte.CheckState = CheckState.Checked Then
                            mFilterProject = mFilterProject & "ProjectName = '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' OR "
                        Else 'ist >ungleich< dann and
                            mFilterProject = mFilterProject & "ProjectName <> '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' AND "
                        End If
                    Else
                        ' A catch-all ticked alongside concrete names is unticked so that the
                        ' concrete names win. Ticked alone, it adds no clause, which leaves the
                        ' column unfiltered.
                        If mSelectedListProject.Count > 1 Then
                            li.Checked = False
                            ReFilter = True
                        End If
                    End If
                Next
                ' With nothing ticked, item 0 is ticked as the catch-all. This assumes the box has
                ' at least one item; an empty box throws here, and the Catch reports it, leaving
                ' the filter unchanged.
                If mSelectedListProject.Count = 0 Then
                    cbcbProject.CheckBoxItems(0).Checked = True
                    ReFilter = True
                End If
            End If

            ' The milestone, type, status, category, assignee and priority blocks repeat the
            ' project block, each with its own column, checkbox and catch-all name.
            If mSelectedListMilestone IsNot Nothing AndAlso Not cbFMeilenstein.CheckState = CheckState.Unchecked Then

                For Each li As TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem In mSelectedListMilestone
                    If Not li.ComboBoxItem.Name = "_Alle Meilensteine" Then
                        If cbFMeilenstein.CheckState = CheckState.Checked Then
                            mFilterMilestone = mFilterMilestone & "MilestoneName = '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' OR "
                        Else 'ist >ungleich< dann and
                            mFilterMilestone = mFilterMilestone & "MilestoneName <> '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' AND "
                        End If
                    Else
                        If mSelectedListMilestone.Count > 1 Then
                            li.Checked = False
                            ReFilter = True
                        End If
                    End If
                Next
                If mSelectedListMilestone.Count = 0 Then
                    cbcbMileStones.CheckBoxItems(0).Checked = True
                    ReFilter = True
                End If
            End If

            If mSelectedListType IsNot Nothing AndAlso Not cbFTyp.CheckState = CheckState.Unchecked Then

                For Each li As TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem In mSelectedListType
                    If Not li.ComboBoxItem.Name = "_Alle Typen" Then
                        If cbFTyp.CheckState = CheckState.Checked Then
                            mFilterType = mFilterType & "IssueTypeName = '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' OR "
                        Else 'ist >ungleich< dann and
                            mFilterType = mFilterType & "IssueTypeName <> '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' AND "
                        End If
                    Else
                        If mSelectedListType.Count > 1 Then
                            li.Checked = False
                            ReFilter = True
                        End If
                    End If
                Next
                If mSelectedListType.Count = 0 Then
                    cbcbType.CheckBoxItems(0).Checked = True
                    ReFilter = True
                End If
            End If

            If mSelectedListStateName IsNot Nothing AndAlso Not cbFStatus.CheckState = CheckState.Unchecked Then

                For Each li As TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem In mSelectedListStateName
                    If Not li.ComboBoxItem.Name = "_Alle Status" Then
                        If cbFStatus.CheckState = CheckState.Checked Then
                            mFilterState = mFilterState & "StatusName = '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' OR "
                        Else 'ist >ungleich< dann and
                            mFilterState = mFilterState & "StatusName <> '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' AND "
                        End If
                    Else
                        If mSelectedListStateName.Count > 1 Then
                            li.Checked = False
                            ReFilter = True
                        End If
                    End If
                Next
                If mSelectedListStateName.Count = 0 Then
                    cbcbStatus.CheckBoxItems(0).Checked = True
                    ReFilter = True
                End If
            End If

            If mSelectedListCategory IsNot Nothing AndAlso Not cbFKategorie.CheckState = CheckState.Unchecked Then

                For Each li As TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem In mSelectedListCategory
                    If Not li.ComboBoxItem.Name = "_Alle Kategorien" Then
                        If cbFKategorie.CheckState = CheckState.Checked Then
                            mFilterCategory = mFilterCategory & "CategoryName = '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' OR "
                        Else 'ist >ungleich< dann and
                            mFilterCategory = mFilterCategory & "CategoryName <> '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' AND "
                        End If
                    Else
                        If mSelectedListCategory.Count > 1 Then
                            li.Checked = False
                            ReFilter = True
                        End If
                    End If
                Next
                If mSelectedListCategory.Count = 0 Then
                    cbcbCategory.CheckBoxItems(0).Checked = True
                    ReFilter = True
                End If
            End If

            If mSelectedListAssigned IsNot Nothing AndAlso Not cbFZugewiesen.CheckState = CheckState.Unchecked Then

                For Each li As TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem In mSelectedListAssigned
                    If Not li.ComboBoxItem.Name = "_Alle Zugeordneten" Then
                        If cbFZugewiesen.CheckState = CheckState.Checked Then
                            mFilterAssigned = mFilterAssigned & "AssignedUsername = '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' OR "
                        Else 'ist >ungleich< dann and
                            mFilterAssigned = mFilterAssigned & "AssignedUsername <> '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' AND "
                        End If
                    Else
                        If mSelectedListAssigned.Count > 1 Then
                            li.Checked = False
                            ReFilter = True
                        End If
                    End If
                Next
                If mSelectedListAssigned.Count = 0 Then
                    cbcbAssigned.CheckBoxItems(0).Checked = True
                    ReFilter = True
                End If
            End If

            If mSelectedListPriority IsNot Nothing AndAlso Not cbFPrioritaet.CheckState = CheckState.Unchecked Then

                For Each li As TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem In mSelectedListPriority
                    If Not li.ComboBoxItem.Name = "_Alle Prioritäten" Then
                        If cbFPrioritaet.CheckState = CheckState.Checked Then
                            mFilterPriority = mFilterPriority & "PriorityName = '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' OR "
                        Else 'ist >ungleich< dann and
                            mFilterPriority = mFilterPriority & "PriorityName <> '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' AND "
                        End If
                    Else
                        If mSelectedListPriority.Count > 1 Then
                            li.Checked = False
                            ReFilter = True
                        End If
                    End If
                Next
                If mSelectedListPriority.Count = 0 Then
                    cbcbPriority.CheckBoxItems(0).Checked = True
                    ReFilter = True
                End If
            End If

            ' The recursive call re-reads the corrected ticks and applies its own filter.
            ' Returning right after keeps this call from overwriting that filter with stale
            ' clauses. Recursion stops once a pass finds nothing to correct.
            If ReFilter Then
                FilterDataGrid()
                Return
            End If

            ' TrimEnd removes trailing characters from the set ' ', 'O', 'R', 'A', 'N', 'D' rather
            ' than the whole word. It stops at the closing quote that ends every comparison, so "X
            ' = 'a' OR " becomes "X = 'a'".
            mFilterProject = mFilterProject.TrimEnd(" OR ".ToCharArray).TrimEnd(" AND ".ToCharArray)
            mFilterMilestone = mFilterMilestone.TrimEnd(" OR ".ToCharArray).TrimEnd(" AND ".ToCharArray)
            mFilterType = mFilterType.TrimEnd(" OR ".ToCharArray).TrimEnd(" AND ".ToCharArray)
            mFilterState = mFilterState.TrimEnd(" OR ".ToCharArray).TrimEnd(" AND ".ToCharArray)
            mFilterCategory = mFilterCategory.TrimEnd(" OR ".ToCharArray).TrimEnd(" AND ".ToCharArray)
            mFilterAssigned = mFilterAssigned.TrimEnd(" OR ".ToCharArray).TrimEnd(" AND ".ToCharArray)
            mFilterPriority = mFilterPriority.TrimEnd(" OR ".ToCharArray).TrimEnd(" AND ".ToCharArray)

            ' Each non-empty clause is wrapped in parentheses so that its ORs bind before the AND
            ' that joins it to the other columns.
            If Not mFilterProject Is String.Empty Then
                mNewFilter = mNewFilter & " AND (" & mFilterProject & ")"
            End If

            If Not mFilterMilestone Is String.Empty Then
                mNewFilter = mNewFilter & " AND (" & mFilterMilestone & ")"
            End If

            If Not mFilterType Is String.Empty Then
                mNewFilter = mNewFilter & " AND (" & mFilterType & ")"
            End If

            If Not mFilterState Is String.Empty Then
                mNewFilter = mNewFilter & " AND (" & mFilterState & ")"
            End If

            If Not mFilterCategory Is String.Empty Then
                mNewFilter = mNewFilter & " AND (" & mFilterCategory & ")" 'jetzt kommt der schon passende Teilfilter der Kategorien dran. Wenn mehr als 1 Item dann haben wir 1 AND im String, sonst ist er leer und geht leer ins SQL
            End If

            If Not mFilterAssigned Is String.Empty Then
                mNewFilter = mNewFilter & " AND (" & mFilterAssigned & ")"
            End If

            If Not mFilterPriority Is String.Empty Then
                mNewFilter = mNewFilter & " AND (" & mFilterPriority & ")"
            End If

            ' Removes the " AND " in front of the first bracket; "(" is not in the trimmed set, so
            ' trimming stops there. If every column is unfiltered, the expression stays empty.
            mNewFilter = mNewFilter.TrimStart(" AND ".ToCharArray)
            dgfbFilter.ManualFilter = mNewFilter
            ShowItemCount() 'nur um die momentane Zeilenanzahl des Grid anzuzeigen.

        Catch ex As Exception
            ' Any exception is shown with its full text, including the one from a box with no
            ' items in the zero-ticks case. An error before the ManualFilter assignment leaves the
            ' previous filter in place.
            MsgBox("Fehler beim Filtern!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        Finally
            m_AllowChanges = True
        End Try
    End Sub

    ''' <summary>
    ''' Per-box form of the loop in FilterDataGrid. It returns the untrimmed clause for FilterName,
    ''' still ending in " OR " or " AND ", and reports tick corrections through tChanged. tChanged
    ''' is only ever set to True here, never reset, so a caller can pass one flag through several
    ''' calls and test it once afterwards.
    ''' </summary>
    Private Function GetSpecificFilter(ByVal Box As TORTERIO.CheckBoxComboBox.CheckBoxComboBox, ByVal SelectedList As List(Of TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem), ByVal CheckBoxState As CheckState, ByRef tChanged As Boolean, ByVal FilterName As String, ByVal AllItemsName As String, ByVal PrevFiltered As Boolean) As String

        Dim ReturnFilter As String = "" 'misc text- & list-handling vars
        ' An unchecked CheckBoxState or a Nothing list yields the empty string and leaves the
        ' ticks untouched.
        If SelectedList IsNot Nothing AndAlso Not CheckBoxState = CheckState.Unchecked Then

            For Each li As TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem In SelectedList
                If Not li.ComboBoxItem.Name = AllItemsName Then
                    If CheckBoxState = CheckState.Checked Then
                        ReturnFilter = ReturnFilter & FilterName & " = '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' OR "
                    Else 'ist >ungleich< dann and
                        ReturnFilter = ReturnFilter & FilterName & " <> '" & Replace(CStr(li.ComboBoxItem.Name), "'", "''") & "' AND "
                    End If
                Else
                    If SelectedList.Count > 1 Then
                        'es hat schon einmal gefilterd
                        If PrevFiltered Then
                            ' When PrevFiltered is True, a catch-all ticked alongside concrete
                            ' names wins: every concrete name is unticked and the catch-all stays
                            ' ticked.
                            For Each otherLi As TORTERIO.CheckBoxComboBox.CheckBoxComboBoxItem In SelectedList
                                If Not otherLi.ComboBoxItem.Name = AllItemsName Then
                                    otherLi.Checked = False
                                End If
                            Next
                            tChanged = True
                            ' Items after the catch-all are not visited. tChanged tells the caller
                            ' that the ticks no longer match the returned string, so the caller
                            ' should rebuild.
                            Exit For

                        Else
                            ' Without a previous filter, the concrete names win and only the
                            ' catch-all is unticked, matching FilterDataGrid.
                            li.Checked = False
                            tChanged = True

                        End If
                    End If
                End If
            Next
            ' With nothing ticked, item 0 is ticked as the default. The Count guard makes an empty
            ' box return "" instead of throwing.
            If SelectedList.Count = 0 AndAlso Box.CheckBoxItems.Count > 0 Then
                Box.CheckBoxItems(0).Checked = True
                tChanged = True
            End If
        End If

        ' Before joining clauses, callers must trim the trailing connector and bracket the result
        ' as FilterDataGrid does.
        Return ReturnFilter

    End Function

#End Region

End Class
