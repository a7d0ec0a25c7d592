Imports TORTERIO.UIIronTextBox.IPEWrapper

Namespace UIIronTextBox
    ''' <summary>
    ''' Handlers receive the sender and a CommandEnteredEventArgs imported from IPEWrapper.
    ''' </summary>
    Public Delegate Sub EventCommandEntered(sender As Object, e As CommandEnteredEventArgs)

End Namespace
