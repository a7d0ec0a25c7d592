' Example host for ucBugNet: it does the Outlook add-in's part and no more. A window with the
' control docked, OutlookApp from CreateObject("Outlook.Application") (the stand-in under stubs/
' here), and AddinSave when the window closes, so the open list windows and expanded nodes come
' back at the next start.
Public Module Program
    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        ' As a host does, an error in an event handler is shown and the program goes on (Mono would
        ' end it): here, for example, an issue page that no browser opens.
        AddHandler Application.ThreadException, Sub(s, e) MsgBox(e.Exception.Message, MsgBoxStyle.Exclamation)
        Dim window As New Form With {.Text = "BugNet", .Size = New Size(330, 720)}
        Dim bugNet As New BugNetDLL.ucBugNet With {.Dock = DockStyle.Fill}
        bugNet.OutlookApp = CreateObject("Outlook.Application")
        window.Controls.Add(bugNet)
        AddHandler window.FormClosing, Sub() bugNet.AddinSave()
        Application.Run(window)
    End Sub
End Module
