' Kinds of column data that a filter menu can handle.
Namespace ADGV
Public Enum ADGVFilterMenuDataType As Byte
    Text
    Int
    Float
    DateTime
    [Boolean]
End Enum
End Namespace
