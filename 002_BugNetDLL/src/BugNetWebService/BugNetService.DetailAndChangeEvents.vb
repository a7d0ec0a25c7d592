' Declares the public events of a SOAP client proxy, one for each remote operation that selects,
' deletes, inserts or updates records. Because the class is Partial and derives from
' SoapHttpClientProtocol, these declarations join the class's other parts in the same type. Each
' event is typed by its own handler delegate, so a subscriber's method must match that delegate's
' signature. Option Strict Off allows implicit narrowing conversions and late binding in this
' file.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BugNetWebService
    
    Partial Public Class BugNetService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' A handler can be attached with AddHandler, or through a WithEvents field and Handles. In
        ''' Visual Basic, RaiseEvent does nothing when no handler is attached, so subscribing is
        ''' optional.
        ''' </summary>
        Public Event SelectColumnViewCompleted As SelectColumnViewCompletedEventHandler
        
        Public Event SelectMailsCompleted As SelectMailsCompletedEventHandler
        
        Public Event SelectInternStatusCompleted As SelectInternStatusCompletedEventHandler
        
        Public Event SelectListFilterCompleted As SelectListFilterCompletedEventHandler
        
        Public Event SelectStatusCompleted As SelectStatusCompletedEventHandler
        
        Public Event SelectDescriptionCompleted As SelectDescriptionCompletedEventHandler
        
        ''' <summary>
        ''' The Delete events take their own delegate types, separate from those of the Select
        ''' events.
        ''' </summary>
        Public Event DeleteListCompleted As DeleteListCompletedEventHandler
        
        Public Event DeleteListIssueCompleted As DeleteListIssueCompletedEventHandler
        
        Public Event DeleteGroupUsersCompleted As DeleteGroupUsersCompletedEventHandler
        
        Public Event DeleteMailCompleted As DeleteMailCompletedEventHandler
        
        Public Event DeleteNotificationCompleted As DeleteNotificationCompletedEventHandler
        
        Public Event InsertListCompleted As InsertListCompletedEventHandler
        
        Public Event InsertListIssueCompleted As InsertListIssueCompletedEventHandler
        
        Public Event InsertNewIssueHistoryCompleted As InsertNewIssueHistoryCompletedEventHandler
        
        Public Event InsertNewGroupCompleted As InsertNewGroupCompletedEventHandler
        
        Public Event InsertNewCommentCompleted As InsertNewCommentCompletedEventHandler
        
        Public Event InsertColumnViewCompleted As InsertColumnViewCompletedEventHandler
        
        Public Event InsertMailCompleted As InsertMailCompletedEventHandler
        
        Public Event InsertInternStatusCompleted As InsertInternStatusCompletedEventHandler
        
        Public Event InsertNewIssueCompleted As InsertNewIssueCompletedEventHandler
        
        Public Event InsertNewIssueBerichtUploadCompleted As InsertNewIssueBerichtUploadCompletedEventHandler
        
        Public Event InsertNotificationCompleted As InsertNotificationCompletedEventHandler
        
        Public Event InsertListFilterCompleted As InsertListFilterCompletedEventHandler
        
        ''' <summary>
        ''' UpdateStatusCompleted is the only Update event declared in this part of the class.
        ''' </summary>
        Public Event UpdateStatusCompleted As UpdateStatusCompletedEventHandler
    End Class
    
End Namespace
