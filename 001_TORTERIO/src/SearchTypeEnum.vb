''' <summary>
''' Search match modes; NonText is fixed at 4, so Bool is 5.
''' </summary>
Public Enum SearchTypeEnum
    WildChar
    Dedicated
    Lookup
    NonText = 4
    Bool
End Enum
