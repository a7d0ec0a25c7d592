' Wraps remote SOAP operations that read lookup tables (categories, group members, groups,
' assigned users, issues, column views, mails, statuses, list filters, descriptions) and that
' delete lists, list entries, group memberships, mails and notifications. Each operation has a
' blocking call and a pair of async overloads that raise an event when done. A blocking call packs
' its arguments into an object array in declared order, passes it with the operation name to the
' base class Invoke, and casts element 0 of the reply. Each async pair funnels into a four- or
' five-argument overload that caches a callback delegate in a per-operation field and starts
' InvokeAsync. When the reply arrives, the private On...OperationCompleted handler repackages the
' InvokeCompletedEventArgs into an operation-specific args object and raises the matching event.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BugNetWebService
    
    Partial Public Class BugNetService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Private Sub OnSelectWorkReportsOperationCompleted(ByVal arg As Object)
            ' SelectWorkReportsCompletedEvent is the hidden backing field Visual Basic creates for
            ' the SelectWorkReportsCompleted event. It is Nothing while no handler is attached,
            ' and then the finished call's result, error and cancellation flag are simply dropped.
            If (Not (Me.SelectWorkReportsCompletedEvent) Is Nothing) Then
                ' The base class hands InvokeCompletedEventArgs through the plain Object parameter
                ' of the SendOrPostCallback signature, so this cast is what recovers Results,
                ' Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed on unopened, so reading element 0 is the job of the args type.
                ' The event runs on the synchronization context captured when InvokeAsync was
                ' called, such as the UI thread in Windows Forms.
                RaiseEvent SelectWorkReportsCompleted(Me, New SelectWorkReportsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/SelectCategories", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectCategories(ByVal issueIds As String, ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' Invoke looks up the method metadata by the name string and serializes the array by
            ' position against this function's parameters. The order issueIds, userName, password
            ' must therefore match the signature. A SOAP fault from the server surfaces here as an
            ' exception, not as a return value.
            Dim results() As Object = Me.Invoke("SelectCategories", New Object() {issueIds, userName, password})
            ' Element 0 carries the operation's return value, and any out parameters would follow
            ' it. If the reply holds no table, CType of Nothing to a reference type gives Nothing
            ' rather than throwing, so callers should test for Nothing.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectCategoriesAsync(ByVal issueIds As String, ByVal userName As String, ByVal password As String)
            ' Passing Nothing as the user state means the completion carries no caller tag, so
            ' overlapping SelectCategories calls made through this overload cannot be told apart
            ' in the event handler.
            Me.SelectCategoriesAsync(issueIds, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectCategoriesAsync(ByVal issueIds As String, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' The delegate is created on first async use and then reused for every later call, so
            ' callers that only use the blocking methods never build it.
            If (Me.SelectCategoriesOperationCompleted Is Nothing) Then
                Me.SelectCategoriesOperationCompleted = AddressOf Me.OnSelectCategoriesOperationCompleted
            End If
            ' InvokeAsync returns at once. The reply later reaches
            ' OnSelectCategoriesOperationCompleted through the cached delegate, and userState
            ' comes back unchanged in the completion arguments; it is also the key the base class
            ' CancelAsync uses to find the pending call.
            Me.InvokeAsync("SelectCategories", New Object() {issueIds, userName, password}, Me.SelectCategoriesOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectCategoriesOperationCompleted(ByVal arg As Object)
            ' Errors of an async call are reported only through invokeArgs.Error, so when nobody
            ' subscribes to SelectCategoriesCompleted, a server failure goes unnoticed.
            If (Not (Me.SelectCategoriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A cancelled call still raises the event, with Cancelled set to True, so handlers
                ' must check that flag and Error before reading the result.
                RaiseEvent SelectCategoriesCompleted(Me, New SelectCategoriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/SelectGroupUsers", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectGroupUsers(ByVal groupId As Integer, ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' With groupId 7, the array is {7, userName, password}, serialized in that order as
            ' child elements of the wrapped SelectGroupUsers request element.
            Dim results() As Object = Me.Invoke("SelectGroupUsers", New Object() {groupId, userName, password})
            ' The DataTable is rebuilt from the XML reply, schema included, which is what lets
            ' this cast succeed. An empty result still arrives as a table, while a missing one
            ' becomes Nothing.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectGroupUsersAsync(ByVal groupId As Integer, ByVal userName As String, ByVal password As String)
            ' Delegates to the overload below with no user state. The two overloads share one
            ' cached callback and one event.
            Me.SelectGroupUsersAsync(groupId, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectGroupUsersAsync(ByVal groupId As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' The same cached delegate serves every concurrent SelectGroupUsers call, because the
            ' call that finished is identified by the userState carried in its completion
            ' arguments, not by the delegate.
            If (Me.SelectGroupUsersOperationCompleted Is Nothing) Then
                Me.SelectGroupUsersOperationCompleted = AddressOf Me.OnSelectGroupUsersOperationCompleted
            End If
            ' Any integer is sent as given, including zero or negative group ids; no check happens
            ' on the client side before the request leaves.
            Me.InvokeAsync("SelectGroupUsers", New Object() {groupId, userName, password}, Me.SelectGroupUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectGroupUsersOperationCompleted(ByVal arg As Object)
            ' The handler is the only place the raw completion arguments are turned into the
            ' SelectGroupUsers-specific event data.
            If (Not (Me.SelectGroupUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passing the sender as Me lets one handler serve several proxy instances and
                ' still know which one finished.
                RaiseEvent SelectGroupUsersCompleted(Me, New SelectGroupUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/SelectNonGroupUsers", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectNonGroupUsers(ByVal groupId As Integer, ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' Takes the same arguments as SelectGroupUsers but sends a different operation name.
            ' Invoke resolves the string against this class's methods, so renaming this function
            ' without changing the string breaks the call.
            Dim results() As Object = Me.Invoke("SelectNonGroupUsers", New Object() {groupId, userName, password})
            ' Both group queries return a DataTable, so code can bind either result the same way;
            ' which rows each one contains is decided by the server.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectNonGroupUsersAsync(ByVal groupId As Integer, ByVal userName As String, ByVal password As String)
            ' Forwards with a Nothing state, so the event for this call reports UserState as
            ' Nothing.
            Me.SelectNonGroupUsersAsync(groupId, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectNonGroupUsersAsync(ByVal groupId As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' This field is separate from the one SelectGroupUsers uses, so each operation
            ' completes to its own handler even though their argument lists are the same.
            If (Me.SelectNonGroupUsersOperationCompleted Is Nothing) Then
                Me.SelectNonGroupUsersOperationCompleted = AddressOf Me.OnSelectNonGroupUsersOperationCompleted
            End If
            ' The operation name passed here must be identical to the one used by the blocking
            ' call, or the async path would reach a different server method.
            Me.InvokeAsync("SelectNonGroupUsers", New Object() {groupId, userName, password}, Me.SelectNonGroupUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectNonGroupUsersOperationCompleted(ByVal arg As Object)
            ' Checking the backing field first avoids building event arguments that no one would
            ' read.
            If (Not (Me.SelectNonGroupUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array is handed to the args type as is, so the order of values in it
                ' must stay in line with what that type expects.
                RaiseEvent SelectNonGroupUsersCompleted(Me, New SelectNonGroupUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/SelectGroups", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectGroups(ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' SelectGroups sends only the credentials, so its array has two elements, and the
            ' reply depends only on who is asking.
            Dim results() As Object = Me.Invoke("SelectGroups", New Object() {userName, password})
            ' The returned table is the first and only element of the reply, since this operation
            ' declares no out parameters.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectGroupsAsync(ByVal userName As String, ByVal password As String)
            ' The two-argument overload is a convenience for callers who do not need to match
            ' completions to requests.
            Me.SelectGroupsAsync(userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectGroupsAsync(ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Lazy setup keeps delegate creation out of the constructor, so the class can be
            ' created without touching any async machinery.
            If (Me.SelectGroupsOperationCompleted Is Nothing) Then
                Me.SelectGroupsOperationCompleted = AddressOf Me.OnSelectGroupsOperationCompleted
            End If
            ' The array here must list the values in the same order as in the blocking
            ' SelectGroups, or the two paths would send different requests for the same input.
            Me.InvokeAsync("SelectGroups", New Object() {userName, password}, Me.SelectGroupsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectGroupsOperationCompleted(ByVal arg As Object)
            ' A handler attached after the call started still receives this event, because the
            ' backing field is read only when the reply arrives.
            If (Not (Me.SelectGroupsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' SelectGroupsCompletedEventArgs receives all four values, so error and
                ' cancellation details reach the subscriber unchanged.
                RaiseEvent SelectGroupsCompleted(Me, New SelectGroupsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/SelectAssignedUsers", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectAssignedUsers(ByVal issues As String, ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' The issues parameter is a single string sent verbatim. Its inner format is agreed
            ' with the server and is not parsed or checked on this side.
            Dim results() As Object = Me.Invoke("SelectAssignedUsers", New Object() {issues, userName, password})
            ' Like the other Select calls, a null reply turns into Nothing here instead of an
            ' empty table.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectAssignedUsersAsync(ByVal issues As String, ByVal userName As String, ByVal password As String)
            ' Forwards with no state object.
            Me.SelectAssignedUsersAsync(issues, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectAssignedUsersAsync(ByVal issues As String, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Each operation keeps its own delegate field, so setting up one operation never
            ' changes how another one completes.
            If (Me.SelectAssignedUsersOperationCompleted Is Nothing) Then
                Me.SelectAssignedUsersOperationCompleted = AddressOf Me.OnSelectAssignedUsersOperationCompleted
            End If
            ' The string issues is put into the request exactly as passed; an empty string is sent
            ' as an empty element, not left out.
            Me.InvokeAsync("SelectAssignedUsers", New Object() {issues, userName, password}, Me.SelectAssignedUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectAssignedUsersOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, the completion is discarded at this point, including
            ' any server error.
            If (Not (Me.SelectAssignedUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args type carries the user state back, so callers can match this completion
                ' to the request that caused it.
                RaiseEvent SelectAssignedUsersCompleted(Me, New SelectAssignedUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/SelectIssues", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectIssues(ByVal username As String, ByVal password As String, ByVal filtertext As String) As System.Data.DataTable
            ' Unlike most operations here, the credentials come first and filtertext last, so the
            ' array order is {username, password, filtertext} to mirror this signature.
            Dim results() As Object = Me.Invoke("SelectIssues", New Object() {username, password, filtertext})
            ' The filtered issue rows come back as one DataTable; filtertext is passed through
            ' without any client-side parsing.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectIssuesAsync(ByVal username As String, ByVal password As String, ByVal filtertext As String)
            ' Keeps the same parameter order as the blocking call, with the credentials before the
            ' filter text.
            Me.SelectIssuesAsync(username, password, filtertext, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectIssuesAsync(ByVal username As String, ByVal password As String, ByVal filtertext As String, ByVal userState As Object)
            ' Delegate caching here follows the same rule as every other operation in the class.
            If (Me.SelectIssuesOperationCompleted Is Nothing) Then
                Me.SelectIssuesOperationCompleted = AddressOf Me.OnSelectIssuesOperationCompleted
            End If
            ' The array order must match the blocking SelectIssues so both paths serialize the
            ' same request for the same input.
            Me.InvokeAsync("SelectIssues", New Object() {username, password, filtertext}, Me.SelectIssuesOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectIssuesOperationCompleted(ByVal arg As Object)
            ' The backing field test decides whether the reply is surfaced at all.
            If (Not (Me.SelectIssuesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event data wraps the raw results, so the table is only unpacked when a
                ' handler reads it.
                RaiseEvent SelectIssuesCompleted(Me, New SelectIssuesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/SelectColumnView", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectColumnView(ByVal username As String, ByVal password As String) As System.Data.DataTable
            ' Sends only the username and password, so the column view returned depends only on
            ' the caller's identity.
            Dim results() As Object = Me.Invoke("SelectColumnView", New Object() {username, password})
            ' The table describes the column view for that user, cast straight from element 0.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectColumnViewAsync(ByVal username As String, ByVal password As String)
            ' Delegates with a Nothing state.
            Me.SelectColumnViewAsync(username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectColumnViewAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Built at most once per proxy instance and then reused.
            If (Me.SelectColumnViewOperationCompleted Is Nothing) Then
                Me.SelectColumnViewOperationCompleted = AddressOf Me.OnSelectColumnViewOperationCompleted
            End If
            ' The call starts on a background path; the caller's thread is free until the event
            ' fires.
            Me.InvokeAsync("SelectColumnView", New Object() {username, password}, Me.SelectColumnViewOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectColumnViewOperationCompleted(ByVal arg As Object)
            ' No subscriber means the column view result is thrown away.
            If (Not (Me.SelectColumnViewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the captured context, so a UI handler can touch its controls directly.
                RaiseEvent SelectColumnViewCompleted(Me, New SelectColumnViewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/SelectMails", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectMails(ByVal issueId As Integer, ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' issueId is boxed as an Integer. For issue 42 the request carries {42, userName,
            ' password}.
            Dim results() As Object = Me.Invoke("SelectMails", New Object() {issueId, userName, password})
            ' Returns the mail rows for that issue as a DataTable, or Nothing if the reply has no
            ' table.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectMailsAsync(ByVal issueId As Integer, ByVal userName As String, ByVal password As String)
            ' Forwards with no user state.
            Me.SelectMailsAsync(issueId, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectMailsAsync(ByVal issueId As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' The delegate, once set, is kept for the lifetime of the proxy.
            If (Me.SelectMailsOperationCompleted Is Nothing) Then
                Me.SelectMailsOperationCompleted = AddressOf Me.OnSelectMailsOperationCompleted
            End If
            ' The argument order matches SelectMails so both paths build the same request body.
            Me.InvokeAsync("SelectMails", New Object() {issueId, userName, password}, Me.SelectMailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectMailsOperationCompleted(ByVal arg As Object)
            ' A completion with no handler attached ends here without any trace.
            If (Not (Me.SelectMailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled travel with the results so the handler can tell a failed
                ' lookup from an empty one.
                RaiseEvent SelectMailsCompleted(Me, New SelectMailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/SelectInternStatus", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectInternStatus(ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' Sends only the credentials; this status list does not depend on any id.
            Dim results() As Object = Me.Invoke("SelectInternStatus", New Object() {userName, password})
            ' Cast from element 0; a missing table becomes Nothing.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectInternStatusAsync(ByVal userName As String, ByVal password As String)
            ' Convenience overload with a Nothing state.
            Me.SelectInternStatusAsync(userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectInternStatusAsync(ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Initialized lazily, like the other callback fields.
            If (Me.SelectInternStatusOperationCompleted Is Nothing) Then
                Me.SelectInternStatusOperationCompleted = AddressOf Me.OnSelectInternStatusOperationCompleted
            End If
            ' The operation name string must stay equal to the public method's name for the base
            ' class to find its metadata.
            Me.InvokeAsync("SelectInternStatus", New Object() {userName, password}, Me.SelectInternStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectInternStatusOperationCompleted(ByVal arg As Object)
            ' Only fires the event when someone is listening.
            If (Not (Me.SelectInternStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the status table through the args object built here.
                RaiseEvent SelectInternStatusCompleted(Me, New SelectInternStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/SelectListFilter", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectListFilter(ByVal listId As Integer, ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' listId chooses which stored filter is read; with listId 5 the array is {5, userName,
            ' password}.
            Dim results() As Object = Me.Invoke("SelectListFilter", New Object() {listId, userName, password})
            ' The filter comes back as table rows, not as a parsed object, so callers read its
            ' columns themselves.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectListFilterAsync(ByVal listId As Integer, ByVal userName As String, ByVal password As String)
            ' Forwards with no user state.
            Me.SelectListFilterAsync(listId, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectListFilterAsync(ByVal listId As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Created once and shared by every SelectListFilter async call on this instance.
            If (Me.SelectListFilterOperationCompleted Is Nothing) Then
                Me.SelectListFilterOperationCompleted = AddressOf Me.OnSelectListFilterOperationCompleted
            End If
            ' The same three values in the same order as the blocking call.
            Me.InvokeAsync("SelectListFilter", New Object() {listId, userName, password}, Me.SelectListFilterOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectListFilterOperationCompleted(ByVal arg As Object)
            ' Skips all work when no handler is attached.
            If (Not (Me.SelectListFilterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises SelectListFilterCompleted with the sender and the wrapped reply.
                RaiseEvent SelectListFilterCompleted(Me, New SelectListFilterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/SelectStatus", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectStatus(ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' Only the credentials are sent; compare SelectInternStatus, which has the same shape
            ' but a different operation name.
            Dim results() As Object = Me.Invoke("SelectStatus", New Object() {userName, password})
            ' The status rows come back as a DataTable from element 0.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectStatusAsync(ByVal userName As String, ByVal password As String)
            ' Forwards with a Nothing state.
            Me.SelectStatusAsync(userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectStatusAsync(ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Lazy one-time creation of the completion delegate.
            If (Me.SelectStatusOperationCompleted Is Nothing) Then
                Me.SelectStatusOperationCompleted = AddressOf Me.OnSelectStatusOperationCompleted
            End If
            ' Request array identical in order to the blocking SelectStatus.
            Me.InvokeAsync("SelectStatus", New Object() {userName, password}, Me.SelectStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectStatusOperationCompleted(ByVal arg As Object)
            ' The event is skipped when its backing field is Nothing.
            If (Not (Me.SelectStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args object carries results, error, cancellation flag and user state.
                RaiseEvent SelectStatusCompleted(Me, New SelectStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/SelectDescription", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectDescription(ByVal issueId As Integer, ByVal userName As String, ByVal password As String) As String
            ' This is the only Select operation here whose reply is a String rather than a
            ' DataTable.
            Dim results() As Object = Me.Invoke("SelectDescription", New Object() {issueId, userName, password})
            ' CType of Nothing to String gives Nothing, so a missing description reads as Nothing,
            ' which is not the same as an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectDescriptionAsync(ByVal issueId As Integer, ByVal userName As String, ByVal password As String)
            ' Forwards with no user state.
            Me.SelectDescriptionAsync(issueId, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectDescriptionAsync(ByVal issueId As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Same caching pattern as the other operations.
            If (Me.SelectDescriptionOperationCompleted Is Nothing) Then
                Me.SelectDescriptionOperationCompleted = AddressOf Me.OnSelectDescriptionOperationCompleted
            End If
            ' issueId is boxed into the array just as in the blocking call.
            Me.InvokeAsync("SelectDescription", New Object() {issueId, userName, password}, Me.SelectDescriptionOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectDescriptionOperationCompleted(ByVal arg As Object)
            ' Without a subscriber the fetched description is discarded.
            If (Not (Me.SelectDescriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result stays inside Results until the args type unpacks it.
                RaiseEvent SelectDescriptionCompleted(Me, New SelectDescriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/DeleteList", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteList(ByVal username As String, ByVal id As Integer, ByVal password As String) As Boolean
            ' The parameter order here is username, id, password, which differs from most
            ' operations; the array has to follow this signature, not the usual id-first order.
            Dim results() As Object = Me.Invoke("DeleteList", New Object() {username, id, password})
            ' A Boolean result is unboxed from element 0. If that element were Nothing, CType
            ' would turn it into False, so a missing value looks the same as a reported failure.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteListAsync(ByVal username As String, ByVal id As Integer, ByVal password As String)
            ' Keeps the username, id, password order when forwarding.
            Me.DeleteListAsync(username, id, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteListAsync(ByVal username As String, ByVal id As Integer, ByVal password As String, ByVal userState As Object)
            ' The delete operations cache their callbacks the same way the lookups do.
            If (Me.DeleteListOperationCompleted Is Nothing) Then
                Me.DeleteListOperationCompleted = AddressOf Me.OnDeleteListOperationCompleted
            End If
            ' The async request uses the same order as the blocking call, so switching between the
            ' two never swaps id and username.
            Me.InvokeAsync("DeleteList", New Object() {username, id, password}, Me.DeleteListOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteListOperationCompleted(ByVal arg As Object)
            ' If no one listens, the success flag of the delete is lost, although the server side
            ' has already acted.
            If (Not (Me.DeleteListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Boolean outcome stays in Results for the args type to expose.
                RaiseEvent DeleteListCompleted(Me, New DeleteListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/DeleteListIssue", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteListIssue(ByVal issueId As Integer, ByVal listId As Integer, ByVal userName As String, ByVal password As String) As Boolean
            ' Both ids are Integers, so swapping them still serializes without error. With issueId
            ' 12 and listId 3 the array must be {12, 3, userName, password}; reversing them sends
            ' a different pair.
            Dim results() As Object = Me.Invoke("DeleteListIssue", New Object() {issueId, listId, userName, password})
            ' True or False comes from element 0; Nothing would also read as False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteListIssueAsync(ByVal issueId As Integer, ByVal listId As Integer, ByVal userName As String, ByVal password As String)
            ' Forwards all four values with a Nothing state.
            Me.DeleteListIssueAsync(issueId, listId, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteListIssueAsync(ByVal issueId As Integer, ByVal listId As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' A separate delegate field from DeleteList, so each delete completes to its own
            ' handler.
            If (Me.DeleteListIssueOperationCompleted Is Nothing) Then
                Me.DeleteListIssueOperationCompleted = AddressOf Me.OnDeleteListIssueOperationCompleted
            End If
            ' Array order matches the blocking DeleteListIssue exactly.
            Me.InvokeAsync("DeleteListIssue", New Object() {issueId, listId, userName, password}, Me.DeleteListIssueOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteListIssueOperationCompleted(ByVal arg As Object)
            ' No subscriber means the delete result is discarded.
            If (Not (Me.DeleteListIssueCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event data is built from the raw completion values.
                RaiseEvent DeleteListIssueCompleted(Me, New DeleteListIssueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/DeleteGroupUsers", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteGroupUsers(ByVal groupId As Integer, ByVal userName As String, ByVal password As String) As Boolean
            ' Sends the group id with the credentials; with groupId 4 the array is {4, userName,
            ' password}.
            Dim results() As Object = Me.Invoke("DeleteGroupUsers", New Object() {groupId, userName, password})
            ' The Boolean reply is the service's answer about the group membership delete.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteGroupUsersAsync(ByVal groupId As Integer, ByVal userName As String, ByVal password As String)
            ' Forwards with no user state.
            Me.DeleteGroupUsersAsync(groupId, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteGroupUsersAsync(ByVal groupId As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Lazily created once per instance.
            If (Me.DeleteGroupUsersOperationCompleted Is Nothing) Then
                Me.DeleteGroupUsersOperationCompleted = AddressOf Me.OnDeleteGroupUsersOperationCompleted
            End If
            ' Same order as the blocking DeleteGroupUsers.
            Me.InvokeAsync("DeleteGroupUsers", New Object() {groupId, userName, password}, Me.DeleteGroupUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteGroupUsersOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler exists.
            If (Not (Me.DeleteGroupUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error is set if the remote delete failed with a fault, so handlers should check
                ' it before the result.
                RaiseEvent DeleteGroupUsersCompleted(Me, New DeleteGroupUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/DeleteMail", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteMail(ByVal id As Integer, ByVal userName As String, ByVal password As String) As Boolean
            ' id identifies the mail to delete and is sent first, followed by the credentials.
            Dim results() As Object = Me.Invoke("DeleteMail", New Object() {id, userName, password})
            ' A Boolean result read from element 0, with Nothing becoming False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteMailAsync(ByVal id As Integer, ByVal userName As String, ByVal password As String)
            ' Forwards with a Nothing state.
            Me.DeleteMailAsync(id, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteMailAsync(ByVal id As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Callback delegate initialized on first use.
            If (Me.DeleteMailOperationCompleted Is Nothing) Then
                Me.DeleteMailOperationCompleted = AddressOf Me.OnDeleteMailOperationCompleted
            End If
            ' The array mirrors the blocking call's order.
            Me.InvokeAsync("DeleteMail", New Object() {id, userName, password}, Me.DeleteMailOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteMailOperationCompleted(ByVal arg As Object)
            ' The outcome is dropped when nobody subscribes.
            If (Not (Me.DeleteMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion for DeleteMailCompleted handlers.
                RaiseEvent DeleteMailCompleted(Me, New DeleteMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/DeleteNotification", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteNotification(ByVal userName As String, ByVal IssueId As Integer, ByVal password As String) As Object
            ' The username comes before IssueId here, and the return type is Object, so whatever
            ' the service sends is passed back without a fixed type.
            Dim results() As Object = Me.Invoke("DeleteNotification", New Object() {userName, IssueId, password})
            ' CType to Object does not convert anything, so callers receive the deserialized value
            ' as it is and must check its type, or test for Nothing, themselves.
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteNotificationAsync(ByVal userName As String, ByVal IssueId As Integer, ByVal password As String)
            ' Keeps the userName, IssueId, password order when forwarding.
            Me.DeleteNotificationAsync(userName, IssueId, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteNotificationAsync(ByVal userName As String, ByVal IssueId As Integer, ByVal password As String, ByVal userState As Object)
            ' Same one-time delegate setup as every other operation here.
            If (Me.DeleteNotificationOperationCompleted Is Nothing) Then
                Me.DeleteNotificationOperationCompleted = AddressOf Me.OnDeleteNotificationOperationCompleted
            End If
            ' The async request uses the same order as the blocking DeleteNotification.
            Me.InvokeAsync("DeleteNotification", New Object() {userName, IssueId, password}, Me.DeleteNotificationOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteNotificationOperationCompleted(ByVal arg As Object)
            ' Without a handler the untyped result is discarded.
            If (Not (Me.DeleteNotificationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The untyped result stays in Results for the args type to expose.
                RaiseEvent DeleteNotificationCompleted(Me, New DeleteNotificationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
