' Wraps one DataRow as a search result entry, giving it a new Guid and an optional list of
' attached elements; column values are read straight from the row by name.
Namespace Search
Public Class SearchResultEntryForDataRow
    Implements ISearchResultEntry

  Private m_Id As Guid
  Public ReadOnly Property Id() As System.Guid Implements ISearchResultEntry.Id
    Get
      Return m_Id
    End Get
  End Property

  Private m_Elements As New System.Collections.Generic.List(Of IAttachedBase)
  Public ReadOnly Property AssociatedElements() As System.Collections.Generic.IEnumerable(Of IAttachedBase) Implements ISearchResultEntry.AssociatedElements
    Get
      Return m_Elements
    End Get
  End Property

  Private m_Data As System.Data.DataRow
  Public ReadOnly Property Data() As Object Implements ISearchResultEntry.Data
    Get
      Return m_Data
    End Get
  End Property

  Public Function GetValue(ByVal Column As ISearchResultColumn) As Object Implements ISearchResultEntry.GetValue
    ' Looks up by the column's Name; an unknown name makes the DataRow indexer throw.
    Return m_Data(Column.Name)
  End Function

  Public Function GetValue(ByVal ColumnName As String) As Object Implements ISearchResultEntry.GetValue
    Return m_Data(ColumnName)
  End Function

  Public Sub New(ByVal Data As System.Data.DataRow)
    ' A fresh Guid per instance, so two entries built from the same row still have different Ids.
    m_Id = System.Guid.NewGuid
    m_Data = Data
  End Sub


  Public Sub New(ByVal Data As System.Data.DataRow, ByVal ParamArray AttachedElements() As IAttachedBase)
    m_Id = System.Guid.NewGuid
    m_Data = Data
    ' Nothing or an empty array leaves AssociatedElements empty; otherwise the elements keep their
    ' argument order.
    If Not AttachedElements Is Nothing AndAlso AttachedElements.Length > 0 Then
      For Each elem In AttachedElements
        m_Elements.Add(elem)
      Next
    End If
  End Sub

End Class
End Namespace
