' Wraps remote SOAP operations of the issue tracking service as client calls, each of which
' returns a DataTable of lists, lookup values or details of one issue. The operations follow one
' pattern. A synchronous function sends its arguments through Invoke and casts the first result. A
' short Async overload forwards with no user state. The full Async overload creates a completion
' delegate once and starts InvokeAsync, and a private completion handler turns the library's
' InvokeCompletedEventArgs into a typed Completed event. The operation name string ties these
' together, because the protocol base class looks up the method of that name in this class to
' shape the request message.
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
        ''' Starts the SelectPriorityCountPerProject operation without blocking. The completion
        ''' event hands userState back unchanged, so a caller running several requests at once can
        ''' tell their results apart, for example by passing a distinct object for each request.
        ''' </summary>
        Public Overloads Sub SelectPriorityCountPerProjectAsync(username As String, password As String, userState As Object)
            ' The completion delegate is built only on the first asynchronous call of this
            ' operation and is then reused for every later call on this proxy instance. The field
            ' keeps that delegate for the life of the proxy.
            If (Me.SelectPriorityCountPerProjectOperationCompleted Is Nothing) Then
                Me.SelectPriorityCountPerProjectOperationCompleted = AddressOf Me.OnSelectPriorityCountPerProjectOperationCompleted
            End If
            ' The argument array must list values in the same order and number as the parameters
            ' of the method of this name, because the base class serializes them positionally;
            ' here that is username then password. InvokeAsync returns at once and later calls the
            ' stored delegate with an InvokeCompletedEventArgs.
            Me.InvokeAsync("SelectPriorityCountPerProject", New Object() {username, password}, Me.SelectPriorityCountPerProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion from InvokeAsync and republishes it as the typed
        ''' SelectPriorityCountPerProjectCompleted event. arg is declared as Object because the
        ''' SendOrPostCallback delegate that InvokeAsync takes passes an Object.
        ''' </summary>
        Private Sub OnSelectPriorityCountPerProjectOperationCompleted(arg As Object)
            ' SelectPriorityCountPerProjectCompletedEvent is the hidden field that Visual Basic
            ' generates to hold the event's handlers. When it is Nothing, no one has subscribed,
            ' and the outcome is discarded without being raised, including any error or
            ' cancellation.
            If (Not (Me.SelectPriorityCountPerProjectCompletedEvent) Is Nothing) Then
                ' The cast depends on InvokeAsync passing an InvokeCompletedEventArgs to its
                ' callback. If this handler were wired to any other source that passes a different
                ' object, it would throw InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the raw response values, Error holds the exception if the call
                ' failed, Cancelled tells whether the call was cancelled, and UserState is the
                ' object given to the Async call. All four go into the typed arguments so a
                ' handler reads them from one object.
                RaiseEvent SelectPriorityCountPerProjectCompleted(Me, New SelectPriorityCountPerProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Maps the function onto a document/literal SOAP operation. The first argument is the
        ''' SOAPAction value sent with the request, and the two namespaces qualify the request and
        ''' response wrapper elements. Wrapped means the parameters travel as child elements of an
        ''' element named after the method. These values must match the service description, or the
        ''' server will not recognise the message.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectTypeCountPerProject", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectTypeCountPerProject(username As String, password As String) As System.Data.DataTable
            ' Invoke blocks the calling thread until the response arrives. A SOAP fault comes back
            ' as a thrown SoapException and a transport failure as a WebException, so callers that
            ' must stay responsive use the Async overloads instead.
            Dim results() As Object = Me.Invoke("SelectTypeCountPerProject", New Object() {username, password})
            ' Element 0 of the results array is the operation's return value. If the response
            ' carries no table, the cast yields Nothing; if it carries another type, CType throws
            ' InvalidCastException.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state. Handlers therefore cannot use UserState to tell apart
        ''' overlapping calls started through this overload.
        ''' </summary>
        Public Overloads Sub SelectTypeCountPerProjectAsync(username As String, password As String)
            Me.SelectTypeCountPerProjectAsync(username, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Gives the caller control of userState, which the completion event returns untouched.
        ''' </summary>
        Public Overloads Sub SelectTypeCountPerProjectAsync(username As String, password As String, userState As Object)
            ' Creates the delegate once per instance so that repeated calls do not allocate a new
            ' one.
            If (Me.SelectTypeCountPerProjectOperationCompleted Is Nothing) Then
                Me.SelectTypeCountPerProjectOperationCompleted = AddressOf Me.OnSelectTypeCountPerProjectOperationCompleted
            End If
            ' Uses the same operation name as the synchronous SelectTypeCountPerProject, whose
            ' attribute supplies the message shape for both paths. If that function is renamed
            ' without changing this string, the asynchronous call breaks as well.
            Me.InvokeAsync("SelectTypeCountPerProject", New Object() {username, password}, Me.SelectTypeCountPerProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the SelectTypeCountPerProject request finishes, whether it succeeded, failed
        ''' or was cancelled.
        ''' </summary>
        Private Sub OnSelectTypeCountPerProjectOperationCompleted(arg As Object)
            ' Checking the event's backing field first avoids building event arguments that no
            ' handler would receive.
            If (Not (Me.SelectTypeCountPerProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers run where the base class marshals the callback. For a call started on a
                ' thread that has a synchronization context, such as a UI thread, that is the
                ' starting thread, so handlers may update controls directly.
                RaiseEvent SelectTypeCountPerProjectCompleted(Me, New SelectTypeCountPerProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The first operation in this file to take a key ahead of the credentials. The order
        ''' listId, userName, password is part of the wire contract because Invoke serializes the
        ''' array in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectListIssuesByListId", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectListIssuesByListId(listId As Integer, userName As String, password As String) As System.Data.DataTable
            ' Example: SelectListIssuesByListId(7, "u", "p") sends a wrapper element with children
            ' listId, userName and password holding 7, u and p, then returns the table found in
            ' results(0).
            Dim results() As Object = Me.Invoke("SelectListIssuesByListId", New Object() {listId, userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards with a userState of Nothing.
        ''' </summary>
        Public Overloads Sub SelectListIssuesByListIdAsync(listId As Integer, userName As String, password As String)
            Me.SelectListIssuesByListIdAsync(listId, userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate and InvokeAsync pattern, with the list key added to the arguments.
        ''' </summary>
        Public Overloads Sub SelectListIssuesByListIdAsync(listId As Integer, userName As String, password As String, userState As Object)
            If (Me.SelectListIssuesByListIdOperationCompleted Is Nothing) Then
                Me.SelectListIssuesByListIdOperationCompleted = AddressOf Me.OnSelectListIssuesByListIdOperationCompleted
            End If
            ' listId is boxed into the Object array when this line runs. The request therefore
            ' carries the value at call time, and later changes to the caller's variable do not
            ' affect it.
            Me.InvokeAsync("SelectListIssuesByListId", New Object() {listId, userName, password}, Me.SelectListIssuesByListIdOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the library completion into the typed SelectListIssuesByListIdCompleted event.
        ''' </summary>
        Private Sub OnSelectListIssuesByListIdOperationCompleted(arg As Object)
            If (Not (Me.SelectListIssuesByListIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error is set instead of a result when the call failed. A handler should check
                ' Error and Cancelled before it reads the result from these arguments.
                RaiseEvent SelectListIssuesByListIdCompleted(Me, New SelectListIssuesByListIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches lists using only the credentials. As with the other operations here, the
        ''' credentials travel as ordinary message parameters on every call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectLists", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectLists(username As String, password As String) As System.Data.DataTable
            ' Blocks until the service replies; the two-element array matches the username,
            ' password signature above.
            Dim results() As Object = Me.Invoke("SelectLists", New Object() {username, password})
            ' Returns Nothing rather than throwing if the reply carries no table.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Shortcut that passes no user state.
        ''' </summary>
        Public Overloads Sub SelectListsAsync(username As String, password As String)
            Me.SelectListsAsync(username, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' The three Async overload pairs above and below differ only in operation name and
        ''' argument list, so each has its own delegate field and event.
        ''' </summary>
        Public Overloads Sub SelectListsAsync(username As String, password As String, userState As Object)
            If (Me.SelectListsOperationCompleted Is Nothing) Then
                Me.SelectListsOperationCompleted = AddressOf Me.OnSelectListsOperationCompleted
            End If
            ' Starts the SelectLists call. The result arrives only through SelectListsCompleted,
            ' so subscribe before calling.
            Me.InvokeAsync("SelectLists", New Object() {username, password}, Me.SelectListsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SelectLists.
        ''' </summary>
        Private Sub OnSelectListsOperationCompleted(arg As Object)
            ' Without a subscriber, the finished call produces no visible effect at all.
            If (Not (Me.SelectListsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectListsCompleted(Me, New SelectListsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the priority lookup table. Like the other credential-only lookups here, it takes
        ''' no filter, so whatever filtering applies is decided by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectPriorities", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectPriorities(userName As String, password As String) As System.Data.DataTable
            ' The argument names differ in case from SelectLists (userName here, username there).
            ' Because the wrapped message uses parameter names as element names, that case must
            ' match what the service expects.
            Dim results() As Object = Me.Invoke("SelectPriorities", New Object() {userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub SelectPrioritiesAsync(userName As String, password As String)
            Me.SelectPrioritiesAsync(userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts SelectPriorities asynchronously through a delegate created once per instance.
        ''' </summary>
        Public Overloads Sub SelectPrioritiesAsync(userName As String, password As String, userState As Object)
            If (Me.SelectPrioritiesOperationCompleted Is Nothing) Then
                Me.SelectPrioritiesOperationCompleted = AddressOf Me.OnSelectPrioritiesOperationCompleted
            End If
            ' The operation string matches the synchronous function above, which InvokeAsync uses
            ' for serialization metadata.
            Me.InvokeAsync("SelectPriorities", New Object() {userName, password}, Me.SelectPrioritiesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SelectPrioritiesCompleted if anyone listens.
        ''' </summary>
        Private Sub OnSelectPrioritiesOperationCompleted(arg As Object)
            If (Not (Me.SelectPrioritiesCompletedEvent) Is Nothing) Then
                ' Converts the base class result object before wrapping it.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectPrioritiesCompleted(Me, New SelectPrioritiesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes an issues string before the credentials. The proxy passes it through unchanged, so
        ''' its content and format are decided by the service, not checked here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectResolutions", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectResolutions(issues As String, userName As String, password As String) As System.Data.DataTable
            ' Three-element array in the order issues, userName, password, matching the signature.
            Dim results() As Object = Me.Invoke("SelectResolutions", New Object() {issues, userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards with no user state.
        ''' </summary>
        Public Overloads Sub SelectResolutionsAsync(issues As String, userName As String, password As String)
            Me.SelectResolutionsAsync(issues, userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form of SelectResolutions; the issues string goes into the request exactly
        ''' as given.
        ''' </summary>
        Public Overloads Sub SelectResolutionsAsync(issues As String, userName As String, password As String, userState As Object)
            If (Me.SelectResolutionsOperationCompleted Is Nothing) Then
                Me.SelectResolutionsOperationCompleted = AddressOf Me.OnSelectResolutionsOperationCompleted
            End If
            ' An empty or Nothing issues value is sent as is, because nothing here validates it.
            Me.InvokeAsync("SelectResolutions", New Object() {issues, userName, password}, Me.SelectResolutionsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SelectResolutions.
        ''' </summary>
        Private Sub OnSelectResolutionsOperationCompleted(arg As Object)
            If (Not (Me.SelectResolutionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments carry the outcome to SelectResolutionsCompleted subscribers.
                RaiseEvent SelectResolutionsCompleted(Me, New SelectResolutionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Credential-only lookup returning the table for SelectAllStatus.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectAllStatus", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectAllStatus(userName As String, password As String) As System.Data.DataTable
            ' Blocks until the response or a thrown fault.
            Dim results() As Object = Me.Invoke("SelectAllStatus", New Object() {userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Passes Nothing for the user state.
        ''' </summary>
        Public Overloads Sub SelectAllStatusAsync(userName As String, password As String)
            Me.SelectAllStatusAsync(userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern, bound to the SelectAllStatus operation and its own delegate field.
        ''' </summary>
        Public Overloads Sub SelectAllStatusAsync(userName As String, password As String, userState As Object)
            If (Me.SelectAllStatusOperationCompleted Is Nothing) Then
                Me.SelectAllStatusOperationCompleted = AddressOf Me.OnSelectAllStatusOperationCompleted
            End If
            ' The operation name keys the call. The delegate is specific to this operation, so
            ' completions of different operations never reach each other's handlers.
            Me.InvokeAsync("SelectAllStatus", New Object() {userName, password}, Me.SelectAllStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SelectAllStatus.
        ''' </summary>
        Private Sub OnSelectAllStatusOperationCompleted(arg As Object)
            If (Not (Me.SelectAllStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectAllStatusCompleted(Me, New SelectAllStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Credential-only lookup for SelectOpenStatus. It is a separate operation from
        ''' SelectAllStatus, with its own action, delegate and event.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectOpenStatus", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectOpenStatus(userName As String, password As String) As System.Data.DataTable
            ' Returns the first response element cast to DataTable.
            Dim results() As Object = Me.Invoke("SelectOpenStatus", New Object() {userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards with a userState of Nothing.
        ''' </summary>
        Public Overloads Sub SelectOpenStatusAsync(userName As String, password As String)
            Me.SelectOpenStatusAsync(userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts SelectOpenStatus without blocking.
        ''' </summary>
        Public Overloads Sub SelectOpenStatusAsync(userName As String, password As String, userState As Object)
            If (Me.SelectOpenStatusOperationCompleted Is Nothing) Then
                Me.SelectOpenStatusOperationCompleted = AddressOf Me.OnSelectOpenStatusOperationCompleted
            End If
            ' Only two arguments, so the service method must take exactly userName and password.
            Me.InvokeAsync("SelectOpenStatus", New Object() {userName, password}, Me.SelectOpenStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SelectOpenStatusCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnSelectOpenStatusOperationCompleted(arg As Object)
            If (Not (Me.SelectOpenStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectOpenStatusCompleted(Me, New SelectOpenStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the issue type lookup table for the given credentials.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectTypes", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectTypes(userName As String, password As String) As System.Data.DataTable
            ' Synchronous call; exceptions from the transport or a SOAP fault propagate to the
            ' caller.
            Dim results() As Object = Me.Invoke("SelectTypes", New Object() {userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Shortcut overload without user state.
        ''' </summary>
        Public Overloads Sub SelectTypesAsync(userName As String, password As String)
            Me.SelectTypesAsync(userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous SelectTypes, reusing one completion delegate per proxy.
        ''' </summary>
        Public Overloads Sub SelectTypesAsync(userName As String, password As String, userState As Object)
            If (Me.SelectTypesOperationCompleted Is Nothing) Then
                Me.SelectTypesOperationCompleted = AddressOf Me.OnSelectTypesOperationCompleted
            End If
            ' Queues the request and returns immediately.
            Me.InvokeAsync("SelectTypes", New Object() {userName, password}, Me.SelectTypesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SelectTypes.
        ''' </summary>
        Private Sub OnSelectTypesOperationCompleted(arg As Object)
            If (Not (Me.SelectTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers read Error, Cancelled and UserState from the typed arguments.
                RaiseEvent SelectTypesCompleted(Me, New SelectTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like SelectResolutions, takes an issues string that is passed through untouched ahead of
        ''' the credentials.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectMileStonesByIssues", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectMileStonesByIssues(issues As String, userName As String, password As String) As System.Data.DataTable
            ' The array order issues, userName, password must stay in line with the parameter
            ' list.
            Dim results() As Object = Me.Invoke("SelectMileStonesByIssues", New Object() {issues, userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards with no user state.
        ''' </summary>
        Public Overloads Sub SelectMileStonesByIssuesAsync(issues As String, userName As String, password As String)
            Me.SelectMileStonesByIssuesAsync(issues, userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous SelectMileStonesByIssues.
        ''' </summary>
        Public Overloads Sub SelectMileStonesByIssuesAsync(issues As String, userName As String, password As String, userState As Object)
            If (Me.SelectMileStonesByIssuesOperationCompleted Is Nothing) Then
                Me.SelectMileStonesByIssuesOperationCompleted = AddressOf Me.OnSelectMileStonesByIssuesOperationCompleted
            End If
            ' Sends the same three values as the synchronous form.
            Me.InvokeAsync("SelectMileStonesByIssues", New Object() {issues, userName, password}, Me.SelectMileStonesByIssuesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SelectMileStonesByIssues.
        ''' </summary>
        Private Sub OnSelectMileStonesByIssuesOperationCompleted(arg As Object)
            If (Not (Me.SelectMileStonesByIssuesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectMileStonesByIssuesCompleted(Me, New SelectMileStonesByIssuesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The per-issue operations from here on share one signature, issueId followed by the
        ''' credentials, and differ only in the operation name. That name must be spelled
        ''' identically in the SOAP action, the Invoke string and the InvokeAsync string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectComments", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectComments(issueId As Integer, userName As String, password As String) As System.Data.DataTable
            ' Example: SelectComments(42, "u", "p") sends issueId 42 with the credentials and
            ' returns that issue's comment table from results(0).
            Dim results() As Object = Me.Invoke("SelectComments", New Object() {issueId, userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub SelectCommentsAsync(issueId As Integer, userName As String, password As String)
            Me.SelectCommentsAsync(issueId, userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous SelectComments for one issue.
        ''' </summary>
        Public Overloads Sub SelectCommentsAsync(issueId As Integer, userName As String, password As String, userState As Object)
            If (Me.SelectCommentsOperationCompleted Is Nothing) Then
                Me.SelectCommentsOperationCompleted = AddressOf Me.OnSelectCommentsOperationCompleted
            End If
            ' issueId is boxed by value into the argument array.
            Me.InvokeAsync("SelectComments", New Object() {issueId, userName, password}, Me.SelectCommentsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SelectComments.
        ''' </summary>
        Private Sub OnSelectCommentsOperationCompleted(arg As Object)
            If (Not (Me.SelectCommentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the outcome on to SelectCommentsCompleted handlers.
                RaiseEvent SelectCommentsCompleted(Me, New SelectCommentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the attachment table for one issue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectAttachments", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectAttachments(issueId As Integer, userName As String, password As String) As System.Data.DataTable
            ' Same positional issueId, userName, password array as the other per-issue calls.
            Dim results() As Object = Me.Invoke("SelectAttachments", New Object() {issueId, userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards without user state.
        ''' </summary>
        Public Overloads Sub SelectAttachmentsAsync(issueId As Integer, userName As String, password As String)
            Me.SelectAttachmentsAsync(issueId, userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous SelectAttachments.
        ''' </summary>
        Public Overloads Sub SelectAttachmentsAsync(issueId As Integer, userName As String, password As String, userState As Object)
            If (Me.SelectAttachmentsOperationCompleted Is Nothing) Then
                Me.SelectAttachmentsOperationCompleted = AddressOf Me.OnSelectAttachmentsOperationCompleted
            End If
            ' Returns at once; the table arrives through SelectAttachmentsCompleted.
            Me.InvokeAsync("SelectAttachments", New Object() {issueId, userName, password}, Me.SelectAttachmentsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SelectAttachments.
        ''' </summary>
        Private Sub OnSelectAttachmentsOperationCompleted(arg As Object)
            If (Not (Me.SelectAttachmentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectAttachmentsCompleted(Me, New SelectAttachmentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the history table for one issue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectHistory", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectHistory(issueId As Integer, userName As String, password As String) As System.Data.DataTable
            ' Blocks until the history table or a fault comes back.
            Dim results() As Object = Me.Invoke("SelectHistory", New Object() {issueId, userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub SelectHistoryAsync(issueId As Integer, userName As String, password As String)
            Me.SelectHistoryAsync(issueId, userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous SelectHistory with a delegate created on first use.
        ''' </summary>
        Public Overloads Sub SelectHistoryAsync(issueId As Integer, userName As String, password As String, userState As Object)
            If (Me.SelectHistoryOperationCompleted Is Nothing) Then
                Me.SelectHistoryOperationCompleted = AddressOf Me.OnSelectHistoryOperationCompleted
            End If
            ' Uses the SelectHistory name so the base class finds the attributed synchronous
            ' method for serialization.
            Me.InvokeAsync("SelectHistory", New Object() {issueId, userName, password}, Me.SelectHistoryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SelectHistory.
        ''' </summary>
        Private Sub OnSelectHistoryOperationCompleted(arg As Object)
            If (Not (Me.SelectHistoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectHistoryCompleted(Me, New SelectHistoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the notification table for one issue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectNotifications", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectNotifications(issueId As Integer, userName As String, password As String) As System.Data.DataTable
            ' Positional arguments, with issueId first.
            Dim results() As Object = Me.Invoke("SelectNotifications", New Object() {issueId, userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards with no user state.
        ''' </summary>
        Public Overloads Sub SelectNotificationsAsync(issueId As Integer, userName As String, password As String)
            Me.SelectNotificationsAsync(issueId, userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous SelectNotifications.
        ''' </summary>
        Public Overloads Sub SelectNotificationsAsync(issueId As Integer, userName As String, password As String, userState As Object)
            If (Me.SelectNotificationsOperationCompleted Is Nothing) Then
                Me.SelectNotificationsOperationCompleted = AddressOf Me.OnSelectNotificationsOperationCompleted
            End If
            ' Starts the request and returns immediately.
            Me.InvokeAsync("SelectNotifications", New Object() {issueId, userName, password}, Me.SelectNotificationsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SelectNotifications.
        ''' </summary>
        Private Sub OnSelectNotificationsOperationCompleted(arg As Object)
            If (Not (Me.SelectNotificationsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectNotificationsCompleted(Me, New SelectNotificationsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the sub-issue table for one issue. SelectParentIssues below has the same shape
        ''' and is a separate operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectSubIssues", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectSubIssues(issueId As Integer, userName As String, password As String) As System.Data.DataTable
            ' Sends issueId and the credentials and casts the first result.
            Dim results() As Object = Me.Invoke("SelectSubIssues", New Object() {issueId, userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Shortcut without user state.
        ''' </summary>
        Public Overloads Sub SelectSubIssuesAsync(issueId As Integer, userName As String, password As String)
            Me.SelectSubIssuesAsync(issueId, userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous SelectSubIssues.
        ''' </summary>
        Public Overloads Sub SelectSubIssuesAsync(issueId As Integer, userName As String, password As String, userState As Object)
            If (Me.SelectSubIssuesOperationCompleted Is Nothing) Then
                Me.SelectSubIssuesOperationCompleted = AddressOf Me.OnSelectSubIssuesOperationCompleted
            End If
            ' The delegate field is the one dedicated to SelectSubIssues, so its completion is
            ' raised only as SelectSubIssuesCompleted.
            Me.InvokeAsync("SelectSubIssues", New Object() {issueId, userName, password}, Me.SelectSubIssuesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SelectSubIssues.
        ''' </summary>
        Private Sub OnSelectSubIssuesOperationCompleted(arg As Object)
            If (Not (Me.SelectSubIssuesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectSubIssuesCompleted(Me, New SelectSubIssuesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the parent issue table for one issue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectParentIssues", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectParentIssues(issueId As Integer, userName As String, password As String) As System.Data.DataTable
            ' Same three-element positional array as the sub-issue call.
            Dim results() As Object = Me.Invoke("SelectParentIssues", New Object() {issueId, userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub SelectParentIssuesAsync(issueId As Integer, userName As String, password As String)
            Me.SelectParentIssuesAsync(issueId, userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous SelectParentIssues.
        ''' </summary>
        Public Overloads Sub SelectParentIssuesAsync(issueId As Integer, userName As String, password As String, userState As Object)
            If (Me.SelectParentIssuesOperationCompleted Is Nothing) Then
                Me.SelectParentIssuesOperationCompleted = AddressOf Me.OnSelectParentIssuesOperationCompleted
            End If
            ' Queues the parent issue request.
            Me.InvokeAsync("SelectParentIssues", New Object() {issueId, userName, password}, Me.SelectParentIssuesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SelectParentIssues.
        ''' </summary>
        Private Sub OnSelectParentIssuesOperationCompleted(arg As Object)
            If (Not (Me.SelectParentIssuesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectParentIssuesCompleted(Me, New SelectParentIssuesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the revision table for one issue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectRevision", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectRevision(issueId As Integer, userName As String, password As String) As System.Data.DataTable
            ' Blocks until the revision table or a fault comes back.
            Dim results() As Object = Me.Invoke("SelectRevision", New Object() {issueId, userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards without user state.
        ''' </summary>
        Public Overloads Sub SelectRevisionAsync(issueId As Integer, userName As String, password As String)
            Me.SelectRevisionAsync(issueId, userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous SelectRevision.
        ''' </summary>
        Public Overloads Sub SelectRevisionAsync(issueId As Integer, userName As String, password As String, userState As Object)
            If (Me.SelectRevisionOperationCompleted Is Nothing) Then
                Me.SelectRevisionOperationCompleted = AddressOf Me.OnSelectRevisionOperationCompleted
            End If
            ' Starts the revision request under its own operation name.
            Me.InvokeAsync("SelectRevision", New Object() {issueId, userName, password}, Me.SelectRevisionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SelectRevision.
        ''' </summary>
        Private Sub OnSelectRevisionOperationCompleted(arg As Object)
            If (Not (Me.SelectRevisionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectRevisionCompleted(Me, New SelectRevisionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the work report table for one issue, using the same issueId and credentials
        ''' signature.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.issuetracker.example/SelectWorkReports", RequestNamespace:="http://www.issuetracker.example/", ResponseNamespace:="http://www.issuetracker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectWorkReports(issueId As Integer, userName As String, password As String) As System.Data.DataTable
            ' Synchronous call; element 0 of the reply is the work report table.
            Dim results() As Object = Me.Invoke("SelectWorkReports", New Object() {issueId, userName, password})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards with no user state to the overload below.
        ''' </summary>
        Public Overloads Sub SelectWorkReportsAsync(issueId As Integer, userName As String, password As String)
            Me.SelectWorkReportsAsync(issueId, userName, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous SelectWorkReports; userState comes back in the completion arguments.
        ''' </summary>
        Public Overloads Sub SelectWorkReportsAsync(issueId As Integer, userName As String, password As String, userState As Object)
            ' The delegate is created on the first asynchronous call and then reused.
            If (Me.SelectWorkReportsOperationCompleted Is Nothing) Then
                Me.SelectWorkReportsOperationCompleted = AddressOf Me.OnSelectWorkReportsOperationCompleted
            End If
            ' Starts the SelectWorkReports request and returns without waiting.
            Me.InvokeAsync("SelectWorkReports", New Object() {issueId, userName, password}, Me.SelectWorkReportsOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
