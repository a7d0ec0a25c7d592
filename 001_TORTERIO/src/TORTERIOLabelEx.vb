' Windows Forms Label that registers itself as an application-wide message filter when constructed
' and removes itself when disposed. PreFilterMessage sees each message of the application's
' message loop before it is dispatched. It tests for key-down and mouse-wheel messages but does
' nothing with them. It has no Return, so it yields False, and every message is dispatched
' normally.
Imports System.Windows.Forms

Public Class TORTERIOLabelEx
    Inherits System.Windows.Forms.Label
    Implements System.Windows.Forms.IMessageFilter

    ''' <summary>
    ''' Win32 message numbers compared against Message.Msg.
    ''' </summary>
    Private Const WHEEL_DELTA As Integer = 120
    Private Const WM_MOUSEWHEEL As Integer = 522
    Private Const WM_NCMOUSEMOVE As Integer = 160
    Private Const WM_NCLBUTTONDOWN As Integer = 161
    Private Const WM_NCLBUTTONUP As Integer = 162
    Private Const WM_NCLBUTTONDBLCLK As Integer = 163
    Private Const WM_NCRBUTTONDOWN As Integer = 164
    Private Const WM_NCRBUTTONUP As Integer = 165
    Private Const WM_NCRBUTTONDBLCLK As Integer = 166
    Private Const WM_NCMBUTTONDOWN As Integer = 167
    Private Const WM_NCMBUTTONUP As Integer = 168
    Private Const WM_NCMBUTTONDBLCLK As Integer = 169
    Private Const WM_NCXBUTTONDOWN As Integer = 171
    Private Const WM_NCXBUTTONUP As Integer = 172
    Private Const WM_NCXBUTTONDBLCLK As Integer = 173
    Private Const WM_INPUT As Integer = 255
    Private Const WM_KEYFIRST As Integer = 256
    Private Const WM_KEYDOWN As Integer = 256
    Private Const WM_KEYUP As Integer = 257
    Private Const WM_CHAR As Integer = 258
    Private Const WM_DEADCHAR As Integer = 259
    Private Const WM_SYSKEYDOWN As Integer = 260
    Private Const WM_SYSKEYUP As Integer = 261
    Private Const WM_SYSCHAR As Integer = 262


    Public Sub New()

        ' Application keeps a reference to the label from here until Dispose removes it.
        Application.AddMessageFilter(Me)

    End Sub

    ''' <summary>
    ''' Returning True would swallow the message for the whole application, not only for this label.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage

        If m.Msg = WM_KEYDOWN Or m.Msg = WM_SYSKEYDOWN Then

        ElseIf m.Msg = WM_MOUSEWHEEL Then
        End If

    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The filter registered in New is taken out again with the label.
        Application.RemoveMessageFilter(Me)
        ' The base Label is disposed after the filter is removed.
        MyBase.Dispose(disposing)
    End Sub

End Class
