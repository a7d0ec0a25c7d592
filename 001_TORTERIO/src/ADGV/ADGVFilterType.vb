' Kind of filter on a column: none, custom or check list.
Namespace ADGV
Public Enum ADGVFilterType As Byte
    None
    Custom
    CheckList
End Enum
End Namespace
