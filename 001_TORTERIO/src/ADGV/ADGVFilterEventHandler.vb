Namespace ADGV
''' <summary>
''' Handler signature taking the raising object and an ADGVFilterEventArgs instance.
''' </summary>
Public Delegate Sub ADGVFilterEventHandler(sender As Object, e As ADGVFilterEventArgs)
End Namespace
