' Client-side proxy calls to a remote SOAP service that return DataTables of milestones, list
' issues, projects, project users, general data, and counts by status, priority and type, both
' overall and per project. Each operation has the same shape: a blocking function that calls
' Invoke with its arguments in signature order and casts the first result to a DataTable, a short
' Async overload that forwards Nothing as the user state, a full Async overload that caches a
' completion callback in a per-operation field and calls InvokeAsync, and a private handler that
' wraps the InvokeCompletedEventArgs and raises the matching Completed event. Every call shown
' sends a user name and password with the operation's own arguments. The endpoint URL, timeout and
' similar settings inherited from SoapHttpClientProtocol apply to every call made through one
' instance.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BugNetWebService
    
    Partial Public Class BugNetService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Visual Basic creates a hidden backing field for each event, named after the event with
        ''' an Event suffix. The completion handlers below test that field against Nothing to learn
        ''' whether anyone is subscribed.
        ''' </summary>
        Public Event UpdateResolutionCompleted As UpdateResolutionCompletedEventHandler
        
        Public Event UpdateMileStoneCompleted As UpdateMileStoneCompletedEventHandler
        
        ''' <summary>
        ''' The SOAP action and the request and response namespaces must match the service contract
        ''' exactly. Document/literal wrapped means the parameters are serialized as child elements
        ''' of a single wrapper element named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/SelectMileStones", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectMileStones(ByVal project As Integer, ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' Invoke finds this method by the name string and serializes the array positionally
            ' against its parameters. The string, the array order and the signature must therefore
            ' change together. The call blocks until the response arrives, and a SOAP fault
            ' surfaces here as an exception.
            Dim results() As Object = Me.Invoke("SelectMileStones", New Object() {project, userName, password})
            ' Index 0 holds the operation's return value. CType passes Nothing through unchanged
            ' and throws InvalidCastException if the deserialized value is not a DataTable.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub SelectMileStonesAsync(ByVal project As Integer, ByVal userName As String, ByVal password As String)
            ' With Nothing as userState, the completed event carries no caller token. Overlapping
            ' calls started through this overload cannot be told apart inside the handler.
            Me.SelectMileStonesAsync(project, userName, password, Nothing)
        End Sub
        
        Public Overloads Sub SelectMileStonesAsync(ByVal project As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' The callback delegate is created on the first asynchronous call and kept in the
            ' field. Later calls reuse it instead of building a new delegate each time.
            If (Me.SelectMileStonesOperationCompleted Is Nothing) Then
                Me.SelectMileStonesOperationCompleted = AddressOf Me.OnSelectMileStonesOperationCompleted
            End If
            ' InvokeAsync returns at once. When a response, an error or a cancellation arrives,
            ' the cached callback is posted through the synchronization context captured when the
            ' call started, so UI callers receive it on their own thread.
            Me.InvokeAsync("SelectMileStones", New Object() {project, userName, password}, Me.SelectMileStonesOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectMileStonesOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, the outcome is discarded without building event args, and
            ' any error from the call goes unnoticed.
            If (Not (Me.SelectMileStonesCompletedEvent) Is Nothing) Then
                ' The cast relies on InvokeAsync passing InvokeCompletedEventArgs as the callback
                ' argument.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged. A handler
                ' should inspect Error and Cancelled before it relies on the result.
                RaiseEvent SelectMileStonesCompleted(Me, New SelectMileStonesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The call takes four parameters, so the wrapper element carries listId and filtertext
        ''' ahead of the credentials.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/SelectListIssues", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectListIssues(ByVal listId As Integer, ByVal filtertext As String, ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' For example, SelectListIssues(7, "open", "u", "p") builds {7, "open", "u", "p"},
            ' which Invoke maps onto listId, filtertext, userName and password in that order.
            ' Swapping two entries here would send them under the wrong element names.
            Dim results() As Object = Me.Invoke("SelectListIssues", New Object() {listId, filtertext, userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub SelectListIssuesAsync(ByVal listId As Integer, ByVal filtertext As String, ByVal userName As String, ByVal password As String)
            ' Forwards to the five-argument overload with no user state.
            Me.SelectListIssuesAsync(listId, filtertext, userName, password, Nothing)
        End Sub
        
        Public Overloads Sub SelectListIssuesAsync(ByVal listId As Integer, ByVal filtertext As String, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Each operation has its own callback field and handler, so a list-issues completion
            ' cannot raise a milestones event.
            If (Me.SelectListIssuesOperationCompleted Is Nothing) Then
                Me.SelectListIssuesOperationCompleted = AddressOf Me.OnSelectListIssuesOperationCompleted
            End If
            ' The argument array must mirror the synchronous call's array, because both are
            ' matched against the same attributed SelectListIssues signature.
            Me.InvokeAsync("SelectListIssues", New Object() {listId, filtertext, userName, password}, Me.SelectListIssuesOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectListIssuesOperationCompleted(ByVal arg As Object)
            ' Checking the backing field avoids allocating event args when nobody listens.
            If (Not (Me.SelectListIssuesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' SelectListIssuesCompletedEventArgs receives the raw results array, so its first
                ' element is the DataTable the synchronous version would have returned.
                RaiseEvent SelectListIssuesCompleted(Me, New SelectListIssuesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Only credentials are sent. The columns of the returned table are decided by the server,
        ''' not by this proxy.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/SelectProjects", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectProjects(ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' The two-element array {userName, password} lines up with the two parameters of this
            ' function.
            Dim results() As Object = Me.Invoke("SelectProjects", New Object() {userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub SelectProjectsAsync(ByVal userName As String, ByVal password As String)
            ' A convenience overload that supplies Nothing for userState.
            Me.SelectProjectsAsync(userName, password, Nothing)
        End Sub
        
        Public Overloads Sub SelectProjectsAsync(ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' The callback is created lazily, so an instance that never uses the async path never
            ' assigns this field.
            If (Me.SelectProjectsOperationCompleted Is Nothing) Then
                Me.SelectProjectsOperationCompleted = AddressOf Me.OnSelectProjectsOperationCompleted
            End If
            ' The call completes through OnSelectProjectsOperationCompleted, never by a return
            ' value here.
            Me.InvokeAsync("SelectProjects", New Object() {userName, password}, Me.SelectProjectsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectProjectsOperationCompleted(ByVal arg As Object)
            ' The handler runs once per completed call, including failed and cancelled calls.
            If (Not (Me.SelectProjectsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers receive this proxy as sender, followed by the wrapped outcome.
                RaiseEvent SelectProjectsCompleted(Me, New SelectProjectsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter list matches SelectProjects, and only the operation name and SOAP action
        ''' differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/SelectProjectUsers", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectProjectUsers(ByVal userName As String, ByVal password As String) As System.Data.DataTable
            ' The operation name string selects both the SOAP action and the wrapper element, so a
            ' typo would target a different or nonexistent operation.
            Dim results() As Object = Me.Invoke("SelectProjectUsers", New Object() {userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub SelectProjectUsersAsync(ByVal userName As String, ByVal password As String)
            ' Forwards with Nothing as userState.
            Me.SelectProjectUsersAsync(userName, password, Nothing)
        End Sub
        
        Public Overloads Sub SelectProjectUsersAsync(ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Repeated calls reuse one cached delegate, so many requests can be in flight, each
            ' reporting through the same handler.
            If (Me.SelectProjectUsersOperationCompleted Is Nothing) Then
                Me.SelectProjectUsersOperationCompleted = AddressOf Me.OnSelectProjectUsersOperationCompleted
            End If
            ' Arguments go in the same order as in the synchronous SelectProjectUsers.
            Me.InvokeAsync("SelectProjectUsers", New Object() {userName, password}, Me.SelectProjectUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectProjectUsersOperationCompleted(ByVal arg As Object)
            ' Without subscribers, the result of this call is dropped silently.
            If (Not (Me.SelectProjectUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The UserState given to the five-argument Async overload comes back here, so it
                ' can be used to match a response to its request.
                RaiseEvent SelectProjectUsersCompleted(Me, New SelectProjectUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation and the count operations below spell the parameter username in lower
        ''' case. In wrapped literal style, parameter names become XML element names, so renaming a
        ''' parameter changes what is sent on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/SelectBugNetData", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectBugNetData(ByVal username As String, ByVal password As String) As System.Data.DataTable
            ' A failed cast or a fault raises an exception to the caller. No retry or fallback
            ' happens in this proxy.
            Dim results() As Object = Me.Invoke("SelectBugNetData", New Object() {username, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub SelectBugNetDataAsync(ByVal username As String, ByVal password As String)
            ' Forwards with no user state.
            Me.SelectBugNetDataAsync(username, password, Nothing)
        End Sub
        
        Public Overloads Sub SelectBugNetDataAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' The same lazy-cache pattern as the other operations, keyed to this operation's own
            ' field.
            If (Me.SelectBugNetDataOperationCompleted Is Nothing) Then
                Me.SelectBugNetDataOperationCompleted = AddressOf Me.OnSelectBugNetDataOperationCompleted
            End If
            ' The request travels with just the two credentials.
            Me.InvokeAsync("SelectBugNetData", New Object() {username, password}, Me.SelectBugNetDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectBugNetDataOperationCompleted(ByVal arg As Object)
            ' Skips event construction when the event has no handlers.
            If (Not (Me.SelectBugNetDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args wrap the full results array, with the DataTable in its first
                ' element.
                RaiseEvent SelectBugNetDataCompleted(Me, New SelectBugNetDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Counts are computed by the server. The proxy only transports the resulting table and
        ''' does no aggregation of its own.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/SelectStatusCount", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectStatusCount(ByVal username As String, ByVal password As String) As System.Data.DataTable
            ' Invoke serializes {username, password} under the element names username and
            ' password.
            Dim results() As Object = Me.Invoke("SelectStatusCount", New Object() {username, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub SelectStatusCountAsync(ByVal username As String, ByVal password As String)
            ' Forwards with Nothing as userState.
            Me.SelectStatusCountAsync(username, password, Nothing)
        End Sub
        
        Public Overloads Sub SelectStatusCountAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' A separate field per count operation keeps status, priority and type completions
            ' routed to their own events.
            If (Me.SelectStatusCountOperationCompleted Is Nothing) Then
                Me.SelectStatusCountOperationCompleted = AddressOf Me.OnSelectStatusCountOperationCompleted
            End If
            ' Completion arrives through OnSelectStatusCountOperationCompleted.
            Me.InvokeAsync("SelectStatusCount", New Object() {username, password}, Me.SelectStatusCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectStatusCountOperationCompleted(ByVal arg As Object)
            ' No subscribers means no event and no visible error.
            If (Not (Me.SelectStatusCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are forwarded together with any results.
                RaiseEvent SelectStatusCountCompleted(Me, New SelectStatusCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same contract as SelectStatusCount, and only the operation name differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/SelectPriorityCount", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectPriorityCount(ByVal username As String, ByVal password As String) As System.Data.DataTable
            ' The two-element argument array is matched to this function's parameters by position.
            Dim results() As Object = Me.Invoke("SelectPriorityCount", New Object() {username, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub SelectPriorityCountAsync(ByVal username As String, ByVal password As String)
            ' Convenience overload without user state.
            Me.SelectPriorityCountAsync(username, password, Nothing)
        End Sub
        
        Public Overloads Sub SelectPriorityCountAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' The delegate is cached after the first call.
            If (Me.SelectPriorityCountOperationCompleted Is Nothing) Then
                Me.SelectPriorityCountOperationCompleted = AddressOf Me.OnSelectPriorityCountOperationCompleted
            End If
            ' The call returns immediately, and the outcome comes through the completed event.
            Me.InvokeAsync("SelectPriorityCount", New Object() {username, password}, Me.SelectPriorityCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectPriorityCountOperationCompleted(ByVal arg As Object)
            ' Guards against raising an event with no handlers.
            If (Not (Me.SelectPriorityCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives the proxy as sender and the wrapped completion data.
                RaiseEvent SelectPriorityCountCompleted(Me, New SelectPriorityCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Type counts use the same credentials-only request as the other count operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/SelectTypeCount", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectTypeCount(ByVal username As String, ByVal password As String) As System.Data.DataTable
            ' Index 0 of the results holds the returned DataTable.
            Dim results() As Object = Me.Invoke("SelectTypeCount", New Object() {username, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub SelectTypeCountAsync(ByVal username As String, ByVal password As String)
            ' Forwards with Nothing as userState.
            Me.SelectTypeCountAsync(username, password, Nothing)
        End Sub
        
        Public Overloads Sub SelectTypeCountAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Lazily binds this operation's completion handler.
            If (Me.SelectTypeCountOperationCompleted Is Nothing) Then
                Me.SelectTypeCountOperationCompleted = AddressOf Me.OnSelectTypeCountOperationCompleted
            End If
            ' The argument order matches the synchronous SelectTypeCount.
            Me.InvokeAsync("SelectTypeCount", New Object() {username, password}, Me.SelectTypeCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectTypeCountOperationCompleted(ByVal arg As Object)
            ' Builds event args only when someone is subscribed.
            If (Not (Me.SelectTypeCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged.
                RaiseEvent SelectTypeCountCompleted(Me, New SelectTypeCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The per-project variants differ from the overall counts only in operation name. Any
        ''' grouping by project in the returned table is produced by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/SelectStatusCountPerProject", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectStatusCountPerProject(ByVal username As String, ByVal password As String) As System.Data.DataTable
            ' A fault or an unexpected result type surfaces here as an exception on the calling
            ' thread.
            Dim results() As Object = Me.Invoke("SelectStatusCountPerProject", New Object() {username, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub SelectStatusCountPerProjectAsync(ByVal username As String, ByVal password As String)
            ' Forwards to the userState overload with Nothing.
            Me.SelectStatusCountPerProjectAsync(username, password, Nothing)
        End Sub
        
        Public Overloads Sub SelectStatusCountPerProjectAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' A separate cached callback keeps per-project status completions apart from the
            ' overall status count.
            If (Me.SelectStatusCountPerProjectOperationCompleted Is Nothing) Then
                Me.SelectStatusCountPerProjectOperationCompleted = AddressOf Me.OnSelectStatusCountPerProjectOperationCompleted
            End If
            ' The request carries only the two credentials.
            Me.InvokeAsync("SelectStatusCountPerProject", New Object() {username, password}, Me.SelectStatusCountPerProjectOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectStatusCountPerProjectOperationCompleted(ByVal arg As Object)
            ' Without handlers, the completion is discarded.
            If (Not (Me.SelectStatusCountPerProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers get the per-project table through the wrapped results.
                RaiseEvent SelectStatusCountPerProjectCompleted(Me, New SelectStatusCountPerProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same credentials-only contract as SelectPriorityCount, aimed at the per-project
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/SelectPriorityCountPerProject", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectPriorityCountPerProject(ByVal username As String, ByVal password As String) As System.Data.DataTable
            ' Array order must track the signature, because Invoke binds by position.
            Dim results() As Object = Me.Invoke("SelectPriorityCountPerProject", New Object() {username, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub SelectPriorityCountPerProjectAsync(ByVal username As String, ByVal password As String)
            ' Passes Nothing as userState, so the completed event carries no caller token for this
            ' request.
            Me.SelectPriorityCountPerProjectAsync(username, password, Nothing)
        End Sub
        
    End Class
    
End Namespace
