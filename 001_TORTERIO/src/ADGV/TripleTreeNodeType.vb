' Node kinds: default, all, empty, and date-time levels from milliseconds to years.
Namespace ADGV
Public Enum TripleTreeNodeType As Byte
    [Default]
    AllsNode
    EmptysNode
    MSecDateTimeNode
    SecDateTimeNode
    MinDateTimeNode
    HourDateTimeNode
    DayDateTimeNode
    MonthDateTimeNode
    YearDateTimeNode
End Enum
End Namespace
