Namespace ADGV
''' <summary>
''' Handler signature taking the raising object and a SearchToolBarSearchEventArgs instance.
''' </summary>
Public Delegate Sub SearchToolBarSearchEventHandler(sender As Object, e As SearchToolBarSearchEventArgs)
End Namespace
