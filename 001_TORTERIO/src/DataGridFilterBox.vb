' Filters the rows of a DataGridView bound to a DataView or DataTable by building a DataView
' RowFilter from the text typed into txtFilter. Each keystroke restarts timFilter, and its Tick
' calls ApplyFilter, which hands the text to FillList. FillList ORs one clause per matching
' column, wraps the result in FilterPrefix and ManualFilter, then adds the AdvancedDataGridView's
' own filter and sort before assigning them to m_dv. Setting Datagrid hooks DataSourceChanged so
' m_dv follows the bound source, and setting any filter property reapplies the filter at once.
Imports System.ComponentModel

Public Class DataGridFilterBox
#Region " Declarations"
    Const DefaultWatermark As String = "Suchtext hier eingeben..."

    Dim m_Datagrid As DataGridView
    Dim m_FilterLabel As Label
    Dim m_Watermark As String = DefaultWatermark
    Dim m_ManualFilter As String
    Dim m_ManualFilterOr As Boolean = False
    Dim m_FilterPrefix As String
    Dim m_FilterPrefixOr As Boolean = False
    Dim m_dv As System.Data.DataView = Nothing
    Dim m_FilterText As String = ""
    Dim m_ExcludeColumns As String()
#End Region

#Region " Events"
    ''' <summary>
    ''' Ausgelöst, wenn die Daten erneut geholt werden sollen (Klick auf Filterbild)
    ''' </summary>
    Public Event ReloadData As EventHandler
    Public Event FilterCompleted As EventHandler
#End Region

#Region " Eigenschaften"
    <DefaultValue(DefaultWatermark)>
    Public Property Watermark() As String
        Get
            Return m_Watermark
        End Get
        Set(ByVal value As String)
            m_Watermark = value

            ' In VB, Nothing compares equal to String.Empty, so assigning Nothing also restores
            ' the default placeholder.
            If value = String.Empty Then
                m_Watermark = DefaultWatermark
            End If
        End Set
    End Property

    Public Property Datagrid() As DataGridView
        Get
            Return m_Datagrid
        End Get
        Set(ByVal value As DataGridView)
            ' The old grid is unhooked first, so a previously assigned grid no longer triggers
            ' filtering here.
            If m_Datagrid IsNot Nothing AndAlso Not m_Datagrid.IsDisposed Then
                RemoveHandler m_Datagrid.DataSourceChanged, AddressOf OnDatasourceChanged
            End If

            m_Datagrid = value
            AddHandler m_Datagrid.DataSourceChanged, AddressOf OnDatasourceChanged
            ' Called directly once, so a data source bound before the grid was assigned is picked
            ' up at once.
            OnDatasourceChanged(Me, EventArgs.Empty)

            ' Both filter and sort changes rerun ApplyFilter, because FillList merges the grid's
            ' FilterString and SortString into m_dv.
            If TypeOf value Is ADGV.AdvancedDataGridView Then
                Dim grid = CType(value, ADGV.AdvancedDataGridView)
                AddHandler grid.FilterStringChanged, AddressOf OnAdvancedDataGridViewFilterStringChanged
                AddHandler grid.SortStringChanged, AddressOf OnAdvancedDataGridViewFilterStringChanged
            End If
        End Set
    End Property

    Public Property ManualFilter() As String
        Get
            Return m_ManualFilter
        End Get
        Set(ByVal Value As String)
            m_ManualFilter = Value
            ApplyFilter()
        End Set
    End Property
    Public Property ManualFilterOr() As Boolean
        Get
            Return m_ManualFilterOr
        End Get
        Set(ByVal Value As Boolean)
            m_ManualFilterOr = Value
            ApplyFilter()
        End Set
    End Property

    Public Property FilterPrefix() As String
        Get
            Return m_FilterPrefix
        End Get
        Set(ByVal Value As String)
            m_FilterPrefix = Value
            ApplyFilter()
        End Set
    End Property
    Public Property FilterPrefixOr() As Boolean
        Get
            Return m_FilterPrefixOr
        End Get
        Set(ByVal Value As Boolean)
            m_FilterPrefixOr = Value
            ApplyFilter()
        End Set
    End Property

    ''' <summary>
    ''' Timer interval in milliseconds between the last keystroke and the filter run.
    ''' </summary>
    Public Property FilterDelay() As Integer
        Get
            Return timFilter.Interval
        End Get
        Set(ByVal Value As Integer)
            timFilter.Interval = Value
        End Set
    End Property

    Public Property FilterLabel() As Label
        Get
            Return m_FilterLabel
        End Get
        Set(ByVal Value As Label)
            m_FilterLabel = Value
        End Set
    End Property
    ''' <summary>
    ''' Writing txtFilter.Text raises TextChanged, which restarts the delay timer and assigns this
    ''' property back from the box.
    ''' </summary>
    Public Property SetFiltertext() As String
        Get
            Return m_FilterText
        End Get
        Set(ByVal Value As String)
            m_FilterText = Value
            txtFilter.Text = m_FilterText
        End Set
    End Property

    Public Property ExcludeColumns() As String()
        Get
            ' Nothing is replaced by an empty array, so FillList can build a List from it without
            ' a null check.
            If m_ExcludeColumns Is Nothing Then
                m_ExcludeColumns = New String() {}
            End If
            Return m_ExcludeColumns
        End Get
        Set(value As String())
            m_ExcludeColumns = value
        End Set
    End Property
#End Region

#Region " Event handlers"
    Private Sub OnAdvancedDataGridViewFilterStringChanged(sender As Object, e As EventArgs)
        ApplyFilter()
    End Sub

    Private Sub OnDatasourceChanged(sender As Object, e As EventArgs)
        Try
            ' A DataView is used as is, and a DataTable contributes its DefaultView; any other
            ' source clears m_dv, so ApplyFilter only updates the label.
            If TypeOf m_Datagrid.DataSource Is DataView Then
                m_dv = CType(m_Datagrid.DataSource, DataView)
            ElseIf TypeOf m_Datagrid.DataSource Is DataTable Then
                m_dv = CType(m_Datagrid.DataSource, DataTable).DefaultView
            Else
                m_dv = Nothing
            End If


            ' If resolving or filtering throws, the handler ends here without raising
            ' FilterCompleted.
            ApplyFilter()
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region " Methoden"
    Private Sub ApplyFilter()
        If m_dv IsNot Nothing Then
            ' The menu check decides between Like matching and exact equality for string columns.
            FillList(txtFilter.Text, mnuOpLike.Checked)
        ElseIf m_FilterLabel IsNot Nothing Then
            m_FilterLabel.Text = "keine Daten gefunden!"
        End If
    End Sub

    Private Sub FillList(Optional ByVal Filter As String = "", Optional ByVal CompareLike As Boolean = True)
        Dim strFilter As String = ""
        ' Wildcards are stripped because the Like clause adds its own * on both sides; "ab*c" is
        ' searched as "abc".
        Filter = Filter.Replace("*", "").Replace("%", "")

        ' The placeholder text counts as no search text, so it never filters rows.
        If Not Filter = String.Empty AndAlso Not Filter = Watermark Then
            For Each col As DataColumn In m_dv.Table.Columns
                ' Exclusion uses the List's default string comparison, so names must match
                ' ColumnName exactly, including case.
                If Not New List(Of String)(ExcludeColumns).Contains(col.ColumnName) Then
                    If col.DataType.FullName = GetType(String).FullName Then
                        If CompareLike Then
                            ' Single quotes are doubled to stay inside the RowFilter string
                            ' literal, brackets are escaped as [[] and []] for Like.
                            strFilter &= "[" & col.ColumnName & "] Like '*" & System.Text.RegularExpressions.Regex.Replace(Filter.Replace("'", "''"), "[\[\]]", "[$0]") & "*' OR "
                        Else
                            ' For column Name and text O'Neil this adds [Name]='O''Neil' OR .
                            strFilter &= "[" & col.ColumnName & "]='" & Filter.Replace("'", "''") & "' OR "
                        End If
                    ElseIf IsNumeric(Filter) AndAlso Type.GetTypeCode(col.DataType) >= TypeCode.SByte AndAlso Type.GetTypeCode(col.DataType) <= TypeCode.Decimal Then
                        ' A comma becomes the decimal point and outer points are trimmed: "3,5"
                        ' gives "3.5". Only text left with at most one point is compared.
                        Dim sZahl As String = Filter.Replace(",", ".").TrimEnd(".").TrimStart(".")
                        ' "1.234,5" becomes "1.234.5", which has two points, so numeric columns
                        ' are skipped for it.
                        If CharCount(sZahl, ".") <= 1 Then
                            strFilter &= "[" & col.ColumnName & "]=" & sZahl & " OR "
                        End If
                    End If
                End If
            Next

            If Not strFilter = String.Empty Then
                ' Cuts the trailing "OR " (three characters), leaving a harmless space: "[A] Like
                ' '*x*' OR " becomes "[A] Like '*x*' ".
                strFilter = strFilter.Substring(0, strFilter.Length - 3)
            End If
        End If


        ' The prefix is joined only when search clauses exist; with prefix Active=1 and AND it
        ' gives "(Active=1) AND ( [A] Like '*x*' )", ignoring extra spaces.
        If Not FilterPrefix = String.Empty AndAlso Not strFilter = String.Empty Then
            strFilter = "(" & FilterPrefix & ") " & If(strFilter = String.Empty, "", " " & IIf(m_FilterPrefixOr, " OR ", " AND ") & " ( " & strFilter & " )")
        End If

        'Manueller Filter
        If Not ManualFilter = String.Empty Then
            ' ManualFilter applies even without search text, becoming the whole filter alone, and
            ' it wraps outside any prefix.
            strFilter = "(" & ManualFilter & ") " & If(strFilter = String.Empty, "", " " & IIf(m_ManualFilterOr, " OR ", " AND ") & " ( " & strFilter & " )")
        End If

        If TypeOf Datagrid Is ADGV.AdvancedDataGridView Then
            Dim adv = CType(Datagrid, ADGV.AdvancedDataGridView)
            If adv.FilterString <> String.Empty Then
                If strFilter <> String.Empty Then
                    ' The grid's own column filter is ANDed last, around everything built above.
                    strFilter = "(" & strFilter & ") and "
                End If
                strFilter &= adv.FilterString
            End If
            If adv.SortString <> String.Empty Then
                ' An empty SortString leaves m_dv.Sort as it was.
                m_dv.Sort = adv.SortString
            End If
        End If

        ' Assigning RowFilter re-evaluates the view, so m_dv.Count below is the number of filtered
        ' rows.
        m_dv.RowFilter = strFilter

        If Not m_FilterLabel Is Nothing Then
            m_FilterLabel.Text = "Anzahl: " & m_dv.Count
        End If
        RaiseEvent FilterCompleted(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Compares one character at a time, so only a one-character Match can ever be counted.
    ''' </summary>
    Private Function CharCount(Str As String, Match As String) As Integer
        If Not Str = String.Empty Then
            Dim iCount As Integer = 0
            For i As Integer = 0 To Str.Length - 1
                If Str.Substring(i, 1) = Match Then
                    iCount += 1
                End If
            Next

            Return iCount
        Else
        End If
    End Function
#End Region

#Region " Textbox Events"
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        ' Switching the timer off and on restarts its interval, so filtering waits until typing
        ' pauses for FilterDelay milliseconds.
        timFilter.Enabled = False
        timFilter.Enabled = True

        SetFiltertext = txtFilter.Text.ToString
    End Sub
    Private Sub txtFilter_Enter(sender As Object, e As EventArgs) Handles txtFilter.Enter
        ' On entering the box, the placeholder is removed so the user starts typing into an empty
        ' field.
        If txtFilter.Text = Watermark Then
            txtFilter.ForeColor = Color.Gray
            txtFilter.SelectionStart = 1
            txtFilter.SelectionLength = 0
            txtFilter.Text = ""
        Else
            ' IIf returns Object, which is converted back to a Color on assignment.
            txtFilter.ForeColor = IIf(txtFilter.Text.Length > 0, Color.Black, Color.Gray)
        End If
    End Sub
    Private Sub txtFilter_Leave(sender As Object, e As EventArgs) Handles txtFilter.Leave
        txtFilter.ForeColor = Color.Gray
        txtFilter.BackColor = Color.White

        ' An empty box gets the placeholder back; Tick and FillList both treat that text as no
        ' search.
        If txtFilter.Text.Length = 0 Then
            txtFilter.Text = Watermark
        End If
    End Sub
#End Region

#Region " Filterfeld Events"
    Private Sub picFilter_Click(sender As Object, e As EventArgs) Handles picFilter.Click
        ' ReloadData handlers run before ApplyFilter, so data bound there (through
        ' OnDatasourceChanged) is filtered with the current text.
        RaiseEvent ReloadData(Me, EventArgs.Empty)
        ApplyFilter()
    End Sub

    Private Sub timFilter_Tick(sender As Object, e As EventArgs) Handles timFilter.Tick
        ' Stopped first so each pause in typing yields a single filter run.
        timFilter.Enabled = False

        If Not txtFilter.Text = Watermark Then
            txtFilter.ForeColor = Color.Black
            ApplyFilter()
        End If
    End Sub

#End Region

End Class
