' Hosts a tree of bug categories (status, priority, type, assignable users and user-defined lists)
' whose counts come from DbLayer, and opens an FBugView window when a node is double-clicked. On
' load the five root nodes are created first, then the status, priority and type branches are
' filled with value nodes and per-project child nodes, and counts are pulled in only if the
' connection and login test succeeds. Every open view is registered in OpenForms under its key;
' the same dictionary is used to avoid duplicate windows, is cleaned up when a view closes, and is
' serialized into settings by AddinSave so OpenLastForms can reopen the views on the next load.
' The expanded tree nodes are saved and restored the same way, and a timer repeats the connection
' check and count refresh.
Option Explicit On
Imports System.IO

Public Class ucBugNet

    ''' <summary>
    ''' Read only in the Load handler, so it must be set before the control loads to move the tool
    ''' strip to the bottom.
    ''' </summary>
    Public Property ToolStripDockBottom As Boolean = False

    ''' <summary>
    ''' Handed unchanged to every FBugView this control creates, both on double-click and when
    ''' restoring views.
    ''' </summary>
    Public Property OutlookApp As Object

    ''' <summary>
    ''' Registry of open views keyed by FBugView.Key; a key is added when a view is shown and
    ''' removed by FBugViewClosed, so one key maps to at most one live window.
    ''' </summary>
    Public Property OpenForms As Dictionary(Of String, FBugView) = New Dictionary(Of String, FBugView)

    ''' <summary>
    ''' The first argument carries the saved calendar visibility; the second is true unless the
    ''' options dialog chose calendar only.
    ''' </summary>
    Public Delegate Sub OptionsClosedEventHandler(calendarVisible As Boolean, bugNetVisible As Boolean)
    Public Event OptionsClosed As OptionsClosedEventHandler

    ''' <summary>
    ''' Prüft gegen die DB ob die Verbindung hergestellt werden kann
    ''' </summary>
    Public Function CheckConnection() As Boolean
        ' Two-step check: a failed connect skips the login test, and each failure leaves its own
        ' message; on success the message stays empty, which clears the tooltip.
        Dim result As Boolean = False
        Dim message As String = ""

        If DbLayer.TestConnect() Then
            If DbLayer.TestLogin(My.Settings.UserName, My.Settings.Password) Then
                result = True
            Else
                message = "Sie sind nicht Angemeldet!"
            End If
        Else
            message = "Es konnte keine Verbindung zum BugNet erstellt werden!"
        End If

        ' The warning button is shown exactly when the check failed, so each call also refreshes
        ' the visible connection state.
        If result Then
            tsbNotConnected.Visible = False
        Else
            tsbNotConnected.Visible = True
        End If

        tsbNotConnected.ToolTipText = message

        Return result
    End Function

    Private Sub ucBugNet_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The order matters: BuildExtendedTree looks up the root nodes by key, so BuildDefaultTree
        ' must have added them first.
        Try
            'Die BaseNodes erstellen, damit das refresh schneller geht
            Me.BuildDefaultTree()
            'die Treenodes erstellen und ziehen
            Me.BuildExtendedTree()

            Dim connected = Me.CheckConnection       'Connection Check
            tRefresh.Interval = My.Settings.TimerRefresh   'Timer Settings vorbereiten
            tRefresh.Enabled = My.Settings.TimerEnable     'Enable checken

            ' The timer only runs when it is enabled in settings and the first connection check
            ' passed; otherwise it is stopped even if enabled.
            If (tRefresh.Enabled And connected) Then       'Wenn die Connection erstellt werden konnte, und der Timer Aktiv ist, Starten.
                tRefresh.Start()
            Else
                tRefresh.Stop()
            End If

            ' Counts and the restored views need the database, so they are loaded only after a
            ' successful check; the tree structure itself is already built either way.
            If connected Then       'Wenn die Connection erstellt werden konnte wird die View noch etwas befüllt...
                tsbNotConnected.Visible = False
                Me.RefreshBugNetInfo()
                Me.OpenLastForms()
            Else
                tsbNotConnected.Visible = True
                MsgBox("Es konnte keine Verbindung zum BugNet erstellt werden!", MsgBoxStyle.Exclamation)
            End If

            'checken ob nodes expanded werden müssen!
            Me.ExpandLastExpandedNodes()

            'Toolstrip docken
            If ToolStripDockBottom Then
                ToolStrip1.Dock = DockStyle.Bottom
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Laden des BugNet!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub trvBugNet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles trvBugNet.KeyPress

    End Sub

    ''' <summary>
    ''' Acts only when the tree has a selected node; the clicked node is cast to BugNode and any
    ''' exception is swallowed.
    ''' </summary>
    Private Sub trvBugNet_NodeMouseDoubleClick(sender As System.Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvBugNet.NodeMouseDoubleClick
        Try
            'DoppelKlickverhalten
            If trvBugNet.SelectedNode IsNot Nothing Then
                NodeDblClick(DirectCast(e.Node, BugNode))

            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Wired to every view's FormClosed, so a closed view's key is freed and the next double-click
    ''' on that node opens a new window instead of bringing a disposed one forward.
    ''' </summary>
    Private Sub FBugViewClosed(sender As Object, e As FormClosedEventArgs)
        Try
            If OpenForms.ContainsKey(DirectCast(sender, FBugView).Key) Then
                OpenForms.Remove(DirectCast(sender, FBugView).Key)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Command auf Node ausführen
    ''' </summary>
    Private Sub NodeDblClick(item As BugNode)
        ' Root nodes (no parent) do nothing; a value node directly under a root and a project node
        ' one level deeper are handled.
        Try
            If item IsNot Nothing Then
                If item.Parent IsNot Nothing Then
                    ' The key concatenates ValueText from the root down: for a value node B under
                    ' root A it is "AB"; for a project C under B under A it becomes "ABC".
                    Dim key As String = DirectCast(item.Parent, BugNode).ValueText & item.ValueText
                    Dim parentNode As BugNode = DirectCast(item.Parent, BugNode)
                    Dim node As BugNode = item

                    Dim pName As String = ""
                    ' For a project node the view is still chosen by the root, but the status,
                    ' priority or type value comes from the parent, and the project's text is
                    ' passed as pName to narrow the view.
                    If item.Parent.Parent IsNot Nothing Then
                        key = DirectCast(item.Parent.Parent, BugNode).ValueText & key
                        parentNode = DirectCast(item.Parent.Parent, BugNode)
                        node = DirectCast(item.Parent, BugNode)
                        pName = item.ValueText
                    End If

                    Dim bugView As New FBugView(key, False)
                    bugView.OutlookApp = Me.OutlookApp

                    ' The view is always constructed first; if the key is already open, the new
                    ' instance is disposed and the existing window brought to the front.
                    If OpenForms.ContainsKey(key) Then
                        bugView.Dispose()
                        OpenForms(key).BringToFront()
                    Else
                        ' The root's key chooses the view; user and list nodes have no project
                        ' children, so for them node is always the clicked node itself.
                        Select Case parentNode.Name
                            Case "nStatus"
                                bugView.ViewStatus(node.ValueText, pName)
                            Case "nPriority"
                                bugView.ViewPriority(node.ValueText, pName)
                            Case "nTyp"
                                bugView.ViewType(node.ValueText, pName)
                            Case "nBenutzer"
                                bugView.ViewAssignee(node.ValueText)
                            Case "nBenutzerListen"
                                bugView.IsUserdefineList = True
                                ' The list node's key is taken as the numeric list Id, which
                                ' GetLists sets from the Id column.
                                bugView.ListId = CInt(node.Name)
                                bugView.ViewListIssues(CInt(node.Name), node.ValueText, node.IsFilterList, False)
                            Case Else
                                bugView.Dispose()
                        End Select

                        ' A disposed instance means the root was not recognized, so nothing is
                        ' shown or registered.
                        If Not bugView.IsDisposed Then
                            bugView.Show()
                            OpenForms.Add(bugView.Key, bugView)
                            AddHandler bugView.FormClosed, AddressOf FBugViewClosed
                            ' Adding or removing list items in the view triggers a full refresh of
                            ' users, lists, tree and counts here.
                            AddHandler bugView.ItemAddedToList, AddressOf RefreshBugNetInfo
                            AddHandler bugView.ItemRemovedFromList, AddressOf RefreshBugNetInfo
                        End If

                    End If

                End If
            End If
        Catch ex As Exception
            MsgBox("Fehler beim öffnen der Anzeige", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick re-runs the connection check, which also updates the warning button; counts are
    ''' refreshed only while it succeeds.
    ''' </summary>
    Private Sub tRefresh_Tick(sender As System.Object, e As System.EventArgs) Handles tRefresh.Tick
        If Me.CheckConnection Then
            Me.RefreshBugNetInfo()
        End If
    End Sub

    ''' <summary>
    ''' Letzte Views anzeigen
    ''' </summary>
    Sub OpenLastForms()
        Try
            If Not My.Settings.LastOpenForms Is String.Empty Then
                ' Each saved view is a record "X,Y;group;value;W,H;key;columnWidths" and records
                ' are joined by "$;$", so splitting on '$' leaves lone ";" items between records,
                ' skipped below.
                Dim l = My.Settings.LastOpenForms.Split("$"c)
                For Each item In l
                    If item <> ";" Then
                        Dim sp = item.Split(";"c)
                        ' Each record has its own Try, so a malformed or failing record is dropped
                        ' without stopping the rest.
                        Try
                            Dim f As New FBugView(True)
                            f.OutlookApp = Me.OutlookApp
                            ' Field 1 is the integer of a Groups value and field 2 its text,
                            ' rebuilding the selection the view had when it was saved.
                            f.ListSelect = New KeyValuePair(Of Groups, String)(CType(CInt(sp(1)), Groups), sp(2))
                            f.RefreshView()
                            ' Field 3 holds "width,height"; for "800,600" the text before the
                            ' comma gives 800 and the text after gives 600.
                            Dim w As Integer = CInt(sp(3).Substring(0, sp(3).IndexOf(",")))
                            Dim h As Integer = CInt(sp(3).Substring(sp(3).IndexOf(",") + 1))
                            f.Size = New Size(w, h)
                            f.Key = sp(4)
                            f.SetSerializedColumnWidth(sp(5))

                            AddHandler f.FormClosed, AddressOf FBugViewClosed
                            AddHandler f.ItemAddedToList, AddressOf RefreshBugNetInfo
                            AddHandler f.ItemRemovedFromList, AddressOf RefreshBugNetInfo

                            f.Show()
                            ' The saved position is applied after Show, so it replaces any
                            ' placement the form gets when it is shown.
                            f.DesktopLocation = New Point(CInt(sp(0).Split(","c)(0)), CInt(sp(0).Split(","c)(1)))

                            ' The form's key comes from field 4 of the record.
                            OpenForms.Add(f.Key, f)

                        Catch ex As Exception
                        End Try
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsddbOptions_Click(sender As System.Object, e As System.EventArgs) Handles tsddbOptions.Click
        Try
            Dim f As New FOptions
            ' Settings are reapplied only when the dialog returns OK; cancelling leaves timer and
            ' tree as they were.
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                tRefresh.Interval = My.Settings.TimerRefresh
                tRefresh.Enabled = My.Settings.TimerEnable
                If tRefresh.Enabled Then
                    tRefresh.Start()
                Else
                    tRefresh.Stop()
                End If

                'Bugrange aufbauen....
                GetAssignedUser()
                GetLists()
                BuildExtendedTree()
                GetViewCount()

                ' Raised only after the tree and counts have been rebuilt with the new settings.
                RaiseEvent OptionsClosed(My.Settings.KalendarVisible, Not f.OnlyKalendar)
            End If
            ' Runs whether or not the dialog was confirmed, so changed connection settings are
            ' reflected in the warning button.
            Me.CheckConnection()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub tsddbRefresh_Click(sender As System.Object, e As System.EventArgs) Handles tsddbRefresh.Click
        Me.RefreshBugNetInfo()
    End Sub

    ''' <summary>
    ''' The order follows the data: users and lists first, then the status, priority and type
    ''' branches are rebuilt, and counts go last because they are written into the value nodes just
    ''' recreated. Errors are swallowed.
    ''' </summary>
    Private Sub RefreshBugNetInfo()
        Try
            'Benutzer und Listen vorbereiten
            GetAssignedUser()
            GetLists()
            BuildExtendedTree()

            GetViewCount()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Zuweisbare Benutzer laden
    ''' </summary>
    Sub GetAssignedUser()
        Try
            ' The user branch is emptied first, so the ContainsKey check below only matters when
            ' the table returns the same UserId twice; the later row then overwrites the count.
            trvBugNet.Nodes.Item("nBenutzer").Nodes.Clear()
            Dim dt As DataTable = DbLayer.SelectProjectUsers(My.Settings.UserName)
            If dt IsNot Nothing Then
                For Each dr As DataRow In dt.Rows
                    Dim Id = dr("UserId").ToString
                    Dim userName = dr("Username").ToString
                    Dim Count = dr("Count").ToString

                    ' The UserId is passed as the node's key, which the ContainsKey and Item
                    ' lookups by Id depend on.
                    Dim node As New BugNode(userName, Id, Count, 23)
                    If Not trvBugNet.Nodes.Item("nBenutzer").Nodes.ContainsKey(Id) Then
                        trvBugNet.Nodes.Item("nBenutzer").Nodes.Add(node)
                    Else
                        DirectCast(trvBugNet.Nodes.Item("nBenutzer").Nodes.Item(Id), BugNode).Count = Count
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Bugnet Listen
    ''' </summary>
    Sub GetLists()
        Try
            ' Rebuilt from scratch on each call like the user branch; a duplicate Id only updates
            ' the count of the node already added.
            trvBugNet.Nodes.Item("nBenutzerListen").Nodes.Clear()
            Dim dt As DataTable = DbLayer.SelectLists()
            If dt IsNot Nothing Then
                For Each dr As DataRow In dt.Rows
                    Dim Id = dr("Id").ToString
                    Dim listName = dr("Name").ToString
                    Dim Count = dr("Count").ToString

                    Dim node As New BugNode(listName, Id, Count, 19)
                    ' IsFilterList is set only when the column has a value; for a database null
                    ' the node keeps its default.
                    If Not IsDBNull(dr("IsFilterList")) Then
                        node.IsFilterList = CBool(dr("IsFilterList"))
                    End If

                    If Not trvBugNet.Nodes.Item("nBenutzerListen").Nodes.ContainsKey(Id) Then
                        trvBugNet.Nodes.Item("nBenutzerListen").Nodes.Add(node)
                    Else
                        DirectCast(trvBugNet.Nodes.Item("nBenutzerListen").Nodes.Item(Id), BugNode).Count = Count
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Count holen
    ''' </summary>
    Sub GetViewCount()
        Try
            Dim dtStatus As DataTable = DbLayer.SelectStatusCount
            Dim dtPriority As DataTable = DbLayer.SelectPriorityCount
            Dim dtType As DataTable = DbLayer.SelectTypeCount

            ' A table that is missing or lacks its name column is skipped, so the other two
            ' branches still get their counts.
            If dtStatus IsNot Nothing Then
                If dtStatus.Columns.Contains("StatusName") Then
                    Dim trv As TreeNode = trvBugNet.Nodes.Item("nStatus")
                    For Each dr In dtStatus.Rows
                        Dim sName As String = dr("StatusName")
                        Dim Count As String = dr("Anzahl")
                        Dim Offen As String = dr("Offen")

                        ' Value nodes were keyed "n" plus the name in FillBasicTree; rows without
                        ' a matching node are ignored. With Offen 3 and Anzahl 10 the node shows
                        ' "3 (10)".
                        If trv.Nodes.ContainsKey("n" & sName) Then
                            DirectCast(trv.Nodes.Item("n" & sName), BugNode).Count = Offen & " (" & Count & ")"
                        End If
                    Next
                End If
            End If

            If dtPriority IsNot Nothing Then
                If dtPriority.Columns.Contains("PriorityName") Then
                    Dim trv As TreeNode = trvBugNet.Nodes.Item("nPriority")
                    For Each dr In dtPriority.Rows
                        Dim sName As String = dr("PriorityName")
                        Dim Count As String = dr("Anzahl")
                        Dim Offen As String = dr("Offen")

                        If trv.Nodes.ContainsKey("n" & sName) Then
                            DirectCast(trv.Nodes.Item("n" & sName), BugNode).Count = Offen & " (" & Count & ")"
                        End If
                    Next
                End If
            End If

            If dtType IsNot Nothing Then
                If dtType.Columns.Contains("IssueTypeName") Then
                    Dim trv As TreeNode = trvBugNet.Nodes.Item("nTyp")
                    For Each dr In dtType.Rows
                        Dim sName As String = dr("IssueTypeName")
                        Dim Count As String = dr("Anzahl")
                        Dim Offen As String = dr("Offen")

                        If trv.Nodes.ContainsKey("n" & sName) Then
                            DirectCast(trv.Nodes.Item("n" & sName), BugNode).Count = Offen & " (" & Count & ")"
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ' Unlike the user and list loaders, a failure here is reported in a message box.
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Nach der Arbeit Speichern
    ''' </summary>
    Public Sub AddinSave()
        Try
            'Att Dateien löschen
            Try
                ' Every .msg file in the view's mail folder is deleted; each delete has its own
                ' Try so one locked file does not stop the others, and the outer Try covers a
                ' missing folder.
                Dim at As New DirectoryInfo(FBugView.SaveMailPath)
                For Each msgFile In at.GetFiles("*.msg")
                    Try
                        File.Delete(msgFile.FullName)
                    Catch ex As Exception

                    End Try
                Next
            Catch ex As Exception

            End Try

            'Forms
            Dim s As String = String.Empty
            ' Writes the same record layout that OpenLastForms reads, ending each record with
            ' "$;$".
            For Each bv In OpenForms.Values
                s &= bv.DesktopLocation.X & "," & bv.DesktopLocation.Y & ";"
                s &= CInt(bv.ListSelect.Key) & ";" & bv.ListSelect.Value & ";"
                s &= bv.Size.Width & "," & bv.Size.Height & ";" & bv.Key & ";"
                s &= bv.GetSerializedColumnWidth
                s &= "$;$"
            Next

            ' TrimEnd removes any trailing '$' and ';' characters, so "a$;$b$;$" becomes "a$;$b".
            s = s.TrimEnd("$;$".ToCharArray)
            My.Settings.LastOpenForms = s

            'Treeviewnodes....
            My.Settings.LastExpandetNodes = GetExpandedNodesToSave()
        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Einstellungen!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try

        ' Outside the Try, so settings are saved even when building the strings failed.
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Walks the whole tree depth-first and returns the names of all expanded nodes joined by ';'
    ''' with the trailing delimiter removed, e.g. "nStatus;nOffen".
    ''' </summary>
    Private Function GetExpandedNodesToSave() As String
        Dim res As String = ""
        Dim delimiter As String = ";"

        For Each node As TreeNode In trvBugNet.Nodes
            If node.IsExpanded Then
                res &= node.Name & delimiter
            End If

            res &= GetExpandedNodesToSave(node)
        Next
        res = res.TrimEnd(CChar(delimiter))

        Return res
    End Function

    ''' <summary>
    ''' Recursive helper that returns each expanded node's name followed by ';', so the top-level
    ''' function can concatenate results from all branches.
    ''' </summary>
    Private Function GetExpandedNodesToSave(parentNode As TreeNode) As String
        Dim res As String = ""
        Dim delimiter As String = ";"

        For Each node As TreeNode In parentNode.Nodes
            If node.IsExpanded Then
                res &= node.Name & delimiter
            End If

            If node.Nodes.Count > 0 Then
                res &= GetExpandedNodesToSave(node)
            End If
        Next

        Return res
    End Function

    Private Sub ExpandLastExpandedNodes()
        Try
            ' An empty setting yields a single empty name, which is passed on like any other.
            Dim nodeNames As List(Of String) = My.Settings.LastExpandetNodes.Split(";"c).ToList

            For Each nodeName In nodeNames
                For Each node As TreeNode In trvBugNet.Nodes
                    If node IsNot Nothing AndAlso TypeOf node Is BugNode Then
                        ' Finding and expanding the matching node is left to each root's
                        ' ExpandByName; every saved name is tried against all roots.
                        DirectCast(node, BugNode).ExpandByName(nodeName)
                    End If
                Next
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Basic Menüfolder
    ''' </summary>
    Private Sub BuildDefaultTree()
        Try
            'nodes erstellen, die folgen Baustruktur für BugNet....
            Dim BugStatus As New BugNode("Status", "nStatus", 21)
            Dim BugPriority As New BugNode("Priorität", "nPriority", 22)
            Dim BugType As New BugNode("Typ", "nTyp", 24)
            Dim BugUser As New BugNode("Benutzer", "nBenutzer", 20)
            Dim BugList As New BugNode("Benutzerdef. Listen", "nBenutzerListen", 19)

            'tree Füllen
            FillBasicTree(BugStatus, BugPriority, BugType)

            'en nodes hinzufügen
            trvBugNet.Nodes.Add(BugStatus)
            trvBugNet.Nodes.Add(BugPriority)
            trvBugNet.Nodes.Add(BugType)
            trvBugNet.Nodes.Add(BugUser)
            trvBugNet.Nodes.Add(BugList)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Daten von der DB laden und die Basisfelder befüllen
    ''' </summary>
    ''' <param name="tStatus">Node Staus aus der treeview</param>
    ''' <param name="tPriority">Node Priority aus der treeview</param>
    ''' <param name="tType">Node Typ aus der treeview</param>
    Private Sub FillBasicTree(tStatus As BugNode, tPriority As BugNode, tType As BugNode)
        'Menüfolder füllen mit den daten von der DB
        'zuerst ein paar dictionaries vorbereiten
        Dim stat As New Dictionary(Of String, KeyValuePair(Of String, Integer))
        ' Each dictionary maps "n" plus the name to the display name and an image index; the "n"
        ' prefix is what GetViewCount uses to find the node again.
        Dim dtStat As DataTable = DbLayer.SelectStatus

        If dtStat IsNot Nothing Then
            ' Sorting by Id sets the order in which entries are added; a repeated name in the
            ' table would make Dictionary.Add throw and end the method.
            dtStat.DefaultView.Sort = "StatusId"
            For Each row In dtStat.DefaultView
                ' A null image URL falls back to "Empty.png"; IndexOfKey returns -1 when the image
                ' list has no such key.
                stat.Add("n" & row("StatusName"), New KeyValuePair(Of String, Integer)(row("StatusName"), Me.ilBugNet.Images.IndexOfKey(If(IsDBNull(row("StatusImageUrl")), "Empty.png", row("StatusImageUrl")))))
            Next
        End If

        Dim prio As New Dictionary(Of String, KeyValuePair(Of String, Integer))
        Dim dtPrio As DataTable = DbLayer.SelectPriorities
        If dtPrio IsNot Nothing Then
            dtPrio.DefaultView.Sort = "priorityid"
            For Each row In dtPrio.DefaultView
                prio.Add("n" & row("PriorityName"), New KeyValuePair(Of String, Integer)(row("PriorityName"), Me.ilBugNet.Images.IndexOfKey(If(IsDBNull(row("PriorityImageUrl")), "Empty.png", row("PriorityImageUrl")))))
            Next
        End If

        Dim Typen As New Dictionary(Of String, KeyValuePair(Of String, Integer))
        Dim dtType As DataTable = DbLayer.SelectTypes
        If dtType IsNot Nothing Then
            dtType.DefaultView.Sort = "IssueTypeId"
            For Each row In dtType.DefaultView
                Typen.Add("n" & row("IssueTypeName"), New KeyValuePair(Of String, Integer)(row("IssueTypeName"), Me.ilBugNet.Images.IndexOfKey(If(IsDBNull(row("IssueTypeImageUrl")), "Empty.png", row("IssueTypeImageUrl")))))
            Next
        End If

        'Tree leeren
        tStatus.Nodes.Clear()
        tPriority.Nodes.Clear()
        tType.Nodes.Clear()

        'Die Nodes mit den dictionaries füllen
        AddBugNodes(tStatus, stat)
        AddBugNodes(tPriority, prio)
        AddBugNodes(tType, Typen)
    End Sub

    ''' <summary>
    ''' Aufbau der Treeview mit den Projekten
    ''' </summary>
    Private Sub BuildExtendedTree()
        Try
            Dim BugStatus As BugNode = DirectCast(trvBugNet.Nodes("nStatus"), BugNode)
            Dim BugPriority As BugNode = DirectCast(trvBugNet.Nodes("nPriority"), BugNode)
            Dim BugType As BugNode = DirectCast(trvBugNet.Nodes("nTyp"), BugNode)
            Dim BugUser As BugNode = DirectCast(trvBugNet.Nodes("nBenutzer"), BugNode)
            Dim BugList As BugNode = DirectCast(trvBugNet.Nodes("nBenutzerListen"), BugNode)

            ' Only these three roots get per-project children; users and lists are not handled
            ' here.
            Dim bList As New List(Of BugNode)(New BugNode() {BugStatus, BugPriority, BugType})

            'tree Füllen
            FillBasicTree(BugStatus, BugPriority, BugType)


            For Each Item In bList
                If Item IsNot Nothing Then
                    Dim dt As DataTable = Nothing
                    Dim filterCol As String = ""
                    Select Case Item.Name
                        Case "nStatus"
                            dt = DbLayer.SelectStatusCountPerProject
                            filterCol = "StatusName"
                        Case "nPriority"
                            dt = DbLayer.SelectPriorityCountPerProject
                            filterCol = "PriorityName"
                        Case "nTyp"
                            dt = DbLayer.SelectTypeCountPerProject
                            ' Any other root name leaves dt as Nothing, and that root's children
                            ' are skipped.
                            filterCol = "issuetypename"
                    End Select

                    If dt IsNot Nothing Then
                        For Each node As BugNode In Item.Nodes
                            'Nodes Leeren
                            node.Nodes.Clear()

                            ' The German label "nicht Zugewiesen" is mapped to "Unassigned" before
                            ' filtering, and single quotes are doubled for the DataTable
                            ' expression: a value "Kunde's" gives "StatusName = 'Kunde''s'".
                            Dim filter As String = filterCol & " = '" & node.ValueText.Replace("nicht Zugewiesen", "Unassigned").Replace("'", "''") & "'"
                            Dim filteredDT As List(Of DataRow) = dt.Select(filter).ToList
                            For Each dr As DataRow In filteredDT
                                ' Project nodes show "Anzahl (NotClosed)", e.g. "12 (5)", and are
                                ' keyed by ProjectID.
                                Dim pc As String = dr("Anzahl") & " (" & dr("NotClosed") & ")"
                                Dim n As New BugNode(dr("ProjectName"), dr("ProjectID"), pc, 18)
                                node.Nodes.Add(n)
                            Next
                        Next
                    End If
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Nodes anhängen
    ''' </summary>
    ''' <param name="parent">Node Parent</param>
    ''' <param name="subNodes">Dictionary<Nodename, KeyValuePair<TextValue, ImageIndex>></param>
    Private Sub AddBugNodes(parent As BugNode, subNodes As Dictionary(Of String, KeyValuePair(Of String, Integer)))
        ' Nothing is added when either argument is Nothing; each entry becomes a child node with
        ' the dictionary key as its key, the pair's string as text and its integer as image index.
        If parent IsNot Nothing AndAlso subNodes IsNot Nothing Then
            For Each Node In subNodes
                Dim n As New BugNode(Node.Value.Key, Node.Key, Node.Value.Value)
                parent.Nodes.Add(n)
            Next
        End If
    End Sub
End Class
