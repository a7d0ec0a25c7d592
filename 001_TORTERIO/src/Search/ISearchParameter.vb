' Describes one search input: its names, type, default and current value, lookup pairs, match mode
' and case rule, flags for essential, invertible and inverted use, and a Copy that returns the
' same interface.
Namespace Search
Public Interface ISearchParameter

    Property Name As String
    Property DisplayName As String
    Property Description As String

    Property DataType As Type

    Property DefaultValue As Object

    ReadOnly Property LookupValues As List(Of KeyValuePair(Of Object, Object))

    Property Value As Object

    Property SearchType As SearchTypeEnum
    Property CaseSensitive As Boolean

    Enum Dataxs
        Firma
        PNR
        UID
        Text
        Year
        Now
    End Enum
    Property Datax As Dataxs
    Property IsEssential As Boolean
    Property IsInvertible As Boolean
    Property IsInverted As Boolean

    Function Copy() As ISearchParameter


End Interface
End Namespace
