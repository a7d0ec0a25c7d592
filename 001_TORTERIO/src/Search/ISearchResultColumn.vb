Namespace Search
''' <summary>
''' Entries are read per column through ISearchResultEntry.GetValue, either by name or by this
''' object.
''' </summary>
Public Interface ISearchResultColumn
    Property Name As String
    Property DisplayName As String
    ''' <summary>
    ''' Bereitstellung der Datenbreite, die für die Sortierung relevant ist
    ''' Antwortdaten werden als string geliefert und -> als Bewertung der Darstellung entsprechend konvertiert
    ''' </summary>
    Property DataType As Type
    Property Format As String
    Property DefaultValue As Object
    Property DisplayIndex As Integer
    Property IsVisible As Boolean
End Interface
End Namespace
