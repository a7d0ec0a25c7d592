' One search hit with an id, raw data, linked elements, and column values looked up by name or
' column.
Namespace Search
Public Interface ISearchResultEntry

    ReadOnly Property Id As Guid
    ReadOnly Property Data As Object
    ReadOnly Property AssociatedElements As IEnumerable(Of IAttachedBase)

    Function GetValue(ByVal ColumnName As String) As Object
    Function GetValue(ByVal Column As ISearchResultColumn) As Object

End Interface
End Namespace
