' The operations of the BugNet service replacement (see Program.vb): each public method is one SOAP
' operation, its parameter names are the request's element names.
Imports System.Globalization

Public Class Operations
    ' The passphrase and salt DbLayer encrypts the filter text with.
    Private Const FilterPassword As String = "abcdef"
    Private Const FilterSalt As String = "zyxwvu"

    ' Table:Column[:Type],... (String when no type is given)
    Private Shared ReadOnly Schema As String() = {
        "Users:UserId:Int32,UserName,Password,DisplayName,Email",
        "Projects:ProjectId:Int32,ProjectName,ProjectCode",
        "ProjectMembers:ProjectId:Int32,UserName",
        "Status:StatusId:Int32,StatusName,StatusImageUrl,IsClosed:Boolean",
        "Priorities:PriorityId:Int32,PriorityName,PriorityImageUrl",
        "Types:IssueTypeId:Int32,IssueTypeName,IssueTypeImageUrl",
        "Milestones:MilestoneId:Int32,ProjectId:Int32,MilestoneName",
        "Categories:CategoryId:Int32,ProjectId:Int32,CategoryName",
        "Resolutions:ResolutionId:Int32,ResolutionName",
        "InternStatus:Id:Int32,Status",
        "Issues:IssueId:Int32,ProjectId:Int32,IssueTitle,IssueDescription,StatusId:Int32,PriorityId:Int32,IssueTypeId:Int32,CategoryId:Int32,MilestoneId:Int32,ResolutionId:Int32,AssignedUserName,CreatorUserName,DateCreated:DateTime,LastUpdate:DateTime,LastUpdateUserName,IssueDueDate:DateTime,IssueEstimation:Decimal,StatusInternId:Int32,ParentIssueId:Int32",
        "Comments:CommentId:Int32,IssueId:Int32,UserName,Comment,DateCreated:DateTime",
        "Attachments:IssueAttachmentId:Int32,IssueId:Int32,FileName,FileSize:Int32,Description,UserName,DateCreated:DateTime",
        "Notifications:IssueId:Int32,UserName",
        "Mails:Id:Int32,IssueId:Int32,Created:DateTime,UserName,MailHeader,Mail:Byte[]",
        "Lists:Id:Int32,Name,UserName,IsFilterList:Boolean",
        "ListIssues:ListId:Int32,IssueId:Int32",
        "ListFilters:ListId:Int32,Status,Project,Milestone,Category,Priority,Assigned,Type,SearchText",
        "ColumnViews:UserName,ColumnName,Width:Int32,Visible:Boolean,Order",
        "Groups:GroupId:Int32,GroupName",
        "GroupUsers:GroupId:Int32,UserName",
        "GroupLists:GroupId:Int32,ListId:Int32",
        "History:HistoryId:Int32,IssueId:Int32,CreatedUserName,FieldChanged,OldValue,NewValue,DateCreated:DateTime",
        "Revisions:IssueId:Int32,Revision:Int32,Author,Message,RevisionDate:DateTime",
        "WorkReports:IssueId:Int32,UserName,Duration:Decimal,Comment,WorkDate:DateTime"}

    Private ReadOnly m_Data As New DataSet("BugNetData")

    Public Sub New(dataFile As String)
        For Each definition In Schema
            Dim parts = definition.Split(New Char() {":"c}, 2)
            Dim table = m_Data.Tables.Add(parts(0))
            For Each column In parts(1).Split(","c)
                Dim c = column.Split(":"c)
                table.Columns.Add(c(0), If(c.Length > 1, Type.GetType("System." & c(1)), GetType(String)))
            Next
        Next
        m_Data.ReadXml(dataFile, XmlReadMode.IgnoreSchema)
        m_Data.AcceptChanges()
    End Sub

#Region "Helpers"
    Private Function T(name As String) As DataTable
        Return m_Data.Tables(name)
    End Function

    Private Function Rows(table As String, Optional filter As String = "") As DataRow()
        Return T(table).Select(filter)
    End Function

    Private Function NextId(table As String, column As String) As Integer
        Return T(table).Select().Select(Function(r) CInt(r(column))).DefaultIfEmpty(0).Max() + 1
    End Function

    Private Shared Function Quote(value As String) As String
        Return "'" & If(value, "").Replace("'", "''") & "'"
    End Function

    ' A value of a referenced row, or "" when the reference is empty or unknown.
    Private Function Lookup(table As String, keyColumn As String, key As Object, valueColumn As String) As String
        If key Is DBNull.Value OrElse key Is Nothing Then Return ""
        Dim found = Rows(table, keyColumn & " = " & CInt(key))
        Return If(found.Length = 0, "", CStr(found(0)(valueColumn)))
    End Function

    Private Function IdOf(table As String, keyColumn As String, nameColumn As String, name As String) As Object
        Dim found = Rows(table, nameColumn & " = " & Quote(name))
        Return If(found.Length = 0, DBNull.Value, found(0)(keyColumn))
    End Function

    Private Function DisplayName(userName As Object) As String
        If userName Is DBNull.Value OrElse userName Is Nothing Then Return ""
        Dim found = Rows("Users", "UserName = " & Quote(CStr(userName)))
        Return If(found.Length = 0, CStr(userName), CStr(found(0)("DisplayName")))
    End Function

    ''' <summary>
    ''' Reading is open; a change needs the password of the user it is made as, as TestLogin checks. Where
    ''' the request names another user (notifications, group members), the password of a known user.
    ''' </summary>
    Private Sub CheckPassword(password As String, Optional userName As String = Nothing)
        If Rows("Users", "Password = " & Quote(password) & If(userName Is Nothing, "", " AND UserName = " & Quote(userName))).Length = 0 Then Throw New UnauthorizedAccessException("Anmeldung fehlgeschlagen.")
    End Sub

    Private Function IsClosed(issue As DataRow) As Boolean
        Dim status = Rows("Status", "StatusId = " & If(issue.IsNull("StatusId"), -1, CInt(issue("StatusId"))))
        Return status.Length > 0 AndAlso CBool(status(0)("IsClosed"))
    End Function

    ' The projects a user works in; Nothing (all) for an empty or unknown user.
    Private Function ProjectsOf(userName As String) As List(Of Integer)
        Dim ids = Rows("ProjectMembers", "UserName = " & Quote(userName)).Select(Function(r) CInt(r("ProjectId"))).ToList()
        Return If(ids.Count = 0, Nothing, ids)
    End Function

    Private Function IssuesOf(userName As String) As IEnumerable(Of DataRow)
        Dim projects = ProjectsOf(userName)
        Return T("Issues").Select().Where(Function(r) projects Is Nothing OrElse projects.Contains(CInt(r("ProjectId"))))
    End Function

    ''' <summary>The issue rows as the client's grid reads them; names that are not set are "Unassigned" or "".</summary>
    Private Function IssueView(issues As IEnumerable(Of DataRow)) As DataTable
        Dim view As New DataTable("Issues")
        For Each c In {"StatusIntern", "Id", "StatusName", "IssueTitle", "CategoryName", "IssueTypeName", "MilestoneName", "PriorityName", "FullAssignedUsername", "ProjectName", "FullLastUpdateUserName", "LastUpdateUserName", "AssignedUsername", "ResolutionName", "IssueDescription", "StatusImageUrl"}
            view.Columns.Add(c, GetType(String))
        Next
        view.Columns.Add("IssueDueDate", GetType(Date))
        view.Columns.Add("DateCreated", GetType(Date))
        view.Columns.Add("LastUpdate", GetType(Date))
        view.Columns.Add("IssueEstimation", GetType(Decimal))
        view.Columns.Add("ProjectId", GetType(Integer))
        view.Columns.Add("IssueId", GetType(Integer))
        For Each issue In issues
            Dim row = view.NewRow()
            row("StatusIntern") = Lookup("InternStatus", "Id", issue("StatusInternId"), "Status")
            row("Id") = Lookup("Projects", "ProjectId", issue("ProjectId"), "ProjectCode") & "-" & CInt(issue("IssueId"))
            row("StatusName") = Unassigned(Lookup("Status", "StatusId", issue("StatusId"), "StatusName"))
            row("StatusImageUrl") = Lookup("Status", "StatusId", issue("StatusId"), "StatusImageUrl")
            row("PriorityName") = Unassigned(Lookup("Priorities", "PriorityId", issue("PriorityId"), "PriorityName"))
            row("IssueTypeName") = Unassigned(Lookup("Types", "IssueTypeId", issue("IssueTypeId"), "IssueTypeName"))
            row("CategoryName") = Lookup("Categories", "CategoryId", issue("CategoryId"), "CategoryName")
            row("MilestoneName") = Lookup("Milestones", "MilestoneId", issue("MilestoneId"), "MilestoneName")
            row("ResolutionName") = Lookup("Resolutions", "ResolutionId", issue("ResolutionId"), "ResolutionName")
            row("ProjectName") = Lookup("Projects", "ProjectId", issue("ProjectId"), "ProjectName")
            row("AssignedUsername") = If(issue.IsNull("AssignedUserName"), "", issue("AssignedUserName"))
            row("FullAssignedUsername") = DisplayName(issue("AssignedUserName"))
            row("LastUpdateUserName") = If(issue.IsNull("LastUpdateUserName"), "", issue("LastUpdateUserName"))
            row("FullLastUpdateUserName") = DisplayName(issue("LastUpdateUserName"))
            For Each c In {"IssueTitle", "IssueDescription", "IssueDueDate", "DateCreated", "LastUpdate", "IssueEstimation", "ProjectId", "IssueId"}
                row(c) = issue(c)
            Next
            view.Rows.Add(row)
        Next
        Return view
    End Function

    Private Shared Function Unassigned(name As String) As String
        Return If(name = "", "Unassigned", name)
    End Function

    ''' <summary>The filter comes encrypted; decrypted it is a RowFilter over the issue view.</summary>
    Private Shared Function Filtered(view As DataTable, filtertext As String) As DataTable
        Dim filter = If(String.IsNullOrEmpty(filtertext), "", TORTERIO.Crypto.AESCrypto.DecryptByPassword(filtertext, FilterPassword, FilterSalt))
        If String.IsNullOrWhiteSpace(filter) Then Return view
        ' The client's filter boxes name a missing milestone, category or assignee "Unassigned", so
        ' the filter reads them so; the rows go back as they are.
        Dim named = view.Copy()
        For Each row As DataRow In named.Rows
            For Each c In {"MilestoneName", "CategoryName", "AssignedUsername"}
                row(c) = Unassigned(CStr(row(c)))
            Next
        Next
        Dim ids = New DataView(named, filter, "", DataViewRowState.CurrentRows).ToTable().Rows.Cast(Of DataRow).Select(Function(r) CInt(r("IssueId"))).ToList()
        Dim result = view.Clone()
        For Each row In view.Rows.Cast(Of DataRow).Where(Function(r) ids.Contains(CInt(r("IssueId"))))
            result.ImportRow(row)
        Next
        Return result
    End Function

    Private Shared Function NewTable(name As String, ParamArray columns As String()) As DataTable
        Dim table As New DataTable(name)
        For Each c In columns
            Dim p = c.Split(":"c)
            table.Columns.Add(p(0), If(p.Length > 1, Type.GetType("System." & p(1)), GetType(String)))
        Next
        Return table
    End Function

    ' A copy of the rows, only the named columns.
    Private Function Copy(table As String, filter As String, ParamArray columns As String()) As DataTable
        Return New DataView(T(table), filter, "", DataViewRowState.CurrentRows).ToTable(table, False, columns)
    End Function

    Private Function IssueIds(issues As String) As List(Of Integer)
        Return If(issues, "").Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) CInt(s.Trim())).ToList()
    End Function

    Private Function ProjectsOfIssues(issues As String) As String
        Dim ids = IssueIds(issues)
        Dim projects = T("Issues").Select().Where(Function(r) ids.Contains(CInt(r("IssueId")))).Select(Function(r) CStr(r("ProjectId"))).Distinct().ToList()
        Return "ProjectId IN (" & If(projects.Count = 0, "-1", String.Join(",", projects)) & ")"
    End Function

    Private Function IssueRow(issueId As Integer) As DataRow
        Dim found = Rows("Issues", "IssueId = " & issueId)
        If found.Length = 0 Then Throw New ArgumentException("Unbekannter Eintrag " & issueId)
        Return found(0)
    End Function

    Private Function Touch(issueId As Integer, column As String, value As Object, userName As String) As Boolean
        Dim row = IssueRow(issueId)
        row(column) = value
        row("LastUpdate") = Now
        row("LastUpdateUserName") = userName
        Return True
    End Function

    ' Per name (and project): Anzahl = all issues, the second count = the open ones.
    Private Function Counts(username As String, nameTable As String, keyColumn As String, nameColumn As String, openColumn As String, perProject As Boolean) As DataTable
        Dim result = If(perProject, NewTable(nameTable, nameColumn, "ProjectName", "ProjectID:Int32", "Anzahl:Int32", openColumn & ":Int32"), NewTable(nameTable, nameColumn, "Anzahl:Int32", openColumn & ":Int32"))
        Dim issues = IssuesOf(username).ToList()
        Dim groups = issues.GroupBy(Function(r) New With {Key .Name = Unassigned(Lookup(nameTable, keyColumn, r(keyColumn), nameColumn)), Key .Project = If(perProject, CInt(r("ProjectId")), 0)})
        If Not perProject Then
            For Each name In T(nameTable).Select().Select(Function(r) CStr(r(nameColumn)))
                Dim g = issues.Where(Function(r) Lookup(nameTable, keyColumn, r(keyColumn), nameColumn) = name).ToList()
                result.Rows.Add(name, g.Count, g.Where(Function(r) Not IsClosed(r)).Count())
            Next
            Dim none = issues.Where(Function(r) Lookup(nameTable, keyColumn, r(keyColumn), nameColumn) = "").ToList()
            If none.Count > 0 Then result.Rows.Add("Unassigned", none.Count, none.Where(Function(r) Not IsClosed(r)).Count())
        Else
            For Each g In groups
                result.Rows.Add(g.Key.Name, Lookup("Projects", "ProjectId", g.Key.Project, "ProjectName"), g.Key.Project, g.Count(), g.Where(Function(r) Not IsClosed(r)).Count())
            Next
        End If
        Return result
    End Function
#End Region

#Region "Login"
    Public Function TestLogin(userName As String, password As String) As Boolean
        Return Rows("Users", "UserName = " & Quote(userName) & " AND Password = " & Quote(password)).Length > 0
    End Function

    Public Function DoNothing() As Boolean
        Return True
    End Function
#End Region

#Region "Select"
    ' The lists the client's filter boxes are bound to start with their "_Alle ..." entry (id 0).
    Private Shared Function WithAll(table As DataTable, nameColumn As String, allName As String) As DataTable
        Dim row = table.NewRow()
        row(nameColumn) = allName
        If table.Columns(0).ColumnName <> nameColumn Then row(0) = 0
        table.Rows.InsertAt(row, 0)
        Return table
    End Function

    Public Function SelectProjects(userName As String, password As String) As DataTable
        Dim projects = ProjectsOf(userName)
        Return WithAll(Copy("Projects", If(projects Is Nothing OrElse userName = "", "", "ProjectId IN (" & String.Join(",", projects) & ")"), "ProjectId", "ProjectName"), "ProjectName", "_Alle Projekte")
    End Function

    Public Function SelectProjectUsers(userName As String, password As String) As DataTable
        Dim result = NewTable("ProjectUsers", "UserId:Int32", "Username", "DisplayName", "Count:Int32")
        Dim projects = ProjectsOf(userName)
        Dim members = Rows("ProjectMembers").Where(Function(r) projects Is Nothing OrElse projects.Contains(CInt(r("ProjectId")))).Select(Function(r) CStr(r("UserName"))).Distinct()
        For Each user In Rows("Users").Where(Function(r) members.Contains(CStr(r("UserName"))))
            Dim open = IssuesOf(userName).Count(Function(r) Not r.IsNull("AssignedUserName") AndAlso CStr(r("AssignedUserName")) = CStr(user("UserName")) AndAlso Not IsClosed(r))
            result.Rows.Add(user("UserId"), user("UserName"), user("DisplayName"), open)
        Next
        Return result
    End Function

    Public Function SelectBugNetData(username As String, password As String) As DataTable
        Dim result = NewTable("BugNetData", "ProjectId:Int32", "ProjectName", "Anzahl:Int32", "NotClosed:Int32")
        For Each g In IssuesOf(username).GroupBy(Function(r) CInt(r("ProjectId")))
            result.Rows.Add(g.Key, Lookup("Projects", "ProjectId", g.Key, "ProjectName"), g.Count(), g.Count(Function(r) Not IsClosed(r)))
        Next
        Return result
    End Function

    Public Function SelectStatusCount(username As String, password As String) As DataTable
        Return Counts(username, "Status", "StatusId", "StatusName", "Offen", False)
    End Function

    Public Function SelectPriorityCount(username As String, password As String) As DataTable
        Return Counts(username, "Priorities", "PriorityId", "PriorityName", "Offen", False)
    End Function

    Public Function SelectTypeCount(username As String, password As String) As DataTable
        Return Counts(username, "Types", "IssueTypeId", "IssueTypeName", "Offen", False)
    End Function

    Public Function SelectStatusCountPerProject(username As String, password As String) As DataTable
        Return Counts(username, "Status", "StatusId", "StatusName", "NotClosed", True)
    End Function

    Public Function SelectPriorityCountPerProject(username As String, password As String) As DataTable
        Return Counts(username, "Priorities", "PriorityId", "PriorityName", "NotClosed", True)
    End Function

    Public Function SelectTypeCountPerProject(username As String, password As String) As DataTable
        Return Counts(username, "Types", "IssueTypeId", "IssueTypeName", "NotClosed", True)
    End Function

    Public Function SelectIssues(username As String, password As String, filtertext As String) As DataTable
        Return Filtered(IssueView(IssuesOf(username)), filtertext)
    End Function

    Public Function SelectListIssues(listId As Integer, filtertext As String, userName As String, password As String) As DataTable
        Dim members = Rows("ListIssues", "ListId = " & listId).Select(Function(r) CInt(r("IssueId"))).ToList()
        Return Filtered(IssueView(IssuesOf(userName).Where(Function(r) members.Contains(CInt(r("IssueId"))))), filtertext)
    End Function

    Public Function SelectLists(username As String, password As String) As DataTable
        Dim result = NewTable("Lists", "Id:Int32", "Name", "Count:Int32", "IsFilterList:Boolean")
        For Each list In Rows("Lists", "UserName = " & Quote(username))
            result.Rows.Add(list("Id"), list("Name"), Rows("ListIssues", "ListId = " & CInt(list("Id"))).Length, list("IsFilterList"))
        Next
        Return result
    End Function

    Public Function SelectStatus(userName As String, password As String) As DataTable
        Return Copy("Status", "", "StatusId", "StatusName", "StatusImageUrl", "IsClosed")
    End Function

    Public Function SelectAllStatus(userName As String, password As String) As DataTable
        Return WithAll(Copy("Status", "", "StatusName"), "StatusName", "_Alle Status")
    End Function

    Public Function SelectOpenStatus(userName As String, password As String) As DataTable
        Return Copy("Status", "IsClosed = False", "StatusName")
    End Function

    Public Function SelectPriorities(userName As String, password As String) As DataTable
        Dim result = Copy("Priorities", "", "PriorityId", "PriorityName", "PriorityImageUrl")
        result.Columns("PriorityId").ColumnName = "priorityid"
        Return WithAll(result, "PriorityName", "_Alle Prioritäten")
    End Function

    Public Function SelectTypes(userName As String, password As String) As DataTable
        Return WithAll(Copy("Types", "", "IssueTypeId", "IssueTypeName", "IssueTypeImageUrl"), "IssueTypeName", "_Alle Typen")
    End Function

    Public Function SelectResolutions(issues As String, userName As String, password As String) As DataTable
        Return Copy("Resolutions", "", "ResolutionId", "ResolutionName")
    End Function

    Public Function SelectMileStonesByIssues(issues As String, userName As String, password As String) As DataTable
        Return Copy("Milestones", ProjectsOfIssues(issues), "MilestoneId", "MilestoneName", "ProjectId")
    End Function

    Public Function SelectCategories(issueIds As String, userName As String, password As String) As DataTable
        Return Copy("Categories", If(String.IsNullOrEmpty(issueIds), "", ProjectsOfIssues(issueIds)), "CategoryId", "CategoryName", "ProjectId")
    End Function

    ''' <summary>The members of the issues' projects.</summary>
    Public Function SelectAssignedUsers(issues As String, userName As String, password As String) As DataTable
        Dim members = Rows("ProjectMembers", ProjectsOfIssues(issues)).Select(Function(r) CStr(r("UserName"))).Distinct().ToList()
        Dim result = NewTable("AssignedUsers", "UserId:Int32", "UserName", "DisplayName")
        For Each user In Rows("Users").Where(Function(r) members.Contains(CStr(r("UserName"))))
            result.Rows.Add(user("UserId"), user("UserName"), user("DisplayName"))
        Next
        Return result
    End Function

    Public Function SelectDescription(issueId As Integer, userName As String, password As String) As String
        Return CStr(IssueRow(issueId)("IssueDescription"))
    End Function

    Public Function SelectComments(issueId As Integer, userName As String, password As String) As DataTable
        Dim result = Copy("Comments", "IssueId = " & issueId, "CommentId", "Comment", "DateCreated", "UserName")
        result.Columns.Add("FullUserName", GetType(String))
        For Each row As DataRow In result.Rows
            row("FullUserName") = DisplayName(row("UserName"))
        Next
        Return result
    End Function

    Public Function SelectAttachments(issueId As Integer, userName As String, password As String) As DataTable
        Dim result = Copy("Attachments", "IssueId = " & issueId, "IssueAttachmentId", "FileName", "FileSize", "Description", "UserName", "DateCreated")
        result.Columns.Add("FullUserName", GetType(String))
        For Each row As DataRow In result.Rows
            row("FullUserName") = DisplayName(row("UserName"))
        Next
        Return result
    End Function

    ''' <summary>The attachment's file name, which the client appends to its attachment page.</summary>
    Public Function OpenAttachment(AttachmentId As Integer, userName As String, password As String) As String
        Return Lookup("Attachments", "IssueAttachmentId", AttachmentId, "FileName")
    End Function

    Public Function SelectHistory(issueId As Integer, userName As String, password As String) As DataTable
        Return Copy("History", "IssueId = " & issueId, "HistoryId", "IssueId", "CreatedUserName", "FieldChanged", "OldValue", "NewValue", "DateCreated")
    End Function

    Public Function SelectNotifications(issueId As Integer, userName As String, password As String) As DataTable
        Dim result = NewTable("Notifications", "NotificationUsername", "NotificationDisplayName", "NotificationEmail")
        For Each n In Rows("Notifications", "IssueId = " & issueId)
            result.Rows.Add(n("UserName"), DisplayName(n("UserName")), Rows("Users", "UserName = " & Quote(CStr(n("UserName")))).Select(Function(u) CStr(u("Email"))).FirstOrDefault())
        Next
        Return result
    End Function

    Public Function SelectSubIssues(issueId As Integer, userName As String, password As String) As DataTable
        Return IssueView(Rows("Issues", "ParentIssueId = " & issueId))
    End Function

    Public Function SelectParentIssues(issueId As Integer, userName As String, password As String) As DataTable
        Dim parent = IssueRow(issueId)("ParentIssueId")
        Return IssueView(If(parent Is DBNull.Value, {}, Rows("Issues", "IssueId = " & CInt(parent))))
    End Function

    Public Function SelectRevision(issueId As Integer, userName As String, password As String) As DataTable
        Return Copy("Revisions", "IssueId = " & issueId, "Revision", "Author", "Message", "RevisionDate")
    End Function

    Public Function SelectWorkReports(issueId As Integer, userName As String, password As String) As DataTable
        Return Copy("WorkReports", "IssueId = " & issueId, "UserName", "Duration", "Comment", "WorkDate")
    End Function

    Public Function SelectGroups(userName As String, password As String) As DataTable
        Return Copy("Groups", "", "GroupId", "GroupName")
    End Function

    Public Function SelectGroupUsers(groupId As Integer, userName As String, password As String) As DataTable
        Dim members = Rows("GroupUsers", "GroupId = " & groupId).Select(Function(r) Quote(CStr(r("UserName")))).ToList()
        Return Copy("Users", "UserName IN (" & If(members.Count = 0, "''", String.Join(",", members)) & ")", "UserId", "UserName", "DisplayName")
    End Function

    Public Function SelectNonGroupUsers(groupId As Integer, userName As String, password As String) As DataTable
        Dim members = Rows("GroupUsers", "GroupId = " & groupId).Select(Function(r) Quote(CStr(r("UserName")))).ToList()
        Return Copy("Users", "UserName NOT IN (" & If(members.Count = 0, "''", String.Join(",", members)) & ")", "UserId", "UserName", "DisplayName")
    End Function

    Public Function SelectInternStatus(userName As String, password As String) As DataTable
        Return Copy("InternStatus", "", "Id", "Status")
    End Function

    Public Function SelectListFilter(listId As Integer, userName As String, password As String) As DataTable
        Return Copy("ListFilters", "ListId = " & listId, "Status", "Project", "Milestone", "Category", "Priority", "Assigned", "Type", "SearchText")
    End Function

    ''' <summary>The user's columns in display order.</summary>
    Public Function SelectColumnView(username As String, password As String) As DataTable
        Dim view As New DataView(T("ColumnViews"), "UserName = " & Quote(username), "Order", DataViewRowState.CurrentRows)
        Return view.ToTable("ColumnView", False, "ColumnName", "Width", "Visible", "Order")
    End Function

    Public Function SelectMails(issueId As Integer, userName As String, password As String) As DataTable
        Dim result = NewTable("Mails", "Id:Int32", "Created:DateTime", "FullUsername", "IssuId:Int32", "MailHeader", "Mail:Byte[]")
        For Each m In Rows("Mails", "IssueId = " & issueId)
            result.Rows.Add(m("Id"), m("Created"), DisplayName(m("UserName")), m("IssueId"), m("MailHeader"), m("Mail"))
        Next
        Return result
    End Function
#End Region

#Region "Insert"
    Public Function InsertList(username As String, name As String, isFilterList As Boolean, password As String) As Boolean
        CheckPassword(password, username)
        T("Lists").Rows.Add(NextId("Lists", "Id"), name, username, isFilterList)
        Return True
    End Function

    Public Function InsertListIssue(issueId As Integer, listId As Integer, userName As String, password As String) As Boolean
        CheckPassword(password, userName)
        If Rows("ListIssues", "ListId = " & listId & " AND IssueId = " & issueId).Length > 0 Then Return False
        T("ListIssues").Rows.Add(listId, issueId)
        Return True
    End Function

    ''' <summary>Replaces the list's stored filter.</summary>
    Public Function InsertListFilter(listId As Integer, status As String, project As String, milestone As String, category As String, priority As String, assigned As String, [type] As String, searchText As String, userName As String, password As String) As Boolean
        CheckPassword(password, userName)
        For Each old In Rows("ListFilters", "ListId = " & listId)
            old.Delete()
        Next
        T("ListFilters").Rows.Add(listId, status, project, milestone, category, priority, assigned, [type], searchText)
        Return True
    End Function

    Public Function InsertMail(userName As String, IssueId As Integer, create As Date, mail As Byte(), MailHeader As String, password As String) As Boolean
        CheckPassword(password, userName)
        T("Mails").Rows.Add(NextId("Mails", "Id"), IssueId, create, userName, MailHeader, mail)
        Return True
    End Function

    Public Function InsertNewComment(userName As String, issueId As Integer, comment As String, password As String) As Boolean
        CheckPassword(password, userName)
        IssueRow(issueId)
        T("Comments").Rows.Add(NextId("Comments", "CommentId"), issueId, userName, comment, Now)
        Return True
    End Function

    Public Function InsertNewGroup(group As String, userName As String, password As String) As Boolean
        CheckPassword(password, userName)
        T("Groups").Rows.Add(NextId("Groups", "GroupId"), group)
        Return True
    End Function

    Public Function InsertNewIssueHistory(issueId As Integer, createdUserName As String, fieldChanged As String, oldValue As String, newValue As String, userName As String, password As String) As Boolean
        CheckPassword(password, userName)
        T("History").Rows.Add(NextId("History", "HistoryId"), issueId, createdUserName, fieldChanged, oldValue, newValue, Now)
        Return True
    End Function

    Public Function InsertNotification(userName As String, IssueId As Integer, password As String) As Boolean
        CheckPassword(password)
        If Rows("Notifications", "IssueId = " & IssueId & " AND UserName = " & Quote(userName)).Length > 0 Then Return False
        T("Notifications").Rows.Add(IssueId, userName)
        Return True
    End Function

    ''' <summary>Replaces the user's setting of that column.</summary>
    Public Function InsertColumnView(userName As String, columnName As String, width As Integer, visible As Boolean, order As String, password As String) As Boolean
        CheckPassword(password, userName)
        For Each old In Rows("ColumnViews", "UserName = " & Quote(userName) & " AND ColumnName = " & Quote(columnName))
            old.Delete()
        Next
        T("ColumnViews").Rows.Add(userName, columnName, width, visible, order)
        Return True
    End Function

    Public Function InsertInternStatus(status As String, userName As String, password As String) As Boolean
        CheckPassword(password, userName)
        T("InternStatus").Rows.Add(NextId("InternStatus", "Id"), status)
        Return True
    End Function

    Public Function InsertNewIssue(title As String, status As Integer, assignedTo As String, description As String, projectId As Integer, creator As String, username As String, password As String, attachmentXML As Byte(), attachmentJPG As Byte(), category As Integer) As Boolean
        CheckPassword(password, username)
        Dim id = NextId("Issues", "IssueId")
        T("Issues").Rows.Add(id, projectId, title, description, status, DBNull.Value, DBNull.Value, If(category = 0, DBNull.Value, CObj(category)), DBNull.Value, DBNull.Value, assignedTo, creator, Now, Now, username)
        If attachmentXML IsNot Nothing Then T("Attachments").Rows.Add(NextId("Attachments", "IssueAttachmentId"), id, "Anhang.xml", attachmentXML.Length, "", creator, Now)
        If attachmentJPG IsNot Nothing Then T("Attachments").Rows.Add(NextId("Attachments", "IssueAttachmentId"), id, "Anhang.jpg", attachmentJPG.Length, "", creator, Now)
        Return True
    End Function
#End Region

#Region "Update"
    Public Function UpdateStatus(issueId As Integer, status As String, userName As String, oldValue As String, password As String) As Object
        CheckPassword(password, userName)
        Return Touch(issueId, "StatusId", IdOf("Status", "StatusId", "StatusName", status), userName)
    End Function

    Public Function UpdateResolution(issueId As Integer, resolution As String, userName As String, oldValue As String, password As String) As Boolean
        CheckPassword(password, userName)
        Return Touch(issueId, "ResolutionId", IdOf("Resolutions", "ResolutionId", "ResolutionName", resolution), userName)
    End Function

    Public Function UpdateMileStone(issueId As Integer, mileStoneName As String, userName As String, oldValue As String, password As String) As Boolean
        CheckPassword(password, userName)
        Dim found = Rows("Milestones", "ProjectId = " & CInt(IssueRow(issueId)("ProjectId")) & " AND MilestoneName = " & Quote(mileStoneName))
        Return Touch(issueId, "MilestoneId", If(found.Length = 0, DBNull.Value, found(0)("MilestoneId")), userName)
    End Function

    Public Function UpdateAssigned(issueId As Integer, AssignedUserName As String, userName As String, oldValue As String, password As String) As Boolean
        CheckPassword(password, userName)
        Return Touch(issueId, "AssignedUserName", AssignedUserName, userName)
    End Function

    Public Function UpdateIssueStatusIntern(IssueId As Integer, statusId As Integer, userName As String, password As String) As Boolean
        CheckPassword(password, userName)
        Return Touch(IssueId, "StatusInternId", statusId, userName)
    End Function

    Public Function UpdateListName(listId As Integer, name As String, isFilterList As Boolean, userName As String, password As String) As Boolean
        CheckPassword(password, userName)
        For Each list In Rows("Lists", "Id = " & listId)
            list("Name") = name
            list("IsFilterList") = isFilterList
        Next
        Return True
    End Function

    Public Function UpdateGroupUsers(groupId As Integer, userName As String, password As String) As Boolean
        CheckPassword(password)
        If Rows("GroupUsers", "GroupId = " & groupId & " AND UserName = " & Quote(userName)).Length = 0 Then T("GroupUsers").Rows.Add(groupId, userName)
        Return True
    End Function

    Public Function UpdateGroupLists(groupId As Integer, listId As Integer, userName As String, password As String) As Boolean
        CheckPassword(password, userName)
        If Rows("GroupLists", "GroupId = " & groupId & " AND ListId = " & listId).Length = 0 Then T("GroupLists").Rows.Add(groupId, listId)
        Return True
    End Function
#End Region

#Region "Delete"
    Public Function DeleteList(username As String, id As Integer, password As String) As Boolean
        CheckPassword(password, username)
        For Each row In Rows("Lists", "Id = " & id).Concat(Rows("ListIssues", "ListId = " & id)).Concat(Rows("ListFilters", "ListId = " & id))
            row.Delete()
        Next
        Return True
    End Function

    Public Function DeleteListIssue(issueId As Integer, listId As Integer, userName As String, password As String) As Boolean
        CheckPassword(password, userName)
        For Each row In Rows("ListIssues", "ListId = " & listId & " AND IssueId = " & issueId)
            row.Delete()
        Next
        Return True
    End Function

    Public Function DeleteMail(id As Integer, userName As String, password As String) As Boolean
        CheckPassword(password, userName)
        For Each row In Rows("Mails", "Id = " & id)
            row.Delete()
        Next
        Return True
    End Function

    Public Function DeleteNotification(userName As String, IssueId As Integer, password As String) As Object
        CheckPassword(password)
        For Each row In Rows("Notifications", "IssueId = " & IssueId & " AND UserName = " & Quote(userName))
            row.Delete()
        Next
        Return True
    End Function

    Public Function DeleteGroupUsers(groupId As Integer, userName As String, password As String) As Boolean
        CheckPassword(password)
        For Each row In Rows("GroupUsers", "GroupId = " & groupId & " AND UserName = " & Quote(userName))
            row.Delete()
        Next
        Return True
    End Function
#End Region
End Class
