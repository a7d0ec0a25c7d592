''' <summary>
''' The kind of node a list window was opened from; its number is stored in LastOpenForms.
''' </summary>
Public Enum Groups
    Status
    Priority
    Type
    Assignee
    Lists
    Overview
    MySaves
    Saller
    Developer
End Enum

''' <summary>
''' What FAssignedUsers does with the chosen user: assign the issues, or only name the user whose
''' notification the caller adds or deletes.
''' </summary>
Public Enum UserType
    Assigned
    NotificationAdd
    NotificationDel
End Enum

''' <summary>
''' Indexes in ucBugNet's image list (ilBugNet).
''' </summary>
Public Enum ImageListEnum
    ENVELOPE = 44
End Enum
