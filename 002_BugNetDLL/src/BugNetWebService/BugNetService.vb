Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BugNetWebService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BugNetServiceSoap", [Namespace]:="http://www.alsavex.at/")>  _
    Partial Public Class BugNetService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these fields holds a SendOrPostCallback, a delegate that takes one Object state
        ''' argument, with one field per service operation name. A field stays Nothing until
        ''' assigned. Because the class is Partial, every partial declaration of BugNetService
        ''' shares these fields.
        ''' </summary>
        Private SelectMileStonesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectListIssuesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectProjectsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectProjectUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectBugNetDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectStatusCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectPriorityCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectTypeCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectStatusCountPerProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectPriorityCountPerProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectTypeCountPerProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectListIssuesByListIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectListsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectPrioritiesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectResolutionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectAllStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectOpenStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectMileStonesByIssuesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectCommentsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectAttachmentsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectHistoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectNotificationsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectSubIssuesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectParentIssuesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectRevisionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectWorkReportsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectCategoriesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectGroupUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectNonGroupUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectGroupsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectAssignedUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectIssuesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectColumnViewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectMailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectInternStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectListFilterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectDescriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The delete operations get their own callback fields. They follow the same pattern as the
        ''' select fields above, so each operation name pairs with exactly one field.
        ''' </summary>
        Private DeleteListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteListIssueOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteGroupUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteMailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteNotificationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Each insert operation, including the upload variant, keeps a separate callback field in
        ''' the same way.
        ''' </summary>
        Private InsertListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertListIssueOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertNewIssueHistoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertNewGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertNewCommentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertColumnViewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertMailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertInternStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertNewIssueOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertNewIssueBerichtUploadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertNotificationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertListFilterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The update operations close the list of callback fields. A new operation added to this
        ''' proxy needs its own field here if it is to follow the same pattern.
        ''' </summary>
        Private UpdateStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateResolutionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateMileStoneOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is True once a caller has set UseDefaultCredentials, or when the starting address
        ''' was not local. While it is False, the Url setter may clear default credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The order of steps matters here: the address is set first, and the credential decision
        ''' is then made from that address, so the check always sees the configured value rather
        ''' than an empty one.
        ''' </summary>
        Public Sub New()
            ' The base SoapHttpClientProtocol constructor runs first, so the base Url and
            ' UseDefaultCredentials exist before the shadowing properties read or write them.
            MyBase.New
            ' The assignment passes through the shadowing Url setter, not straight to the base
            ' property.
            Me.Url = My.MySettings.Default.BugNetDLL_BugNetWebService_BugNetService
            ' For example, a configured local address sets UseDefaultCredentials to True through
            ' the shadowing setter, which also flips the flag to True. The flag is then reset to
            ' False on the following branch line. Reversing those two steps would leave the flag
            ' True and stop the Url setter from ever clearing the credentials.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This write goes through the shadowing UseDefaultCredentials setter, not MyBase,
                ' so it marks the choice as explicit as a side effect.
                Me.UseDefaultCredentials = true
                ' Default credentials switched on automatically for a local file-system address
                ' are recorded as not explicit, so a later move to a remote address switches them
                ' off again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting address is treated as an explicit choice, so later Url
                ' changes never touch UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base member rather than overriding it. Code that sets Url through a
        ''' SoapHttpClientProtocol reference skips the credential handling below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' The getter adds no logic and returns the base address exactly as stored.
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current address is local, the credentials
                ' were never chosen explicitly, and the new address is not local. For example, a
                ' proxy built with a local address and then given a remote one has its credentials
                ' cleared. A move from remote to local never switches them back on, and a move
                ' from local to local leaves them alone.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly, bypassing the shadowing setter, so
                    ' useDefaultCredentialsSetExplicitly stays False. A later change of address
                    ' can still apply the same rule.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The address is stored only after the check, because the condition compares
                ' against the previous value in MyBase.Url. Assigning first would make the old and
                ' new addresses identical, and the clearing branch could never run.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is shadowed for the same reason as Url. Setting it through a base-typed reference
        ''' does not mark the choice as explicit.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' The getter reads the base value directly. A caller sees any change made by the
                ' Url setter even though that change bypassed this property.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base value is written before the flag. The flag only affects later Url
                ' assignments, so the order within this setter does not change the result.
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts as explicit, even one that repeats the current value.
                ' After it, changing Url keeps whatever credential setting was chosen.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each completion event has its own handler delegate type, named after its operation. In
        ''' Visual Basic, raising an event that has no attached handlers does nothing, so
        ''' subscribing is optional.
        ''' </summary>
        Public Event SelectMileStonesCompleted As SelectMileStonesCompletedEventHandler
        
        ''' <summary>
        ''' Handlers attach with AddHandler or through a WithEvents variable holding this proxy.
        ''' Each handler stays attached until it is removed or the proxy is released.
        ''' </summary>
        Public Event SelectListIssuesCompleted As SelectListIssuesCompletedEventHandler
        
        Public Event SelectProjectsCompleted As SelectProjectsCompletedEventHandler
        
        Public Event SelectProjectUsersCompleted As SelectProjectUsersCompletedEventHandler
        
        ''' <summary>
        ''' This event follows the same pattern: one event per operation, paired by name with the
        ''' callback field of the same operation above.
        ''' </summary>
        Public Event SelectBugNetDataCompleted As SelectBugNetDataCompletedEventHandler
        
        Public Event SelectStatusCountCompleted As SelectStatusCountCompletedEventHandler
        
        Public Event SelectPriorityCountCompleted As SelectPriorityCountCompletedEventHandler
        
        Public Event SelectTypeCountCompleted As SelectTypeCountCompletedEventHandler
        
        Public Event SelectStatusCountPerProjectCompleted As SelectStatusCountPerProjectCompletedEventHandler
        
        ''' <summary>
        ''' The per-project count events mirror the overall count events above. Each uses a distinct
        ''' delegate type, so a handler written for one cannot be attached to another unless its
        ''' signature matches.
        ''' </summary>
        Public Event SelectPriorityCountPerProjectCompleted As SelectPriorityCountPerProjectCompletedEventHandler
        
    End Class
    
End Namespace
