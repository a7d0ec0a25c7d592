Namespace Search
''' <summary>
''' Columns describe the data, and Result holds the entries, which are read column by column.
''' </summary>
Public Interface ISearchResultList

    ReadOnly Property TimeStamp As DateTime 'Date of search
    ''' <summary>
    ''' Count is exposed separately because Result is only an IEnumerable and has no count of its
    ''' own.
    ''' </summary>
    ReadOnly Property Count As Integer
    ''' <summary>
    ''' Contains the definition of all columns. This is important if the search result was receivd from server or made by the user in classic modul (PDMS-View, CADObjects-Filter, ComponentFilter, internal Objectdata e.g. for PID ...)
    ''' </summary>
    ReadOnly Property Columns As List(Of ISearchResultColumn)
    ReadOnly Property Result As IEnumerable(Of ISearchResultEntry)

    'Functions and convertion
    Function GetBindableView() As DataView 'Wandelt die Spaltendefinitionen und die Sucheinträge in eine bindbare Form. weitere Konvertierung (Translation/Umbau/Auswahl...) erfolgt in ISearchResultViewAble

    Sub AddResultEntry(entry As ISearchResultEntry)
    Sub InsertResultEntry(entry As ISearchResultEntry, Index As Integer)
End Interface
End Namespace
