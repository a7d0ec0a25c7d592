' Holds one search run: a list of column definitions, the result entries and the time the object
' was created. Callers add columns through the mutable Columns list and entries through
' AddResultEntry or InsertResultEntry. GetBindableView turns both into a DataTable view for data
' binding, with one row per entry and an extra column that keeps the entry itself.
Imports System.Type

Namespace Search

  Public Class SearchResult
    Implements ISearchResultList

#Region "Constructor"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Fixed at construction from Now, in local time; it does not change when entries are added
    ''' later.
    ''' </summary>
    Public ReadOnly Property TimeStamp As DateTime Implements ISearchResultList.TimeStamp
      Get
        Return m_TimeStamp
      End Get
    End Property

    ''' <summary>
    ''' Returns the live list, so callers add or remove columns directly; GetBindableView reads it
    ''' on every call.
    ''' </summary>
    Public ReadOnly Property Columns As List(Of ISearchResultColumn) Implements ISearchResultList.Columns
      Get
        Return m_Columns
      End Get
    End Property

    Public ReadOnly Property Count As Integer Implements ISearchResultList.Count
      Get
        Return m_Result.Count
      End Get
    End Property

    Public ReadOnly Property Result() As IEnumerable(Of ISearchResultEntry) Implements ISearchResultList.Result
      Get
        Return m_Result
      End Get
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns Nothing when there are no entries or no columns. Otherwise it builds a new table on
    ''' each call, so later edits to that table do not change the entries.
    ''' </summary>
    Public Overridable Function GetBindableView() As DataView Implements ISearchResultList.GetBindableView
      'Falls nicht erfüllt, ist überhaupt keine Recherche gemacht worden.
      If m_Result.Count = 0 Then Return Nothing
      If m_Columns.Count = 0 Then Return Nothing

      Dim resultTable As New Data.DataTable
      'Columns aufbauen.
      For Each resultcolumn As ISearchResultColumn In Columns
        ' The column name becomes both the table key and the key for row values; two columns with
        ' the same name make Columns.Add throw DuplicateNameException.
        Dim column As New DataColumn(resultcolumn.Name, resultcolumn.DataType)
        column.DefaultValue = resultcolumn.DefaultValue
        column.Caption = resultcolumn.DisplayName
        ' Format and DisplayIndex are not copied; visibility travels only as this extended
        ' property for the binding UI to read.
        column.ExtendedProperties.Add("IsVisible", resultcolumn.IsVisible)

        resultTable.Columns.Add(column)
      Next

      ' Holds the entry object itself so a bound row can lead back to its ISearchResultEntry; a
      ' result column already named "ResultEntry" would clash with it.
      resultTable.Columns.Add("ResultEntry", GetType(ISearchResultEntry))

      'Rows einlesen
      For Each item As ISearchResultEntry In m_Result
        Dim resultRow As DataRow = resultTable.NewRow
        For Each resultcolumn As ISearchResultColumn In Columns
          ' The value must fit the column's DataType, or the row assignment throws.
          resultRow(resultcolumn.Name) = item.GetValue(resultcolumn)
        Next
        resultRow("ResultEntry") = item
        resultTable.Rows.Add(resultRow)
      Next
      Return resultTable.DefaultView
    End Function

    Public Overridable Sub AddResultEntry(entry As ISearchResultEntry) Implements ISearchResultList.AddResultEntry
      m_Result.Add(entry)
    End Sub

    Public Overridable Sub InsertResultEntry(entry As ISearchResultEntry, Index As Integer) Implements ISearchResultList.InsertResultEntry
      ' Index must lie between 0 and Count; Insert throws ArgumentOutOfRangeException outside that
      ' range.
      m_Result.Insert(Index, entry)
    End Sub

#End Region

#Region "Private Data"

    Private m_TimeStamp As DateTime = Now
    Private m_Columns As New List(Of ISearchResultColumn)
    Private m_Result As New List(Of ISearchResultEntry)

#End Region

  End Class


End Namespace
