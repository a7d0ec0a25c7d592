Namespace Scripting.Irony
''' <summary>
''' Basisklasse für die ScriptAPI (Python, VBA, Rebol)
''' </summary>
Public Class ScriptAPIBase

  ''' <summary>
  ''' Empty base for the script contexts registered in ScriptStore.
  ''' </summary>
  Public Sub New()
  End Sub

End Class
End Namespace
