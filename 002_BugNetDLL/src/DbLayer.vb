' Wraps a web service proxy in shared methods that read, add, change and delete issue-tracker
' records such as projects, lists, issues, groups, mails and status values. Every method that
' talks to the service first calls ReConnectServiece, which disposes the proxy held in
' m_BugNetService and builds a new one. It then forwards its arguments together with the stored
' settings password and, in most cases, the stored settings user name. Most failures are caught
' and shown in a message box, so callers get an empty DataTable, an empty string or False instead
' of an exception; TestLogin and OpenAttachment let exceptions through. Issue tables also pass
' through FinishIssues, which decodes titles and adds icon columns. Free-text filters are
' AES-encrypted with the shared password and salt before they are sent.
Imports System.Net
Imports System.Web.Services

Public Class DbLayer
    ''' <summary>
    ''' One proxy instance is shared by every method. It is created when the class is first used,
    ''' but ReConnectServiece disposes and replaces it before each service call, so settings applied
    ''' to it elsewhere do not survive the next call.
    ''' </summary>
    Public Shared m_BugNetService As New BugNetWebService.BugNetService

    ''' <summary>
    ''' Password and salt handed to the AES helper for the filter text in SelectListIssues and
    ''' SelectIssues. The receiving side can only read those filters if it derives its key from the
    ''' same pair, so both sides have to change together.
    ''' </summary>
    Protected Shared DecryptPW As String = "abcdef"
    Protected Shared DecrypSalt As String = "zyxwvu"

#Region "Select"
    ''' <summary>
    ''' Unlike most readers, this one authenticates with the caller's userName instead of the stored
    ''' settings user name, paired with the stored password. dataTable is only replaced once the
    ''' service call returns, so on any failure the message is shown and the new, empty table
    ''' created above is returned.
    ''' </summary>
    Public Shared Function SelectProjects(Optional userName As String = "") As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectProjects(userName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Projekte!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function

    ''' <summary>
    ''' Also authenticates with the given userName instead of the stored one.
    ''' </summary>
    Public Shared Function SelectProjectUsers(userName As String) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectProjectUsers(userName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der User!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function
    ''' <summary>
    ''' Returns the service table after FinishIssues has added StatusImage, PriorityImage and
    ''' TypeImage columns, so grids bound to it can show icons.
    ''' </summary>
    Public Shared Function SelectBugNetData() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectBugNetData(My.Settings.UserName, My.Settings.Password)

            ' Runs only after a successful fetch. FinishIssues swallows its own errors, so the
            ' message box below reports only connection or service failures, and a table that
            ' failed partway through decoration is returned as it stands.
            FinishIssues(dataTable)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen des Webreports!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function

    ''' <summary>
    ''' The three count readers and their per-project variants below share one shape: reconnect,
    ''' query with the stored credentials, and on failure show a message and return an empty table.
    ''' </summary>
    Public Shared Function SelectStatusCount() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectStatusCount(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Datenbank!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectPriorityCount() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectPriorityCount(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Datenbank!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectTypeCount() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectTypeCount(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Datenbank!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function

    Public Shared Function SelectStatusCountPerProject() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectStatusCountPerProject(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Datenbank!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectPriorityCountPerProject() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectPriorityCountPerProject(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Datenbank!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectTypeCountPerProject() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectTypeCountPerProject(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Datenbank!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function

    ''' <summary>
    ''' Same pattern as the other issue readers, except that the filter is encrypted before it is
    ''' sent and the result is decorated by FinishIssues.
    ''' </summary>
    Public Shared Function SelectListIssues(listId As Integer, filter As String) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            ' Encryption happens inside the Try block, so a failure in the AES helper is reported
            ' by the same message box and the empty table is returned without the list query being
            ' sent.
            Dim encryptedText As String = TORTERIO.Crypto.AESCrypto.EncryptByPassword(filter, DecryptPW, DecrypSalt)

            ' Argument order must match the service signature: list id, encrypted filter, then
            ' user name and password.
            dataTable = m_BugNetService.SelectListIssues(listId, encryptedText, My.Settings.UserName, My.Settings.Password)
            FinishIssues(dataTable)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Listeneinträge!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectLists() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectLists(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim auslesen der Listen!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectPriorities() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectPriorities(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Prioritäten!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    ''' <summary>
    ''' issues is passed through unchanged as a single string. SelectMileStonesByIssues,
    ''' SelectCategories and SelectAssignedUsers forward their issues argument the same way.
    ''' </summary>
    Public Shared Function SelectResolutions(issues As String) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectResolutions(issues, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Resolutions!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectAllStatus() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectAllStatus(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Status!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectOpenStatus() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectOpenStatus(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der offnen Status!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function

    Public Shared Function SelectTypes() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectTypes(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Types!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectMileStonesByIssues(issues As String) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectMileStonesByIssues(issues, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Meilensteine!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectComments(issueId As Integer) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectComments(issueId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Kommentare!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    ''' <summary>
    ''' Returns a string instead of a table. On failure the string it was initialised with is
    ''' returned.
    ''' </summary>
    Public Shared Function SelectDescription(issueId As Integer) As String
        Dim subText As String = ""
        Try
            ReConnectServiece()

            subText = m_BugNetService.SelectDescription(issueId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Kommentare!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return subText
    End Function
    Public Shared Function SelectAttachments(issueId As Integer) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectAttachments(issueId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Anlagen!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectHistory(issueId As Integer) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectHistory(issueId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Geschichte!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectNotifications(issueId As Integer) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectNotifications(issueId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Benachrichtigungen!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectSubIssues(issueId As Integer) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectSubIssues(issueId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Unterelemente!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectParentIssues(issueId As Integer) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectParentIssues(issueId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der übergeordneten Elemente!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectRevision(issueId As Integer) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectRevision(issueId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Überarbeitungen!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectWorkReports(issueId As Integer) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectWorkReports(issueId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Zeiterfassung!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectCategories(issues As String) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectCategories(issues, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Kategorien!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function

    Public Shared Function SelectGroupUsers(groupId As Integer) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectGroupUsers(groupId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Gruppen-Benutzer!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectNonGroupUsers(groupId As Integer) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectNonGroupUsers(groupId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der nicht Gruppen-Benutzer!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectGroups() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectGroups(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Gruppen!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectAssignedUsers(issues As String) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectAssignedUsers(issues, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Zugeorndeten!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    Public Shared Function SelectListFilter(listId As Integer) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectListFilter(listId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Listenfilter!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try

        Return dataTable
    End Function
    ''' <summary>
    ''' The argument order differs from SelectListIssues: here the credentials come first and the
    ''' encrypted filter comes last.
    ''' </summary>
    Public Shared Function SelectIssues(filtertext As String) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()


            Dim encryptedText As String = TORTERIO.Crypto.AESCrypto.EncryptByPassword(filtertext, DecryptPW, DecrypSalt)

            dataTable = m_BugNetService.SelectIssues(My.Settings.UserName, My.Settings.Password, encryptedText)

            FinishIssues(dataTable)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Daten!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function

    ''' <summary>
    ''' The column layout is read for the given user name instead of the stored one, which matches
    ''' InsertColumnView, where the same kind of user name is written.
    ''' </summary>
    Public Shared Function SelectColumnView(username As String) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectColumnView(username, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Spaltenkonfiguration!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function

    Public Shared Function SelectMails(issueId As Integer) As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectMails(issueId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Mails!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function

    Public Shared Function SelectInternStatus() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectInternStatus(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der internen Status!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function

    Public Shared Function SelectStatus() As DataTable
        Dim dataTable As New DataTable
        Try
            ReConnectServiece()

            dataTable = m_BugNetService.SelectStatus(My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Status!" + vbNewLine + ex.ToString, vbExclamation)
        End Try

        Return dataTable
    End Function

#End Region

#Region "Delete"
    ''' <summary>
    ''' The service method takes the stored user name before the list id, unlike most calls, where
    ''' the credentials follow the data arguments.
    ''' </summary>
    Public Shared Sub DeleteList(id As Integer)
        Try
            ReConnectServiece()

            m_BugNetService.DeleteList(My.Settings.UserName, id, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Löschen der Liste!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    Public Shared Sub DeleteListIssue(issueId As Integer, listId As Integer)
        Try
            ReConnectServiece()

            m_BugNetService.DeleteListIssue(issueId, listId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Löschen des Bugs!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' userName is also the identity sent to the service, paired with the stored password. The same
    ''' pattern appears in DeleteNotification, InsertNewComment, InsertColumnView, InsertMail,
    ''' InsertNotification and UpdateGroupUsers.
    ''' </summary>
    Public Shared Sub DeleteGroupUsers(groupId As Integer, userName As String)
        Try
            ReConnectServiece()

            m_BugNetService.DeleteGroupUsers(groupId, userName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Löschen des Gruppenbenutzers!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    Public Shared Sub DeleteMail(id As Integer)
        Try
            ReConnectServiece()

            m_BugNetService.DeleteMail(id, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Löschen der Mail!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub

    Public Shared Sub DeleteNotification(userName As String, IssueId As Integer)
        Try
            ReConnectServiece()

            m_BugNetService.DeleteNotification(userName, IssueId, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Löschen der Benachrichtigung!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
#End Region

#Region "Insert"
    ''' <summary>
    ''' isFilterList is sent as given and stored with the new list under the stored user name.
    ''' </summary>
    Public Shared Sub InsertList(name As String, isFilterList As Boolean)
        Try
            ReConnectServiece()

            m_BugNetService.InsertList(My.Settings.UserName, name, isFilterList, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim erstellen der Liste!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    Public Shared Sub InsertListIssue(issueId As Integer, listId As Integer)
        Try
            ReConnectServiece()

            m_BugNetService.InsertListIssue(issueId, listId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim hinzufügen eines Eintrages in eine Liste!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' The service result is turned into text and parsed with CBool, so a reply that renders as
    ''' "True" returns True. Text that CBool cannot convert, such as "ok", throws inside the Try
    ''' block and yields False after the message box.
    ''' </summary>
    Public Shared Function InsertNewIssueHistory(issueId As Integer, createdUserName As String, fieldChanged As String, oldValue As String, newValue As String) As Boolean
        Dim rValue As Boolean = False
        Try
            ReConnectServiece()

            rValue = CBool(m_BugNetService.InsertNewIssueHistory(issueId, createdUserName, fieldChanged, oldValue, newValue, My.Settings.UserName, My.Settings.Password).ToString())
        Catch ex As Exception
            MsgBox("Fehler beim Aktualisieren der History!" + vbNewLine + ex.ToString, vbOKOnly)
            rValue = False
        End Try
        Return rValue
    End Function
    Public Shared Sub InsertNewGroup(group As String)
        Try
            ReConnectServiece()

            m_BugNetService.InsertNewGroup(group, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Liste!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    Public Shared Sub InsertNewComment(userName As String, issueId As Integer, comment As String)
        Try
            ReConnectServiece()

            m_BugNetService.InsertNewComment(userName, issueId, comment, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen eines Kommentars!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' order travels as a string, and width and visible are sent for this one column. A full layout
    ''' therefore needs one call per column.
    ''' </summary>
    Public Shared Sub InsertColumnView(userName As String, columnName As String, width As Integer, visible As Boolean, order As String)
        Try
            ReConnectServiece()

            m_BugNetService.InsertColumnView(userName, columnName, width, visible, order, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Spaltenkonfiguration!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub

    Public Shared Sub InsertMail(userName As String, IssueId As Integer, create As DateTime, mail() As Byte, mailHeader As String)
        Try
            ReConnectServiece()

            m_BugNetService.InsertMail(userName, IssueId, create, mail, mailHeader, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Spaltenkonfiguration!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    Public Shared Sub InsertInternStatus(status As String)
        Try
            ReConnectServiece()

            m_BugNetService.InsertInternStatus(status, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Speichern des internen Status!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Attachments travel as raw byte arrays. Both the caller's creator and the stored user name
    ''' are sent, and the final service argument is fixed at 0 for every issue created through this
    ''' method.
    ''' </summary>
    Public Shared Sub InsertNewIssue(title As String, status As Integer, assignedTo As String, description As String, projectId As Integer, creator As String, attachmentXML() As Byte, attachmentJPG() As Byte)

        Try
            ReConnectServiece()

            m_BugNetService.InsertNewIssue(title, status, assignedTo, description, projectId, creator, My.Settings.UserName, My.Settings.Password, attachmentXML, attachmentJPG, 0)
        Catch ex As Exception
            MsgBox("Fehler beim Hinzufügen eines neuen Bugs!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    Public Shared Sub InsertNotification(userName As String, IssueId As Integer)
        Try
            ReConnectServiece()

            m_BugNetService.InsertNotification(userName, IssueId, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Benachrichtigung!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Each filter part is sent as its own plain string; nothing is encrypted here, unlike the
    ''' filter text given to SelectListIssues and SelectIssues.
    ''' </summary>
    Public Shared Sub InsertListFilter(listId As Integer, status As String, project As String, milestone As String, category As String, priority As String, assigned As String, type As String, searchText As String)
        Try
            ReConnectServiece()

            m_BugNetService.InsertListFilter(listId, status, project, milestone, category, priority, assigned, type, searchText, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Filter!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub

#End Region

#Region "Update"
    ''' <summary>
    ''' The reconnect always happens, but the update request is only sent when the status text
    ''' differs. The service receives the new status, the stored user name, then the old status.
    ''' </summary>
    Public Shared Sub UpdateStatus(issueId As Integer, oldStatus As String, newStatus As String)
        Try
            ReConnectServiece()

            If oldStatus <> newStatus Then
                m_BugNetService.UpdateStatus(issueId, newStatus, My.Settings.UserName, oldStatus, My.Settings.Password)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Aktualisieren des Status!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Same guard and argument order as UpdateStatus, applied to the resolution text.
    ''' </summary>
    Public Shared Sub UpdateResolution(issueId As Integer, oldResolution As String, newResolution As String)
        Try
            ReConnectServiece()

            If oldResolution <> newResolution Then
                m_BugNetService.UpdateResolution(issueId, newResolution, My.Settings.UserName, oldResolution, My.Settings.Password)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Aktualisieren des Resolution!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' oldMileStone and newMileStone only decide whether to make the call. The value sent is
    ''' mileStoneName, so callers must put the target milestone there.
    ''' </summary>
    Public Shared Sub UpdateMileStone(issueId As Integer, mileStoneName As String, oldMileStone As String, newMileStone As String)
        Try
            ReConnectServiece()

            If oldMileStone <> newMileStone Then
                m_BugNetService.UpdateMileStone(issueId, mileStoneName, My.Settings.UserName, oldMileStone, My.Settings.Password)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Aktualisieren des Meilensteines!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Parameter order here is new before old, the reverse of UpdateStatus and UpdateResolution.
    ''' Swapped arguments still compile but send the values the wrong way round.
    ''' </summary>
    Public Shared Sub UpdateAssigned(issueId As Integer, newAssignedUserName As String, oldAssignedUserName As String)
        Try
            ReConnectServiece()

            If oldAssignedUserName <> newAssignedUserName Then
                m_BugNetService.UpdateAssigned(issueId, newAssignedUserName, My.Settings.UserName, oldAssignedUserName, My.Settings.Password)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Aktualisieren des Uugewiesenen!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' isFilterList is sent with every rename, so callers must pass the list's current kind unless
    ''' they intend to change it.
    ''' </summary>
    Public Shared Sub UpdateListName(listId As Integer, name As String, isFilterList As Boolean)
        Try
            ReConnectServiece()

            m_BugNetService.UpdateListName(listId, name, isFilterList, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Aktualisieren der Liste!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    Public Shared Sub UpdateGroupUsers(groupId As Integer, userName As String)
        Try
            ReConnectServiece()

            m_BugNetService.UpdateGroupUsers(groupId, userName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Aktualisieren der Gruppen-Benutzer!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Links a list to a group using the stored credentials. The link itself is passed only as the
    ''' two ids.
    ''' </summary>
    Public Shared Sub UpdateGroupLists(groupId As Integer, listId As Integer)
        Try
            ReConnectServiece()

            m_BugNetService.UpdateGroupLists(groupId, listId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Aktualisieren der Gruppenlisten!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
    Public Shared Sub UpdateIssueStatusIntern(IssueId As Integer, statusId As Integer)
        Try
            ReConnectServiece()

            m_BugNetService.UpdateIssueStatusIntern(IssueId, statusId, My.Settings.UserName, My.Settings.Password)
        Catch ex As Exception
            MsgBox("Fehler beim Aktualisieren des internen Status!" + vbNewLine + ex.ToString, vbOKOnly)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Used as a reachability probe. It returns whatever DoNothing reports, and it turns any
    ''' exception, including a timeout after the default 10 seconds, into False without a message
    ''' box.
    ''' </summary>
    Public Shared Function TestConnect() As Boolean
        Dim rValue As Boolean = False
        Try
            ReConnectServiece()

            rValue = m_BugNetService.DoNothing
        Catch ex As Exception
            rValue = False
        End Try
        Return rValue
    End Function

    ''' <summary>
    ''' Has no Try block, so network and service exceptions reach the caller. It is the only method
    ''' that sends a password other than the stored settings password.
    ''' </summary>
    Public Shared Function TestLogin(userName As String, password As String) As Boolean
        ReConnectServiece()
        Return m_BugNetService.TestLogin(userName, password)
    End Function
    ''' <summary>
    ''' Also unguarded. The string returned by the service is passed straight back.
    ''' </summary>
    Public Shared Function OpenAttachment(AttachmentId As Integer) As String
        ReConnectServiece()

        Return m_BugNetService.OpenAttachment(AttachmentId, My.Settings.UserName, My.Settings.Password)
    End Function

    ''' <summary>
    ''' Changes issue tables in place: it adds three image columns, HTML-decodes titles and fills
    ''' each icon by looking up the status image name, the priority name and the type name. Any
    ''' exception, such as a missing source column, is swallowed. Rows handled before the error keep
    ''' their changes, and later rows stay unfilled.
    ''' </summary>
    Public Shared Sub FinishIssues(dataTable As DataTable)
        Try
            If dataTable IsNot Nothing Then
                ' Columns.Add throws DuplicateNameException when the column already exists.
                ' Calling this twice on one table therefore stops here and leaves the table as the
                ' first call left it.
                dataTable.Columns.Add("StatusImage", GetType(Image))
                dataTable.Columns.Add("PriorityImage", GetType(Image))
                dataTable.Columns.Add("TypeImage", GetType(Image))

                For Each row As DataRow In dataTable.Rows()
                    ' Tables without an IssueTitle column skip decoding. For example, "Crash &amp;
                    ' hang" becomes "Crash & hang". A DBNull title makes CStr throw, which ends
                    ' processing for the remaining rows.
                    If dataTable.Columns.Contains("IssueTitle") Then
                        row("IssueTitle") = WebUtility.HtmlDecode(CStr(row("IssueTitle")))
                    End If


                    ' The resource key is an underscore plus the image file name with every ".png"
                    ' removed; for example, "open.png" becomes "_open". CType passes Nothing
                    ' through, so a missing resource reaches the fallback below.
                    Dim file As Image = CType(ResourceManager.GetResource("_" + row("StatusImageUrl").ToString().Replace(".png", "")), Image)

                    If file IsNot Nothing Then
                        row("StatusImage") = file
                    Else
                        ' Image names with no matching resource get the generic minus icon, so the
                        ' StatusImage cell is never left empty after this point.
                        row("StatusImage") = ResourceManager.GetResource("minus")
                    End If

                    ' Priority names are matched exactly, including case. Names not listed leave
                    ' PriorityImage as DBNull.
                    Select Case row("PriorityName").ToString
                        Case "Hoch"
                            row("PriorityImage") = ResourceManager.GetResource("Major")
                        Case "Niedrig"
                            row("PriorityImage") = ResourceManager.GetResource("Minor")
                        Case "Trivial"
                            row("PriorityImage") = ResourceManager.GetResource("Trivial")
                        Case "Normal"
                            ' A blank 16x16 bitmap is stored instead of no image, so the cell
                            ' still holds an Image of icon size.
                            row("PriorityImage") = New Bitmap(16, 16)
                        Case "Blocker"
                            row("PriorityImage") = ResourceManager.GetResource("Blocker")
                        Case "Kritisch"
                            row("PriorityImage") = ResourceManager.GetResource("Critical")
                        Case "Unassigned"
                            row("PriorityImage") = ResourceManager.GetResource("minus")
                    End Select


                    ' Type names map to resource keys the same way. Any other name leaves
                    ' TypeImage as DBNull.
                    Select Case row("IssueTypeName").ToString
                        Case "Beliebiger Eintrag"
                            row("TypeImage") = ResourceManager.GetResource("Any")
                        Case "Fehler"
                            row("TypeImage") = ResourceManager.GetResource("Bug")
                        Case "Neuigkeit"
                            row("TypeImage") = ResourceManager.GetResource("NewFeature")
                        Case "Auftrag"
                            row("TypeImage") = ResourceManager.GetResource("Task")
                        Case "Verbesserung"
                            row("TypeImage") = ResourceManager.GetResource("Improvement")
                        Case "Idee"
                            row("TypeImage") = ResourceManager.GetResource("page_white_star")
                        Case "Unassigned"
                            row("TypeImage") = ResourceManager.GetResource("minus")
                    End Select

                Next
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Builds the fresh proxy used by every wrapper. The timeout is in milliseconds, so the default
    ''' 10000 gives each request 10 seconds.
    ''' </summary>
    Public Shared Sub OpenService(Optional timeout As Integer = 10000)
        m_BugNetService = New BugNetWebService.BugNetService()


        ' Every proxy built here gets the same group name, the computer name, so successive
        ' proxies share one connection group instead of each opening a separate one.
        m_BugNetService.ConnectionGroupName = My.Computer.Name
        m_BugNetService.Timeout = timeout
        m_BugNetService.Proxy = Nothing
        Try
            ' Starts a DoNothing request without waiting for it. Its result is never observed, and
            ' errors raised while starting it are ignored, so OpenService itself does not fail
            ' here.
            m_BugNetService.DoNothingAsync()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' After disposal the field is set to Nothing, so a second call finds nothing to dispose and
    ''' returns.
    ''' </summary>
    Public Shared Sub CloseService()
        If m_BugNetService IsNot Nothing Then
            m_BugNetService.Dispose()
            m_BugNetService = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Called at the start of every service wrapper, so each request runs on a newly built proxy
    ''' with the OpenService defaults. The old instance is disposed first.
    ''' </summary>
    Public Shared Sub ReConnectServiece()
        CloseService()
        OpenService()
    End Sub

End Class
