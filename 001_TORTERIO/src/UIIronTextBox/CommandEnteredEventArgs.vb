' Event data carrying one command string, fixed at construction and exposed read-only.
Namespace UIIronTextBox
Public Class CommandEnteredEventArgs
  Inherits EventArgs
  Private m_command As String
  Public ReadOnly Property Command() As String
    Get
      Return m_command
    End Get
  End Property

  Public Sub New(ByVal command As String)
    MyBase.new()
    m_command = command
  End Sub
End Class
End Namespace
