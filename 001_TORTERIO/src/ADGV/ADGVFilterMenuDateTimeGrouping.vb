' Date and time units for grouping filter menu values, or none.
Namespace ADGV
Public Enum ADGVFilterMenuDateTimeGrouping As Byte
    None
    Year
    Month
    Day
    Hour
    Minute
    Second
End Enum
End Namespace
