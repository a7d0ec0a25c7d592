' Declares the completion events of the BugNetService SOAP client, each named for a Select
' operation, in one part of a partial class whose other parts compile into the same type.
' Inheriting SoapHttpClientProtocol gives the class that base class's HTTP and SOAP transport
' settings. Option Strict Off applies only to this file.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BugNetWebService
    
    Partial Public Class BugNetService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' In Visual Basic only code inside BugNetService can raise these events with RaiseEvent.
        ''' Callers subscribe with AddHandler or a WithEvents field, and each handler must match the
        ''' event's named delegate type.
        ''' </summary>
        Public Event SelectTypeCountPerProjectCompleted As SelectTypeCountPerProjectCompletedEventHandler
        
        Public Event SelectListIssuesByListIdCompleted As SelectListIssuesByListIdCompletedEventHandler
        
        Public Event SelectListsCompleted As SelectListsCompletedEventHandler
        
        Public Event SelectPrioritiesCompleted As SelectPrioritiesCompletedEventHandler
        
        Public Event SelectResolutionsCompleted As SelectResolutionsCompletedEventHandler
        
        Public Event SelectAllStatusCompleted As SelectAllStatusCompletedEventHandler
        
        Public Event SelectOpenStatusCompleted As SelectOpenStatusCompletedEventHandler
        
        Public Event SelectTypesCompleted As SelectTypesCompletedEventHandler
        
        ''' <summary>
        ''' One event can have several handlers, which run in the order they were added. Raising an
        ''' event that has no handlers does nothing.
        ''' </summary>
        Public Event SelectMileStonesByIssuesCompleted As SelectMileStonesByIssuesCompletedEventHandler
        
        Public Event SelectCommentsCompleted As SelectCommentsCompletedEventHandler
        
        Public Event SelectAttachmentsCompleted As SelectAttachmentsCompletedEventHandler
        
        Public Event SelectHistoryCompleted As SelectHistoryCompletedEventHandler
        
        Public Event SelectNotificationsCompleted As SelectNotificationsCompletedEventHandler
        
        Public Event SelectSubIssuesCompleted As SelectSubIssuesCompletedEventHandler
        
        Public Event SelectParentIssuesCompleted As SelectParentIssuesCompletedEventHandler
        
        Public Event SelectRevisionCompleted As SelectRevisionCompletedEventHandler
        
        Public Event SelectWorkReportsCompleted As SelectWorkReportsCompletedEventHandler
        
        Public Event SelectCategoriesCompleted As SelectCategoriesCompletedEventHandler
        
        Public Event SelectGroupUsersCompleted As SelectGroupUsersCompletedEventHandler
        
        Public Event SelectNonGroupUsersCompleted As SelectNonGroupUsersCompletedEventHandler
        
        Public Event SelectGroupsCompleted As SelectGroupsCompletedEventHandler
        
        Public Event SelectAssignedUsersCompleted As SelectAssignedUsersCompletedEventHandler
        
        ''' <summary>
        ''' Renaming or removing any of these events breaks every subscriber that refers to it by
        ''' name.
        ''' </summary>
        Public Event SelectIssuesCompleted As SelectIssuesCompletedEventHandler
        
    End Class
    
End Namespace
