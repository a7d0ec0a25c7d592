' Sort direction of a column, with None for unsorted.
Namespace ADGV
Public Enum ADGVSortType As Byte
    None
    ASC
    DESC
End Enum
End Namespace
