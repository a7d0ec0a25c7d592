' Header cell modes, from hidden and disabled up to sorting with filtering.
Namespace ADGV
Public Enum ADGVColumnHeaderCellBehavior As Byte
    DisabledHidden
    Disabled
    SortingStandartGlyph
    Sorting
    SortingFiltering
End Enum
End Namespace
