Namespace WinForms
''' <summary>
''' These four types add no members to EventArgs, so a handler learns only which event fired.
''' </summary>
Public Class ExpandingEventArgs
    Inherits EventArgs
End Class

Public Class CollapsingEventArgs
    Inherits EventArgs
End Class

Public Class ExpandedEventArgs
    Inherits EventArgs
End Class

Public Class CollapsedEventArgs
    Inherits EventArgs
End Class
End Namespace
