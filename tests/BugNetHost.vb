Imports System.Configuration

''' <summary>
''' Starts the BugNet service replacement once, on a free port, and
''' reaches BugNetDLL's settings and message boxes for the tests.
''' </summary>
Public Module BugNetHost
    Private m_Server As BugNetService.Program
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The button a message box is answered with; None closes it.</summary>
    Public Answer As DialogResult = DialogResult.None
    ''' <summary>Called for each other form that is open while a test waits in a modal loop.</summary>
    Public DialogHandler As Action(Of Form)

    Public Sub EnsureService()
        If m_Server IsNot Nothing Then Return
        ' A free port; BugNetDLL's service URL and the user the tests work as are set in its
        ' settings (Mono reads no settings from a test assembly's config).
        Dim probe As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, System.Net.IPEndPoint).Port
        probe.Stop()
        Settings("BugNetDLL_BugNetWebService_BugNetService") = "http://localhost:" & port & "/BugNetService.asmx"
        Settings("UserName") = "anna"
        Settings("Password") = "anna123"
        ' No windows or expanded nodes from an earlier run (AddinSave saves the settings).
        Settings("LastOpenForms") = ""
        Settings("LastExpandetNodes") = ""
        ' DbLayer starts a DoNothing call on each proxy and disposes it at the next call; such a call
        ' can hold one of the (default two) connections until its timeout, so the service point is
        ' given more before its first request.
        System.Net.ServicePointManager.DefaultConnectionLimit = 100
        m_Server = New BugNetService.Program(port, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BugNetData.xml"))
        Dim thread As New Threading.Thread(AddressOf m_Server.Run) With {.IsBackground = True}
        thread.Start()
    End Sub

    ''' <summary>BugNetDLL's My.Settings.</summary>
    Public Function Settings() As ApplicationSettingsBase
        Dim type = GetType(BugNetDLL.DbLayer).Assembly.GetType("BugNetDLL.My.MySettings")
        Return CType(type.GetProperty("Default").GetValue(Nothing), ApplicationSettingsBase)
    End Function

    ''' <summary>Records the text of each message box that opens while a message loop runs, and closes it.</summary>
    Public Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        For Each form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Messages.Add(CStr(form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)))
            If Answer = DialogResult.None Then form.Close() Else form.DialogResult = Answer
        Next
        If DialogHandler IsNot Nothing Then
            For Each form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.GetType().Name <> "MessageBoxForm").ToList()
                DialogHandler(form)
            Next
        End If
    End Sub

    ''' <summary>Runs the message loop until the condition holds, ten seconds at most.</summary>
    Public Sub WaitFor(condition As Func(Of Boolean), Optional what As String = "")
        Dim until = Date.Now.AddSeconds(10)
        While Not condition() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(condition(), what)
    End Sub

    ''' <summary>The issue grid of a list window.</summary>
    Public Function Grid(view As BugNetDLL.FBugView) As DataGridView
        Return Part(Of DataGridView)(view, "dgvBugNet")
    End Function

    ''' <summary>The issue ids a list window shows, in order.</summary>
    Public Function Ids(view As BugNetDLL.FBugView) As List(Of Integer)
        Return Grid(view).Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("colIssueID").Value)).OrderBy(Function(i) i).ToList()
    End Function

    ''' <summary>Selects the one row of the issue, as a click on it does.</summary>
    Public Sub SelectIssue(view As BugNetDLL.FBugView, issueId As Integer)
        Grid(view).ClearSelection()
        Grid(view).Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("colIssueID").Value) = issueId).Selected = True
        Application.DoEvents()
    End Sub

    ''' <summary>A designer control of a form, by its field name.</summary>
    Public Function Part(Of T)(form As Object, name As String) As T
        Return CType(form.GetType().GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(form), T)
    End Function
End Module

''' <summary>
''' Base of the BugNet tests: the service runs, and message boxes are recorded and closed; a test
''' fails when one showed that the test did not take (and clear) from Messages.
''' </summary>
Public MustInherit Class BugNetTestBase
    Implements IDisposable

    ' A timer, not Application.Idle: the modal loop of a message box runs its ticks even while
    ' other windows keep the message queue busy.
    Private ReadOnly m_Closer As New Timer With {.Interval = 100}

    Protected Sub New()
        EnsureService()
        Messages.Clear()
        AddHandler m_Closer.Tick, AddressOf CloseMessageBoxes
        m_Closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Closer.Dispose()
        Answer = DialogResult.None
        DialogHandler = Nothing
        Dim shown = String.Join(" | ", Messages)
        Messages.Clear()
        Assert.True(shown = "", "Meldung: " & shown)
    End Sub
End Class
