''' <summary>
''' Declared in TORTERIO, so it is a different type from
''' System.ComponentModel.PropertyChangedEventHandler despite the same name.
''' </summary>
Public Delegate Sub PropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)
