Imports System.Runtime.InteropServices
''' <summary>
''' Hidden native window that puts itself into the clipboard viewer chain and raises Changed for
''' each WM_DRAWCLIPBOARD it receives.
''' </summary>
Public Class ClipboardWatcher : Inherits NativeWindow : Implements IDisposable
    Public Event Changed As EventHandler
    Public Event TextChanged(sender As Object, text As String)

    ''' <summary>
    ''' The constructor is private, so this is the only instance. Its window joins the viewer chain
    ''' the first time the class is used.
    ''' </summary>
    Public Shared Singleton As New ClipboardWatcher
    Public Property RaiseChangeEvent As Boolean = True

    Private _hview As IntPtr
    <DllImport("user32")> Private Shared Function SetClipboardViewer(hWnd As IntPtr) As IntPtr
    End Function
    <DllImport("user32")> Private Shared Function ChangeClipboardChain(hWndRemove As IntPtr, hWndNewNext As IntPtr) As Boolean
    End Function
    <DllImport("user32")> Private Shared Function SendMessage(hWnd As IntPtr, msg As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr
    End Function

    Private Sub New()
        Me.CreateHandle(New CreateParams())
        ' SetClipboardViewer returns the window that was next in the chain. It is kept in _hview.
        _hview = SetClipboardViewer(Me.Handle)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_DRAWCLIPBOARD As Integer = &H308
        Const WM_CHANGECBCHAIN As Integer = &H30D
        Select Case m.Msg
            Case WM_DRAWCLIPBOARD
                If Me.RaiseChangeEvent Then RaiseEvent Changed(Me, EventArgs.Empty)
                ' Every viewer in the chain hands the notice on to the next one.
                If _hview <> IntPtr.Zero Then SendMessage(_hview, m.Msg, m.WParam, m.LParam)
            Case WM_CHANGECBCHAIN
                ' The window that leaves the chain is either the next one, then its successor
                ' takes its place, or one further down, which hears of it from the next one.
                If m.WParam = _hview Then
                    _hview = m.LParam
                ElseIf _hview <> IntPtr.Zero Then
                    SendMessage(_hview, m.Msg, m.WParam, m.LParam)
                End If
        End Select
        MyBase.WndProc(m)
    End Sub
    Private disposedValue As Boolean = False        ' Dient zur Erkennung redundanter Aufrufe.
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

            ChangeClipboardChain(Me.Handle, _hview)
            Me.DestroyHandle()
        End If
        Me.disposedValue = True
    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie oben in Dispose(disposing As Boolean) Bereinigungscode ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' TextChanged is chained from Changed, so it also depends on RaiseChangeEvent. If GetText
    ''' throws, TextChanged is not raised for that change.
    ''' </summary>
    Private Sub ClipboardWatcher_Changed(sender As Object, e As EventArgs) Handles Me.Changed
        Try
            RaiseEvent TextChanged(Me, System.Windows.Forms.Clipboard.GetText)
        Catch ex As Exception

        End Try

    End Sub

End Class


Public Class cPlkPos
    Public Shared noPlk As String = "Kein Plankopf"
    Public Shared U As String = "Unten"
    Public Shared O As String = "Oben"
End Class
