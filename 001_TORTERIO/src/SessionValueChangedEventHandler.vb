''' <summary>
''' Defines a handler signature taking the raising object and a SessionValueChangedEventArgs.
''' </summary>
Public Delegate Sub SessionValueChangedEventHandler(sender As Object, e As SessionValueChangedEventArgs)
