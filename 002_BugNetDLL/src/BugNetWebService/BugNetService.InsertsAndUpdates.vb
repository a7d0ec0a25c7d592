' Sends insert and update requests to a remote SOAP service for issues, lists, groups, comments,
' mails, statuses, notifications, filters and column views, and for changing an issue's status,
' resolution, milestone or assignee. Each operation has a blocking method that calls Invoke and
' unwraps the first result. It also has two Async overloads that start the same request through
' InvokeAsync, and a private handler that turns the raw completion into a typed Completed event.
' Both paths use the same operation name string and the same argument order, so they send
' identical wrapped, literal SOAP bodies. Each completion delegate is created on first
' asynchronous use and reused after that. An asynchronous result or error reaches callers only
' through the matching event, so handlers must be attached before the call completes.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BugNetWebService
    
    Partial Public Class BugNetService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/InsertList", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertList(ByVal username As String, ByVal name As String, ByVal isFilterList As Boolean, ByVal password As String) As Boolean
            ' Invoke wraps the array in a request element named after the operation. Each value
            ' becomes a child element named after the matching parameter of this method, so the
            ' array order must follow the parameter list exactly: index 0 username, 1 name, 2
            ' isFilterList, 3 password. Renaming a parameter renames its element on the wire. The
            ' call blocks until the response arrives and throws a SoapException on a server fault
            ' or a WebException on a transport failure; it does not return False in those cases.
            Dim results() As Object = Me.Invoke("InsertList", New Object() {username, name, isFilterList, password})
            ' results holds the values read from the response in order, and the single return
            ' value sits at index 0. If that slot holds Nothing, the Boolean conversion gives
            ' False, so False can mean either a refusal from the service or an empty return value.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertListAsync(ByVal username As String, ByVal name As String, ByVal isFilterList As Boolean, ByVal password As String)
            ' This overload passes Nothing as userState, so the completion event reports Nothing
            ' in UserState. Callers who start several InsertList calls at once cannot tell the
            ' results apart unless they use the overload that takes a state object.
            Me.InsertListAsync(username, name, isFilterList, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertListAsync(ByVal username As String, ByVal name As String, ByVal isFilterList As Boolean, ByVal password As String, ByVal userState As Object)
            ' The callback delegate is built once and kept on the instance, so later asynchronous
            ' calls reuse it. The check is not locked, but two threads passing it together would
            ' only store equal delegates pointing at the same handler.
            If (Me.InsertListOperationCompleted Is Nothing) Then
                Me.InsertListOperationCompleted = AddressOf Me.OnInsertListOperationCompleted
            End If
            ' InvokeAsync returns at once and runs the request in the background. The completion
            ' is posted back through the synchronization context that was current when this line
            ' ran, so in a Windows Forms caller the handler runs on the UI thread. userState is
            ' stored with the pending call, handed back unchanged, and is the key that CancelAsync
            ' takes to cancel this call. Serialization settings are looked up from the synchronous
            ' method whose name matches the string, not from this overload.
            Me.InvokeAsync("InsertList", New Object() {username, name, isFilterList, password}, Me.InsertListOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class calls this handler when an InsertList request started by InvokeAsync
        ''' finishes, fails or is cancelled. It runs in the caller's captured context, as described
        ''' for InvokeAsync.
        ''' </summary>
        Private Sub OnInsertListOperationCompleted(ByVal arg As Object)
            ' InsertListCompletedEvent is the hidden backing delegate that Visual Basic creates
            ' for the InsertListCompleted event. Testing it first skips the cast and the
            ' allocation of event arguments when nobody is subscribed. In that case the result of
            ' the call, and any error, are dropped without notice.
            If (Not (Me.InsertListCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs as the callback state. The
                ' cast would throw InvalidCastException only if this handler were handed some
                ' other object.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the operation's own
                ' argument type. A failed request does not throw here: the exception travels to
                ' subscribers in the Error value, so handlers must check it and Cancelled before
                ' trusting the results.
                RaiseEvent InsertListCompleted(Me, New InsertListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/InsertListIssue", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertListIssue(ByVal issueId As Integer, ByVal listId As Integer, ByVal userName As String, ByVal password As String) As Boolean
            ' The array order is issueId, listId, userName, password. The first two are both
            ' Integer, so swapping them still compiles but sends the numbers under the wrong
            ' element names. Integers are written as plain decimal text, for example 42 becomes
            ' the element content 42.
            Dim results() As Object = Me.Invoke("InsertListIssue", New Object() {issueId, listId, userName, password})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertListIssueAsync(ByVal issueId As Integer, ByVal listId As Integer, ByVal userName As String, ByVal password As String)
            ' Forwards with a Nothing state object. The completed event then carries no way to
            ' match a result to its call.
            Me.InsertListIssueAsync(issueId, listId, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertListIssueAsync(ByVal issueId As Integer, ByVal listId As Integer, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' The delegate is created lazily on the first asynchronous InsertListIssue and kept
            ' for every later one.
            If (Me.InsertListIssueOperationCompleted Is Nothing) Then
                Me.InsertListIssueOperationCompleted = AddressOf Me.OnInsertListIssueOperationCompleted
            End If
            ' The argument array must stay identical to the one in InsertListIssue, because the
            ' service reads both through the same operation description.
            Me.InvokeAsync("InsertListIssue", New Object() {issueId, listId, userName, password}, Me.InsertListIssueOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertListIssueOperationCompleted(ByVal arg As Object)
            ' When no handler is attached to InsertListIssueCompleted, the outcome of the
            ' asynchronous call, including any error, is discarded.
            If (Not (Me.InsertListIssueCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four values taken from the base-class arguments are passed on in the same
                ' order the typed constructor takes them.
                RaiseEvent InsertListIssueCompleted(Me, New InsertListIssueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/InsertNewIssueHistory", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertNewIssueHistory(ByVal issueId As Integer, ByVal createdUserName As String, ByVal fieldChanged As String, ByVal oldValue As String, ByVal newValue As String, ByVal userName As String, ByVal password As String) As Boolean
            ' Seven values are sent in this order: issueId, createdUserName, fieldChanged,
            ' oldValue, newValue, userName, password. Five of them are strings, so a swapped pair
            ' such as oldValue and newValue compiles silently and records the change backwards.
            ' createdUserName at index 1 and userName at index 5 are sent as separate elements.
            Dim results() As Object = Me.Invoke("InsertNewIssueHistory", New Object() {issueId, createdUserName, fieldChanged, oldValue, newValue, userName, password})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertNewIssueHistoryAsync(ByVal issueId As Integer, ByVal createdUserName As String, ByVal fieldChanged As String, ByVal oldValue As String, ByVal newValue As String, ByVal userName As String, ByVal password As String)
            ' Adds a Nothing userState and delegates to the eight-argument overload below.
            Me.InsertNewIssueHistoryAsync(issueId, createdUserName, fieldChanged, oldValue, newValue, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertNewIssueHistoryAsync(ByVal issueId As Integer, ByVal createdUserName As String, ByVal fieldChanged As String, ByVal oldValue As String, ByVal newValue As String, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' The handler delegate is stored on first use so the history insert shares a single
            ' callback object across calls.
            If (Me.InsertNewIssueHistoryOperationCompleted Is Nothing) Then
                Me.InsertNewIssueHistoryOperationCompleted = AddressOf Me.OnInsertNewIssueHistoryOperationCompleted
            End If
            ' The array repeats the seven values in the same order as the synchronous call.
            Me.InvokeAsync("InsertNewIssueHistory", New Object() {issueId, createdUserName, fieldChanged, oldValue, newValue, userName, password}, Me.InsertNewIssueHistoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertNewIssueHistoryOperationCompleted(ByVal arg As Object)
            ' Without a subscriber on InsertNewIssueHistoryCompleted, the completion is ignored.
            If (Not (Me.InsertNewIssueHistoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments get the same results, error, cancel flag and state that the
                ' base class reported.
                RaiseEvent InsertNewIssueHistoryCompleted(Me, New InsertNewIssueHistoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/InsertNewGroup", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertNewGroup(ByVal group As String, ByVal userName As String, ByVal password As String) As Boolean
            ' Three strings are sent: group at index 0 and the credential pair at indexes 1 and 2.
            ' All three are String, so their order is enforced only by this array.
            Dim results() As Object = Me.Invoke("InsertNewGroup", New Object() {group, userName, password})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertNewGroupAsync(ByVal group As String, ByVal userName As String, ByVal password As String)
            ' Forwards with a Nothing state object.
            Me.InsertNewGroupAsync(group, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertNewGroupAsync(ByVal group As String, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Creates the completion delegate once per instance, then reuses it.
            If (Me.InsertNewGroupOperationCompleted Is Nothing) Then
                Me.InsertNewGroupOperationCompleted = AddressOf Me.OnInsertNewGroupOperationCompleted
            End If
            ' The array is identical to the one used by InsertNewGroup.
            Me.InvokeAsync("InsertNewGroup", New Object() {group, userName, password}, Me.InsertNewGroupOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertNewGroupOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler is present at the moment the call completes.
            If (Not (Me.InsertNewGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertNewGroupCompleted(Me, New InsertNewGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/InsertNewComment", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertNewComment(ByVal userName As String, ByVal issueId As Integer, ByVal comment As String, ByVal password As String) As Boolean
            ' In this operation userName comes first and password last, with issueId and comment
            ' between them. That differs from InsertNewGroup, where the two credentials are
            ' adjacent at the end, so the argument order must be read per operation and not copied
            ' from a neighbour.
            Dim results() As Object = Me.Invoke("InsertNewComment", New Object() {userName, issueId, comment, password})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertNewCommentAsync(ByVal userName As String, ByVal issueId As Integer, ByVal comment As String, ByVal password As String)
            ' Forwards with a Nothing state object.
            Me.InsertNewCommentAsync(userName, issueId, comment, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertNewCommentAsync(ByVal userName As String, ByVal issueId As Integer, ByVal comment As String, ByVal password As String, ByVal userState As Object)
            ' Lazily builds the delegate that the base class calls when an InsertNewComment
            ' request ends.
            If (Me.InsertNewCommentOperationCompleted Is Nothing) Then
                Me.InsertNewCommentOperationCompleted = AddressOf Me.OnInsertNewCommentOperationCompleted
            End If
            ' Keep this array in step with the synchronous InsertNewComment.
            Me.InvokeAsync("InsertNewComment", New Object() {userName, issueId, comment, password}, Me.InsertNewCommentOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertNewCommentOperationCompleted(ByVal arg As Object)
            ' Completion is dropped when InsertNewCommentCompleted has no handler.
            If (Not (Me.InsertNewCommentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertNewCommentCompleted(Me, New InsertNewCommentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/InsertColumnView", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertColumnView(ByVal userName As String, ByVal columnName As String, ByVal width As Integer, ByVal visible As Boolean, ByVal order As String, ByVal password As String) As Boolean
            ' Six values are sent: userName, columnName, width, visible, order, password. width is
            ' an Integer and visible is written as the text true or false. order is passed as a
            ' String, so a position such as 3 travels as the text 3 and not as a number.
            Dim results() As Object = Me.Invoke("InsertColumnView", New Object() {userName, columnName, width, visible, order, password})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertColumnViewAsync(ByVal userName As String, ByVal columnName As String, ByVal width As Integer, ByVal visible As Boolean, ByVal order As String, ByVal password As String)
            ' Forwards with a Nothing state object.
            Me.InsertColumnViewAsync(userName, columnName, width, visible, order, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertColumnViewAsync(ByVal userName As String, ByVal columnName As String, ByVal width As Integer, ByVal visible As Boolean, ByVal order As String, ByVal password As String, ByVal userState As Object)
            ' Builds the completion delegate on first asynchronous use.
            If (Me.InsertColumnViewOperationCompleted Is Nothing) Then
                Me.InsertColumnViewOperationCompleted = AddressOf Me.OnInsertColumnViewOperationCompleted
            End If
            ' Uses the same six-value layout as InsertColumnView.
            Me.InvokeAsync("InsertColumnView", New Object() {userName, columnName, width, visible, order, password}, Me.InsertColumnViewOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertColumnViewOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when InsertColumnViewCompleted has no subscriber.
            If (Not (Me.InsertColumnViewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertColumnViewCompleted(Me, New InsertColumnViewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/InsertMail", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertMail(ByVal userName As String, ByVal IssueId As Integer, ByVal create As Date, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal mail() As Byte, ByVal MailHeader As String, ByVal password As String) As Boolean
            ' create is a Date and is written as an XML dateTime. mail is a byte array that the
            ' XmlElement attribute marks for base64 text, so 3 bytes become 4 characters and a
            ' 30,000-byte mail grows to 40,000 characters. The elements IssueId and MailHeader
            ' keep their capital first letters, and XML element names are case sensitive, so
            ' renaming these parameters changes what the service receives.
            Dim results() As Object = Me.Invoke("InsertMail", New Object() {userName, IssueId, create, mail, MailHeader, password})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertMailAsync(ByVal userName As String, ByVal IssueId As Integer, ByVal create As Date, ByVal mail() As Byte, ByVal MailHeader As String, ByVal password As String)
            ' The Async overloads carry no base64 attribute on mail. InvokeAsync takes its
            ' serialization settings from the synchronous InsertMail, which has that attribute, so
            ' both paths encode the bytes the same way.
            Me.InsertMailAsync(userName, IssueId, create, mail, MailHeader, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertMailAsync(ByVal userName As String, ByVal IssueId As Integer, ByVal create As Date, ByVal mail() As Byte, ByVal MailHeader As String, ByVal password As String, ByVal userState As Object)
            ' The delegate is created on first asynchronous InsertMail and reused afterwards.
            If (Me.InsertMailOperationCompleted Is Nothing) Then
                Me.InsertMailOperationCompleted = AddressOf Me.OnInsertMailOperationCompleted
            End If
            ' Uses the same six-value order as InsertMail, with the byte array at index 3.
            Me.InvokeAsync("InsertMail", New Object() {userName, IssueId, create, mail, MailHeader, password}, Me.InsertMailOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertMailOperationCompleted(ByVal arg As Object)
            ' Without a handler on InsertMailCompleted, the outcome is discarded.
            If (Not (Me.InsertMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Any transport or SOAP error from a large mail upload arrives here as Error, not
                ' as a thrown exception.
                RaiseEvent InsertMailCompleted(Me, New InsertMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/InsertInternStatus", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertInternStatus(ByVal status As String, ByVal userName As String, ByVal password As String) As Boolean
            ' Three strings are sent: status, userName, password. Here status is a String, while
            ' InsertNewIssue sends its status as an Integer, so the two operations take different
            ' kinds of value under the same name.
            Dim results() As Object = Me.Invoke("InsertInternStatus", New Object() {status, userName, password})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertInternStatusAsync(ByVal status As String, ByVal userName As String, ByVal password As String)
            ' Forwards with a Nothing state object.
            Me.InsertInternStatusAsync(status, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertInternStatusAsync(ByVal status As String, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' Lazily creates the completion delegate.
            If (Me.InsertInternStatusOperationCompleted Is Nothing) Then
                Me.InsertInternStatusOperationCompleted = AddressOf Me.OnInsertInternStatusOperationCompleted
            End If
            ' Same three-value order as InsertInternStatus.
            Me.InvokeAsync("InsertInternStatus", New Object() {status, userName, password}, Me.InsertInternStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertInternStatusOperationCompleted(ByVal arg As Object)
            ' The event fires only when InsertInternStatusCompleted has a subscriber.
            If (Not (Me.InsertInternStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertInternStatusCompleted(Me, New InsertInternStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/InsertNewIssue", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertNewIssue(ByVal title As String, ByVal status As Integer, ByVal assignedTo As String, ByVal description As String, ByVal projectId As Integer, ByVal creator As String, ByVal username As String, ByVal password As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal attachmentXML() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal attachmentJPG() As Byte, ByVal category As Integer) As Boolean
            ' Eleven values are sent, and index order is the only thing tying them to the
            ' service's elements: title 0, status 1, assignedTo 2, description 3, projectId 4,
            ' creator 5, username 6, password 7, attachmentXML 8, attachmentJPG 9, category 10.
            ' status, projectId and category are Integers. Each byte array is sent as base64, so a
            ' 300,000-byte image adds 400,000 characters to the request body.
            Dim results() As Object = Me.Invoke("InsertNewIssue", New Object() {title, status, assignedTo, description, projectId, creator, username, password, attachmentXML, attachmentJPG, category})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertNewIssueAsync(ByVal title As String, ByVal status As Integer, ByVal assignedTo As String, ByVal description As String, ByVal projectId As Integer, ByVal creator As String, ByVal username As String, ByVal password As String, ByVal attachmentXML() As Byte, ByVal attachmentJPG() As Byte, ByVal category As Integer)
            ' Forwards all eleven values with a Nothing state object.
            Me.InsertNewIssueAsync(title, status, assignedTo, description, projectId, creator, username, password, attachmentXML, attachmentJPG, category, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertNewIssueAsync(ByVal title As String, ByVal status As Integer, ByVal assignedTo As String, ByVal description As String, ByVal projectId As Integer, ByVal creator As String, ByVal username As String, ByVal password As String, ByVal attachmentXML() As Byte, ByVal attachmentJPG() As Byte, ByVal category As Integer, ByVal userState As Object)
            ' The delegate is created on first asynchronous InsertNewIssue.
            If (Me.InsertNewIssueOperationCompleted Is Nothing) Then
                Me.InsertNewIssueOperationCompleted = AddressOf Me.OnInsertNewIssueOperationCompleted
            End If
            ' Both byte arrays go into the request through the settings of the synchronous
            ' InsertNewIssue, so they are base64-encoded even though this overload has no
            ' attribute.
            Me.InvokeAsync("InsertNewIssue", New Object() {title, status, assignedTo, description, projectId, creator, username, password, attachmentXML, attachmentJPG, category}, Me.InsertNewIssueOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertNewIssueOperationCompleted(ByVal arg As Object)
            ' No event is raised when InsertNewIssueCompleted has no handler.
            If (Not (Me.InsertNewIssueCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results, error, cancel flag and state are passed to the typed arguments in
                ' constructor order.
                RaiseEvent InsertNewIssueCompleted(Me, New InsertNewIssueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/InsertNewIssueBerichtUpload", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertNewIssueBerichtUpload(ByVal title As String, ByVal assignedTo As String, ByVal description As String, ByVal creator As String, ByVal username As String, ByVal password As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal attachmentXML() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal attachmentJPG() As Byte, ByVal customername As String) As Boolean
            ' This upload sends nine values with no status, projectId or category. customername
            ' comes last, after the two base64 byte arrays at indexes 6 and 7, and the credential
            ' pair sits at indexes 4 and 5. Because the layout differs from InsertNewIssue, arrays
            ' built for one operation cannot be reused for the other.
            Dim results() As Object = Me.Invoke("InsertNewIssueBerichtUpload", New Object() {title, assignedTo, description, creator, username, password, attachmentXML, attachmentJPG, customername})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertNewIssueBerichtUploadAsync(ByVal title As String, ByVal assignedTo As String, ByVal description As String, ByVal creator As String, ByVal username As String, ByVal password As String, ByVal attachmentXML() As Byte, ByVal attachmentJPG() As Byte, ByVal customername As String)
            ' Forwards with a Nothing state object.
            Me.InsertNewIssueBerichtUploadAsync(title, assignedTo, description, creator, username, password, attachmentXML, attachmentJPG, customername, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertNewIssueBerichtUploadAsync(ByVal title As String, ByVal assignedTo As String, ByVal description As String, ByVal creator As String, ByVal username As String, ByVal password As String, ByVal attachmentXML() As Byte, ByVal attachmentJPG() As Byte, ByVal customername As String, ByVal userState As Object)
            ' Builds the completion delegate on first use.
            If (Me.InsertNewIssueBerichtUploadOperationCompleted Is Nothing) Then
                Me.InsertNewIssueBerichtUploadOperationCompleted = AddressOf Me.OnInsertNewIssueBerichtUploadOperationCompleted
            End If
            ' The same nine-value order as the synchronous upload, with the byte arrays encoded as
            ' base64 through that method's settings.
            Me.InvokeAsync("InsertNewIssueBerichtUpload", New Object() {title, assignedTo, description, creator, username, password, attachmentXML, attachmentJPG, customername}, Me.InsertNewIssueBerichtUploadOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertNewIssueBerichtUploadOperationCompleted(ByVal arg As Object)
            ' The completion is dropped when InsertNewIssueBerichtUploadCompleted has no
            ' subscriber.
            If (Not (Me.InsertNewIssueBerichtUploadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertNewIssueBerichtUploadCompleted(Me, New InsertNewIssueBerichtUploadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/InsertNotification", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertNotification(ByVal userName As String, ByVal IssueId As Integer, ByVal password As String) As Boolean
            ' Three values are sent: userName, IssueId, password. The element name is IssueId with
            ' a capital I, which differs from the lower-case issueId used by most other operations
            ' here.
            Dim results() As Object = Me.Invoke("InsertNotification", New Object() {userName, IssueId, password})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertNotificationAsync(ByVal userName As String, ByVal IssueId As Integer, ByVal password As String)
            ' Forwards with a Nothing state object.
            Me.InsertNotificationAsync(userName, IssueId, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertNotificationAsync(ByVal userName As String, ByVal IssueId As Integer, ByVal password As String, ByVal userState As Object)
            ' Lazily creates the completion delegate.
            If (Me.InsertNotificationOperationCompleted Is Nothing) Then
                Me.InsertNotificationOperationCompleted = AddressOf Me.OnInsertNotificationOperationCompleted
            End If
            ' Same order as InsertNotification.
            Me.InvokeAsync("InsertNotification", New Object() {userName, IssueId, password}, Me.InsertNotificationOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertNotificationOperationCompleted(ByVal arg As Object)
            ' No subscriber on InsertNotificationCompleted means the result is ignored.
            If (Not (Me.InsertNotificationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertNotificationCompleted(Me, New InsertNotificationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/InsertListFilter", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertListFilter(ByVal listId As Integer, ByVal status As String, ByVal project As String, ByVal milestone As String, ByVal category As String, ByVal priority As String, ByVal assigned As String, ByVal type As String, ByVal searchText As String, ByVal userName As String, ByVal password As String) As Boolean
            ' Eleven values are sent. listId is the only Integer and comes first. The eight filter
            ' fields from status through searchText are all strings, so a shifted argument still
            ' compiles but files a value under the wrong filter. The credential pair is last.
            Dim results() As Object = Me.Invoke("InsertListFilter", New Object() {listId, status, project, milestone, category, priority, assigned, type, searchText, userName, password})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertListFilterAsync(ByVal listId As Integer, ByVal status As String, ByVal project As String, ByVal milestone As String, ByVal category As String, ByVal priority As String, ByVal assigned As String, ByVal type As String, ByVal searchText As String, ByVal userName As String, ByVal password As String)
            ' Forwards with a Nothing state object.
            Me.InsertListFilterAsync(listId, status, project, milestone, category, priority, assigned, type, searchText, userName, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertListFilterAsync(ByVal listId As Integer, ByVal status As String, ByVal project As String, ByVal milestone As String, ByVal category As String, ByVal priority As String, ByVal assigned As String, ByVal type As String, ByVal searchText As String, ByVal userName As String, ByVal password As String, ByVal userState As Object)
            ' The delegate is created on first asynchronous InsertListFilter.
            If (Me.InsertListFilterOperationCompleted Is Nothing) Then
                Me.InsertListFilterOperationCompleted = AddressOf Me.OnInsertListFilterOperationCompleted
            End If
            ' Keep this array in step with InsertListFilter's eleven-value order.
            Me.InvokeAsync("InsertListFilter", New Object() {listId, status, project, milestone, category, priority, assigned, type, searchText, userName, password}, Me.InsertListFilterOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertListFilterOperationCompleted(ByVal arg As Object)
            ' The completion is discarded when InsertListFilterCompleted has no handler.
            If (Not (Me.InsertListFilterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertListFilterCompleted(Me, New InsertListFilterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/UpdateStatus", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateStatus(ByVal issueId As Integer, ByVal status As String, ByVal userName As String, ByVal oldValue As String, ByVal password As String) As Object
            ' The order is issueId, status, userName, oldValue, password. oldValue is sent
            ' alongside the new status in the same request.
            Dim results() As Object = Me.Invoke("UpdateStatus", New Object() {issueId, status, userName, oldValue, password})
            ' Unlike the other operations here, this one returns the first result without
            ' converting it. The caller gets whatever object the response produced, possibly
            ' Nothing, and must convert it before using it as a Boolean.
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateStatusAsync(ByVal issueId As Integer, ByVal status As String, ByVal userName As String, ByVal oldValue As String, ByVal password As String)
            ' Forwards with a Nothing state object.
            Me.UpdateStatusAsync(issueId, status, userName, oldValue, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateStatusAsync(ByVal issueId As Integer, ByVal status As String, ByVal userName As String, ByVal oldValue As String, ByVal password As String, ByVal userState As Object)
            ' Lazily creates the completion delegate.
            If (Me.UpdateStatusOperationCompleted Is Nothing) Then
                Me.UpdateStatusOperationCompleted = AddressOf Me.OnUpdateStatusOperationCompleted
            End If
            ' Same five-value order as UpdateStatus.
            Me.InvokeAsync("UpdateStatus", New Object() {issueId, status, userName, oldValue, password}, Me.UpdateStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateStatusOperationCompleted(ByVal arg As Object)
            ' No event is raised without a subscriber on UpdateStatusCompleted.
            If (Not (Me.UpdateStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateStatusCompleted(Me, New UpdateStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/UpdateResolution", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateResolution(ByVal issueId As Integer, ByVal resolution As String, ByVal userName As String, ByVal oldValue As String, ByVal password As String) As Boolean
            ' Same shape as UpdateStatus, with resolution at index 1, but the result here is
            ' converted to Boolean, so an empty result reads as False.
            Dim results() As Object = Me.Invoke("UpdateResolution", New Object() {issueId, resolution, userName, oldValue, password})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateResolutionAsync(ByVal issueId As Integer, ByVal resolution As String, ByVal userName As String, ByVal oldValue As String, ByVal password As String)
            ' Forwards with a Nothing state object.
            Me.UpdateResolutionAsync(issueId, resolution, userName, oldValue, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateResolutionAsync(ByVal issueId As Integer, ByVal resolution As String, ByVal userName As String, ByVal oldValue As String, ByVal password As String, ByVal userState As Object)
            ' Creates the delegate once per instance.
            If (Me.UpdateResolutionOperationCompleted Is Nothing) Then
                Me.UpdateResolutionOperationCompleted = AddressOf Me.OnUpdateResolutionOperationCompleted
            End If
            ' The array matches UpdateResolution.
            Me.InvokeAsync("UpdateResolution", New Object() {issueId, resolution, userName, oldValue, password}, Me.UpdateResolutionOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateResolutionOperationCompleted(ByVal arg As Object)
            ' The completion is dropped when UpdateResolutionCompleted has no handler.
            If (Not (Me.UpdateResolutionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateResolutionCompleted(Me, New UpdateResolutionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/UpdateMileStone", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateMileStone(ByVal issueId As Integer, ByVal mileStoneName As String, ByVal userName As String, ByVal oldValue As String, ByVal password As String) As Boolean
            ' mileStoneName at index 1 is a String, so the milestone is identified by text rather
            ' than by a number.
            Dim results() As Object = Me.Invoke("UpdateMileStone", New Object() {issueId, mileStoneName, userName, oldValue, password})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateMileStoneAsync(ByVal issueId As Integer, ByVal mileStoneName As String, ByVal userName As String, ByVal oldValue As String, ByVal password As String)
            ' Forwards with a Nothing state object.
            Me.UpdateMileStoneAsync(issueId, mileStoneName, userName, oldValue, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateMileStoneAsync(ByVal issueId As Integer, ByVal mileStoneName As String, ByVal userName As String, ByVal oldValue As String, ByVal password As String, ByVal userState As Object)
            ' Lazily creates the completion delegate.
            If (Me.UpdateMileStoneOperationCompleted Is Nothing) Then
                Me.UpdateMileStoneOperationCompleted = AddressOf Me.OnUpdateMileStoneOperationCompleted
            End If
            ' Same order as UpdateMileStone.
            Me.InvokeAsync("UpdateMileStone", New Object() {issueId, mileStoneName, userName, oldValue, password}, Me.UpdateMileStoneOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateMileStoneOperationCompleted(ByVal arg As Object)
            ' No subscriber on UpdateMileStoneCompleted means the outcome is ignored.
            If (Not (Me.UpdateMileStoneCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateMileStoneCompleted(Me, New UpdateMileStoneCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.alsavex.at/UpdateAssigned", RequestNamespace:="http://www.alsavex.at/", ResponseNamespace:="http://www.alsavex.at/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateAssigned(ByVal issueId As Integer, ByVal AssignedUserName As String, ByVal userName As String, ByVal oldValue As String, ByVal password As String) As Boolean
            ' Two user names travel in one array: AssignedUserName at index 1 and userName at
            ' index 2. Both are String, so swapping them compiles and sends each under the other's
            ' element name.
            Dim results() As Object = Me.Invoke("UpdateAssigned", New Object() {issueId, AssignedUserName, userName, oldValue, password})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateAssignedAsync(ByVal issueId As Integer, ByVal AssignedUserName As String, ByVal userName As String, ByVal oldValue As String, ByVal password As String)
            ' Adds a Nothing userState and forwards to the overload that takes a state object. As
            ' with the other operations, results then cannot be matched to individual calls.
            Me.UpdateAssignedAsync(issueId, AssignedUserName, userName, oldValue, password, Nothing)
        End Sub
        
    End Class
    
End Namespace
