Namespace WinForms
''' <summary>
''' Four handler signatures follow, one each for expanding, collapsing, expanded and collapsed, each
''' with its own EventArgs type.
''' </summary>
Public Delegate Sub ExpandingEventHandler(sender As Object, e As ExpandingEventArgs)
Public Delegate Sub CollapsingEventHandler(sender As Object, e As CollapsingEventArgs)
Public Delegate Sub ExpandedEventHandler(sender As Object, e As ExpandedEventArgs)
Public Delegate Sub CollapsedEventHandler(sender As Object, e As CollapsedEventArgs)
End Namespace
