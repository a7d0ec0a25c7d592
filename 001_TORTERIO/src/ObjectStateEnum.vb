''' <summary>
''' Change states an object can report: modified, added or deleted.
''' </summary>
Public Enum ObjectStateEnum
    Modified
    Added
    Deleted
End Enum
