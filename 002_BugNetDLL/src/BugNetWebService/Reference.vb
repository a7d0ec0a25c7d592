' Wraps a remote SOAP service as a client proxy built on SoapHttpClientProtocol, so callers use
' ordinary methods and events instead of writing XML. Most operations come in three parts: a
' blocking function that passes its arguments to Invoke as a positional array and casts element 0
' of the reply, a short Async overload that forwards with Nothing as user state, and a full Async
' overload that sends the same array through InvokeAsync. Each full Async overload creates its
' completion delegate once and stores it in the matching private field. That delegate turns the
' base class's InvokeCompletedEventArgs into a typed event-args object and raises the operation's
' event only when someone has subscribed. The CompletedEventArgs classes below hold the raw reply
' array and expose element 0 as a DataTable, after first rethrowing any error or cancellation of
' the call. Option Strict Off allows implicit narrowing, but every reply value is still converted
' explicitly with CType.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BugNetWebService
    
    Partial Public Class BugNetService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate for UpdateAssignedAsync. It starts as Nothing, is set on the first
        ''' asynchronous call and is then reused, so every pending UpdateAssigned call reports
        ''' through this one delegate.
        ''' </summary>
        Private UpdateAssignedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for UpdateListName completions, created lazily in the full Async overload; the
        ''' short overload reaches it by forwarding there.
        ''' </summary>
        Private UpdateListNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for UpdateGroupUsersAsync, created on first use and shared by all later
        ''' calls on this proxy instance.
        ''' </summary>
        Private UpdateGroupUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for UpdateGroupListsAsync; it stays Nothing until that method runs once.
        ''' </summary>
        Private UpdateGroupListsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for UpdateIssueStatusInternAsync, set on the first asynchronous status
        ''' update.
        ''' </summary>
        Private UpdateIssueStatusInternOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for UpdateDueDateEstimationAsync, set on first use.
        ''' </summary>
        Private UpdateDueDateEstimationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for TestLoginAsync, set on first use.
        ''' </summary>
        Private TestLoginOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for OpenAttachmentAsync, set on first use.
        ''' </summary>
        Private OpenAttachmentOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for DoNothingAsync, set on first use.
        ''' </summary>
        Private DoNothingOperationCompleted As System.Threading.SendOrPostCallback
        
        '''<remarks/>
        Public Event UpdateAssignedCompleted As UpdateAssignedCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateListNameCompleted As UpdateListNameCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateGroupUsersCompleted As UpdateGroupUsersCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateGroupListsCompleted As UpdateGroupListsCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateIssueStatusInternCompleted As UpdateIssueStatusInternCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateDueDateEstimationCompleted As UpdateDueDateEstimationCompletedEventHandler
        
        '''<remarks/>
        Public Event TestLoginCompleted As TestLoginCompletedEventHandler
        
        '''<remarks/>
        Public Event OpenAttachmentCompleted As OpenAttachmentCompletedEventHandler
        
        '''<remarks/>
        Public Event DoNothingCompleted As DoNothingCompletedEventHandler
        
        '''<remarks/>
        Public Overloads Sub UpdateAssignedAsync(ByVal issueId As Integer, ByVal AssignedUserName As String, ByVal userName As String, ByVal oldValue As String, ByVal password As String, ByVal userState As Object)
            ' Creates the delegate only once. Later calls find the field already set and skip the
            ' AddressOf, so every call hands InvokeAsync the same delegate instance.
            If (Me.UpdateAssignedOperationCompleted Is Nothing) Then
                Me.UpdateAssignedOperationCompleted = AddressOf Me.OnUpdateAssignedOperationCompleted
            End If
            ' The object array is positional: its elements are sent in order as the operation's
            ' parameters, so the order here (issueId, AssignedUserName, userName, oldValue,
            ' password) must match what the service expects. userState is passed on unchanged to
            ' the completion event and is the key that CancelAsync uses to find this call.
            Me.InvokeAsync("UpdateAssigned", New Object() {issueId, AssignedUserName, userName, oldValue, password}, Me.UpdateAssignedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync calls this when the request finishes, posting it to the synchronization
        ''' context captured when the call began. Handlers therefore run on the starting thread when
        ''' that thread has such a context, as a UI thread does.
        ''' </summary>
        Private Sub OnUpdateAssignedOperationCompleted(ByVal arg As Object)
            ' UpdateAssignedCompletedEvent is the hidden delegate field that VB creates for the
            ' event. Testing it skips building the args object when no handler is attached.
            If (Not (Me.UpdateAssignedCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs as the callback argument, so
                ' this narrowing cast succeeds for callbacks started by InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged. When the call
                ' failed, Error carries the exception and Results should not be relied on, so
                ' handlers must check Error and Cancelled before using any result.
                RaiseEvent UpdateAssignedCompleted(Me, New UpdateAssignedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tracker-service.example/UpdateListName", RequestNamespace:="http://www.tracker-service.example/", ResponseNamespace:="http://www.tracker-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateListName(ByVal listId As Integer, ByVal name As String, ByVal isFilterList As Boolean, ByVal userName As String, ByVal password As String) As Boolean
            ' Blocks until the reply arrives. With the Wrapped and Literal settings on the
            ' attribute, the arguments are sent as child elements of one request element named
            ' after the operation. Each child is named after its parameter, so renaming a
            ' parameter changes what the server receives. A SOAP fault surfaces as a SoapException
            ' thrown from Invoke, not as a False return.
            Dim results() As Object = Me.Invoke("UpdateListName", New Object() {listId, name, isFilterList, userName, password})
            ' results(0) holds the deserialized return value as Object; CType converts it to
            ' Boolean.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateListNameAsync(ByVal listId As Integer, ByVal name As String, ByVal isFilterList As Boolean, ByVal userName As String, ByVal password As String)
            ' Forwards with Nothing as userState, so the completion event's UserState is Nothing
            ' and callers cannot tell several concurrent calls apart by their state.
            Me.UpdateListNameAsync(listId, name, isFilterList, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateListNameAsync(ByVal listId As Integer, ByVal name As String, ByVal isFilterList As Boolean, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Same lazy creation as in UpdateAssignedAsync; the check keeps one delegate per proxy
            ' instance.
            If (Me.UpdateListNameOperationCompleted Is Nothing) Then
                Me.UpdateListNameOperationCompleted = AddressOf Me.OnUpdateListNameOperationCompleted
            End If
            ' The order listId, name, isFilterList, userName, password mirrors the blocking
            ' UpdateListName; keep the two in step when changing either.
            Me.InvokeAsync("UpdateListName", New Object() {listId, name, isFilterList, userName, password}, Me.UpdateListNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion hook for UpdateListNameAsync, run on the context that started the call.
        ''' </summary>
        Private Sub OnUpdateListNameOperationCompleted(ByVal arg As Object)
            ' Skips all work when UpdateListNameCompleted has no subscribers.
            If (Not (Me.UpdateListNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the raw reply array; success or failure is reported through
                ' Error and Cancelled, not through a return value here.
                RaiseEvent UpdateListNameCompleted(Me, New UpdateListNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tracker-service.example/UpdateGroupUsers", RequestNamespace:="http://www.tracker-service.example/", ResponseNamespace:="http://www.tracker-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateGroupUsers(ByVal groupId As Integer, ByVal userName As String, ByVal password As String) As Boolean
            ' Three values are sent: the group id followed by the credentials, in that order.
            Dim results() As Object = Me.Invoke("UpdateGroupUsers", New Object() {groupId, userName, password})
            ' Unboxes the single Boolean in the reply; an exception from Invoke never reaches this
            ' line.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateGroupUsersAsync(ByVal groupId As Integer, ByVal userName As String, ByVal password As String)
            ' Convenience overload that leaves the user state as Nothing.
            Me.UpdateGroupUsersAsync(groupId, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateGroupUsersAsync(ByVal groupId As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Creates the UpdateGroupUsers delegate on first use only.
            If (Me.UpdateGroupUsersOperationCompleted Is Nothing) Then
                Me.UpdateGroupUsersOperationCompleted = AddressOf Me.OnUpdateGroupUsersOperationCompleted
            End If
            ' The parameter array must keep the same order as in the blocking UpdateGroupUsers.
            Me.InvokeAsync("UpdateGroupUsers", New Object() {groupId, userName, password}, Me.UpdateGroupUsersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs after UpdateGroupUsersAsync completes, whether the call succeeded, failed or was
        ''' cancelled.
        ''' </summary>
        Private Sub OnUpdateGroupUsersOperationCompleted(ByVal arg As Object)
            ' No subscribers means no args object is built and nothing is raised.
            If (Not (Me.UpdateGroupUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The caller's userState comes back here untouched, which lets one handler match
                ' replies to requests.
                RaiseEvent UpdateGroupUsersCompleted(Me, New UpdateGroupUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tracker-service.example/UpdateGroupLists", RequestNamespace:="http://www.tracker-service.example/", ResponseNamespace:="http://www.tracker-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateGroupLists(ByVal groupId As Integer, ByVal listId As Integer, ByVal userName As String, ByVal password As String) As Boolean
            ' groupId and listId go first, then the credentials; the service reads them by
            ' position and name, not by type.
            Dim results() As Object = Me.Invoke("UpdateGroupLists", New Object() {groupId, listId, userName, password})
            ' Only element 0 of the reply array is read.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateGroupListsAsync(ByVal groupId As Integer, ByVal listId As Integer, ByVal userName As String, ByVal password As String)
            ' Forwards with Nothing as user state.
            Me.UpdateGroupListsAsync(groupId, listId, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateGroupListsAsync(ByVal groupId As Integer, ByVal listId As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Lazily creates and caches the UpdateGroupLists completion delegate.
            If (Me.UpdateGroupListsOperationCompleted Is Nothing) Then
                Me.UpdateGroupListsOperationCompleted = AddressOf Me.OnUpdateGroupListsOperationCompleted
            End If
            ' Four positional arguments, matching the blocking UpdateGroupLists.
            Me.InvokeAsync("UpdateGroupLists", New Object() {groupId, listId, userName, password}, Me.UpdateGroupListsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion hook for UpdateGroupListsAsync.
        ''' </summary>
        Private Sub OnUpdateGroupListsOperationCompleted(ByVal arg As Object)
            ' Raises nothing when UpdateGroupListsCompleted has no handlers.
            If (Not (Me.UpdateGroupListsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are carried over so handlers can tell a failed update from a
                ' completed one.
                RaiseEvent UpdateGroupListsCompleted(Me, New UpdateGroupListsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tracker-service.example/UpdateIssueStatusIntern", RequestNamespace:="http://www.tracker-service.example/", ResponseNamespace:="http://www.tracker-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateIssueStatusIntern(ByVal IssueId As Integer, ByVal statusId As Integer, ByVal userName As String, ByVal password As String) As Boolean
            ' Sends the issue id and the new status id followed by the credentials; which status
            ' values are accepted is up to the service, and no check happens here.
            Dim results() As Object = Me.Invoke("UpdateIssueStatusIntern", New Object() {IssueId, statusId, userName, password})
            ' The reply's first element is converted to Boolean.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateIssueStatusInternAsync(ByVal IssueId As Integer, ByVal statusId As Integer, ByVal userName As String, ByVal password As String)
            ' Short form with no user state.
            Me.UpdateIssueStatusInternAsync(IssueId, statusId, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateIssueStatusInternAsync(ByVal IssueId As Integer, ByVal statusId As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' One delegate per proxy instance, created on the first asynchronous status update.
            If (Me.UpdateIssueStatusInternOperationCompleted Is Nothing) Then
                Me.UpdateIssueStatusInternOperationCompleted = AddressOf Me.OnUpdateIssueStatusInternOperationCompleted
            End If
            ' Argument order matches the blocking UpdateIssueStatusIntern.
            Me.InvokeAsync("UpdateIssueStatusIntern", New Object() {IssueId, statusId, userName, password}, Me.UpdateIssueStatusInternOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion hook for UpdateIssueStatusInternAsync.
        ''' </summary>
        Private Sub OnUpdateIssueStatusInternOperationCompleted(ByVal arg As Object)
            ' Skips the event when nothing has subscribed.
            If (Not (Me.UpdateIssueStatusInternCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The wrapper carries the reply array plus the error, cancellation flag and caller
                ' state.
                RaiseEvent UpdateIssueStatusInternCompleted(Me, New UpdateIssueStatusInternCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tracker-service.example/UpdateDueDateEstimation", RequestNamespace:="http://www.tracker-service.example/", ResponseNamespace:="http://www.tracker-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDueDateEstimation(ByVal issueId As Integer, ByVal userName As String, ByVal dueDate As String, ByVal estimation As Double, ByVal password As String) As Object
            ' dueDate travels as a String, so its format is whatever the caller supplies; nothing
            ' here parses or checks it. estimation is a Double and is sent as given.
            Dim results() As Object = Me.Invoke("UpdateDueDateEstimation", New Object() {issueId, userName, dueDate, estimation, password})
            ' CType to Object performs no conversion, so the caller must test and cast the
            ' returned value itself.
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateDueDateEstimationAsync(ByVal issueId As Integer, ByVal userName As String, ByVal dueDate As String, ByVal estimation As Double, ByVal password As String)
            ' Forwards with Nothing as user state.
            Me.UpdateDueDateEstimationAsync(issueId, userName, dueDate, estimation, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateDueDateEstimationAsync(ByVal issueId As Integer, ByVal userName As String, ByVal dueDate As String, ByVal estimation As Double, ByVal password As String, ByVal userState As Object)
            ' Lazily creates the UpdateDueDateEstimation completion delegate.
            If (Me.UpdateDueDateEstimationOperationCompleted Is Nothing) Then
                Me.UpdateDueDateEstimationOperationCompleted = AddressOf Me.OnUpdateDueDateEstimationOperationCompleted
            End If
            ' The five values keep the blocking method's order: issueId, userName, dueDate,
            ' estimation, password.
            Me.InvokeAsync("UpdateDueDateEstimation", New Object() {issueId, userName, dueDate, estimation, password}, Me.UpdateDueDateEstimationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion hook for UpdateDueDateEstimationAsync.
        ''' </summary>
        Private Sub OnUpdateDueDateEstimationOperationCompleted(ByVal arg As Object)
            ' No handlers attached means nothing is built or raised.
            If (Not (Me.UpdateDueDateEstimationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The untyped reply reaches handlers inside the wrapper's results array.
                RaiseEvent UpdateDueDateEstimationCompleted(Me, New UpdateDueDateEstimationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tracker-service.example/TestLogin", RequestNamespace:="http://www.tracker-service.example/", ResponseNamespace:="http://www.tracker-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TestLogin(ByVal userName As String, ByVal password As String) As Boolean
            ' Only the credentials are sent; the True or False answer comes entirely from the
            ' service.
            Dim results() As Object = Me.Invoke("TestLogin", New Object() {userName, password})
            ' Converts the reply to Boolean. A transport or SOAP failure throws from Invoke
            ' instead of returning False, so callers must handle both outcomes.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub TestLoginAsync(ByVal userName As String, ByVal password As String)
            ' Short form with no user state.
            Me.TestLoginAsync(userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TestLoginAsync(ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Creates the TestLogin completion delegate on first use.
            If (Me.TestLoginOperationCompleted Is Nothing) Then
                Me.TestLoginOperationCompleted = AddressOf Me.OnTestLoginOperationCompleted
            End If
            ' Two positional values, userName then password.
            Me.InvokeAsync("TestLogin", New Object() {userName, password}, Me.TestLoginOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion hook for TestLoginAsync.
        ''' </summary>
        Private Sub OnTestLoginOperationCompleted(ByVal arg As Object)
            ' Skips the event when TestLoginCompleted has no handlers.
            If (Not (Me.TestLoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the login answer in the wrapper together with any error raised
                ' by the call.
                RaiseEvent TestLoginCompleted(Me, New TestLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tracker-service.example/OpenAttachment", RequestNamespace:="http://www.tracker-service.example/", ResponseNamespace:="http://www.tracker-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpenAttachment(ByVal AttachmentId As Integer, ByVal userName As String, ByVal password As String) As String
            ' The attachment comes back as a single String, and this proxy returns it as received
            ' without any decoding.
            Dim results() As Object = Me.Invoke("OpenAttachment", New Object() {AttachmentId, userName, password})
            ' CType to String; a reply element that was Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub OpenAttachmentAsync(ByVal AttachmentId As Integer, ByVal userName As String, ByVal password As String)
            ' Forwards with Nothing as user state.
            Me.OpenAttachmentAsync(AttachmentId, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OpenAttachmentAsync(ByVal AttachmentId As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Lazily creates the OpenAttachment completion delegate.
            If (Me.OpenAttachmentOperationCompleted Is Nothing) Then
                Me.OpenAttachmentOperationCompleted = AddressOf Me.OnOpenAttachmentOperationCompleted
            End If
            ' Argument order matches the blocking OpenAttachment.
            Me.InvokeAsync("OpenAttachment", New Object() {AttachmentId, userName, password}, Me.OpenAttachmentOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion hook for OpenAttachmentAsync.
        ''' </summary>
        Private Sub OnOpenAttachmentOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without subscribers.
            If (Not (Me.OpenAttachmentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The returned text sits in the wrapper's results array, next to the error and
                ' cancellation state.
                RaiseEvent OpenAttachmentCompleted(Me, New OpenAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tracker-service.example/DoNothing", RequestNamespace:="http://www.tracker-service.example/", ResponseNamespace:="http://www.tracker-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoNothing() As Boolean
            ' New Object(-1) {} declares an array whose upper bound is -1, which is an empty array
            ' and is how an operation without parameters is called.
            Dim results() As Object = Me.Invoke("DoNothing", New Object(-1) {})
            ' Even with no arguments the reply still carries one Boolean in element 0.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoNothingAsync()
            ' Passes Nothing as user state to the full overload.
            Me.DoNothingAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoNothingAsync(ByVal userState As Object)
            ' Lazily creates the DoNothing completion delegate.
            If (Me.DoNothingOperationCompleted Is Nothing) Then
                Me.DoNothingOperationCompleted = AddressOf Me.OnDoNothingOperationCompleted
            End If
            ' Uses the same empty argument array as the blocking DoNothing.
            Me.InvokeAsync("DoNothing", New Object(-1) {}, Me.DoNothingOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion hook for DoNothingAsync.
        ''' </summary>
        Private Sub OnDoNothingOperationCompleted(ByVal arg As Object)
            ' Skips the event when DoNothingCompleted has no handlers.
            If (Not (Me.DoNothingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The wrapper is raised even though no arguments were sent, so handlers can still
                ' inspect Error and Cancelled.
                RaiseEvent DoNothingCompleted(Me, New DoNothingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Shadows the base method and passes straight to it. The base class cancels the
            ' pending asynchronous call started with the same userState object, and that call's
            ' completion then arrives with Cancelled set.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Answers whether url names a local host on a port of 1024 or above. It returns True only
        ''' when both the port test and a case-insensitive comparison of the host with localHost
        ''' succeed.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or the empty string returns False before any Uri is built.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException on a relative or malformed address, so such input
            ' raises an exception instead of returning False.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Worked cases: a localhost address on port 8080 passes because 8080 >= 1024 and the
            ' host matches, so it returns True. The same host on port 80 fails the port test. Any
            ' other host name fails the comparison whatever the port. Uri supplies the scheme's
            ' default port when none is written, for example 80 for http.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectMileStonesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw reply array exactly as passed in; only element 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can create it. exception, cancelled and userState
        ''' go to AsyncCompletedEventArgs, which exposes them as Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the array reference itself, not a copy.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws before any result is read: a TargetInvocationException wrapping Error if
                ' the call failed, or an InvalidOperationException if it was cancelled. That order
                ' keeps a failed call from reaching the cast below.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to DataTable. A Nothing element yields Nothing, a value of
                ' another type throws InvalidCastException, and an empty array throws
                ' IndexOutOfRangeException.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectListIssuesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array stored as given; Result reads only its first slot.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base constructor records the error, cancellation flag and caller state; this class
        ''' adds only the results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Reading Result after a failed or cancelled call throws here instead of returning
                ' a table.
                Me.RaiseExceptionIfNecessary
                ' Element 0 is cast to DataTable; a Nothing reply stays Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectProjectsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array; Result reads only element 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor: only code in this assembly builds these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Rethrows the call's error, or reports cancellation, before any table is read.
                Me.RaiseExceptionIfNecessary
                ' Returns the first reply element as a DataTable.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectProjectUsersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array kept by reference.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Passes the completion state to AsyncCompletedEventArgs and keeps the results locally.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Guards Result so that handlers which skip checking Error still see the failure
                ' as an exception.
                Me.RaiseExceptionIfNecessary
                ' Casts results(0) to DataTable; any other type throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectBugNetDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array for this operation; Result reads its first element.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Only code in this assembly can construct these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws when the call failed or was cancelled, so the cast below runs only after
                ' a completed call.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element comes back as Nothing rather than as an empty table.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectStatusCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Stores the reply array unchanged.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base class keeps Error, Cancelled and UserState; this constructor adds only the
        ''' results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Check first, read second: this line must stay ahead of the cast.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as a DataTable.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectPriorityCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array kept as passed in.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor taking the raw results and the completion state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Surfaces the call's error or cancellation as an exception.
                Me.RaiseExceptionIfNecessary
                ' Casts the first reply element to DataTable.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectTypeCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array; Result reads only index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion state goes to the base class and results are kept here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Prevents a failed call from returning stale or missing data.
                Me.RaiseExceptionIfNecessary
                ' Returns results(0) as a DataTable.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectStatusCountPerProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array stored by reference.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Only this assembly can construct these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws for a failed or cancelled call before the cast runs.
                Me.RaiseExceptionIfNecessary
                ' The first element is expected to be a DataTable; any other type throws
                ' InvalidCastException.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectPriorityCountPerProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply array.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Splits the inputs: completion state to the base class, results to the field.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Same guard as in the other args classes: error or cancellation raises an
                ' exception here.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as a DataTable.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectTypeCountPerProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array kept unchanged.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor taking the results and the completion state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Rethrows the failure so that Result never hands back data from a failed call.
                Me.RaiseExceptionIfNecessary
                ' Casts results(0) to DataTable.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectListIssuesByListIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Stores the reply array; only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion details go to AsyncCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws first if the call failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Returns the first reply element as a DataTable, or Nothing if that element was
                ' Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectListsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results from the completed call.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Only this assembly can construct these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' The guard keeps the cast from running on a failed reply.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to DataTable.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectPrioritiesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array kept as handed over.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Passes the completion state to the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Reports an error or cancellation as an exception before returning data.
                Me.RaiseExceptionIfNecessary
                ' Returns results(0) as a DataTable.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectResolutionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Stores the reply array.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor taking the raw results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Must stay ahead of the cast so that failures surface as their real cause.
                Me.RaiseExceptionIfNecessary
                ' The first reply element is cast to DataTable.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectAllStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array, read only at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion state goes to the base class and the results to the field.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws for a failed or cancelled call.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as a DataTable.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectOpenStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw reply.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Only code in this assembly creates these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Raises the stored error, or reports cancellation, before reading.
                Me.RaiseExceptionIfNecessary
                ' Casts results(0) to DataTable; a mismatched type throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array kept by reference.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor; the base class keeps Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' The guard runs before every read of Result.
                Me.RaiseExceptionIfNecessary
                ' Returns the first element as a DataTable.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectMileStonesByIssuesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply array for this operation.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Only this assembly can construct these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws when the call did not complete successfully.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to DataTable; a Nothing element yields Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
End Namespace
