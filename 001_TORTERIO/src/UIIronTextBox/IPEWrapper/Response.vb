Namespace UIIronTextBox.IPEWrapper
    ''' <summary>
    ''' Callback taking one string and returning nothing, with no sender argument.
    ''' </summary>
    Public Delegate Sub Response(text As String)
End Namespace
