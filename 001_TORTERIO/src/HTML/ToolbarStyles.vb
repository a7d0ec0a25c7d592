' Placement choices for a toolbar: external, internal, always internal, or hidden.
Namespace HTML

    Public Enum ToolbarStyles
        External
        Internal
        AlwaysInternal
        Hide
    End Enum

End Namespace
