Namespace CheckBoxComboBox
''' <summary>Drop-down window that shows a content control below its owner.</summary>
Public Class Popup
    Inherits ToolStripDropDown

    Private m_Content As Control
    Private m_Host As ToolStripControlHost

    Public Sub New(ByVal content As Control)
        m_Content = content
        AutoSize = False
        Padding = Padding.Empty
        m_Host = New ToolStripControlHost(content) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False}
        Items.Add(m_Host)
        Size = content.Size
    End Sub

    ''' <summary>When the popup last closed, so a click that closed it does not open it again.</summary>
    Public Property LastClosedTimeStamp As DateTime = DateTime.MinValue

    Public Overloads Sub Show(ByVal owner As Control)
        Dim height As Integer = Math.Max(Me.Height, 100)
        Size = New Size(owner.Width, height)
        m_Host.Size = Size
        m_Content.Size = Size
        Show(owner, New Point(0, owner.Height))
    End Sub

    Protected Overrides Sub OnClosed(e As ToolStripDropDownClosedEventArgs)
        LastClosedTimeStamp = DateTime.Now
        MyBase.OnClosed(e)
    End Sub

    ''' <summary>The popup is not resizable: no message is taken over.</summary>
    Public Function ProcessResizing(ByRef m As Message) As Boolean
        Return False
    End Function
End Class

Friend NotInheritable Class NativeMethods
    Private Sub New()
    End Sub

    Public Shared Function HIWORD(ByVal n As IntPtr) As Integer
        Return CInt((n.ToInt64() >> 16) And &HFFFF)
    End Function
End Class
End Namespace
