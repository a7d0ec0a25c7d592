Imports System.ComponentModel

Namespace BugNetWebService
    ' The completion delegates of every operation and the completion arguments that Reference.vb
    ' does not hold, in its pattern: Result throws first when the call failed or was cancelled.

    Public Delegate Sub SelectColumnViewCompletedEventHandler(ByVal sender As Object, ByVal e As SelectColumnViewCompletedEventArgs)
    ''' <summary>
    ''' Each delegate pairs one operation with its own completion args type, so a handler reads
    ''' Result already typed for that operation; sender is whatever object raised the event.
    ''' </summary>
    Public Delegate Sub SelectMailsCompletedEventHandler(ByVal sender As Object, ByVal e As SelectMailsCompletedEventArgs)
    Public Delegate Sub SelectInternStatusCompletedEventHandler(ByVal sender As Object, ByVal e As SelectInternStatusCompletedEventArgs)
    Public Delegate Sub SelectListFilterCompletedEventHandler(ByVal sender As Object, ByVal e As SelectListFilterCompletedEventArgs)
    Public Delegate Sub SelectStatusCompletedEventHandler(ByVal sender As Object, ByVal e As SelectStatusCompletedEventArgs)
    Public Delegate Sub SelectDescriptionCompletedEventHandler(ByVal sender As Object, ByVal e As SelectDescriptionCompletedEventArgs)
    ''' <summary>
    ''' Delete handlers: the DeleteNotification args give an Object Result, and the other delete
    ''' args in this file give a Boolean.
    ''' </summary>
    Public Delegate Sub DeleteListCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteListCompletedEventArgs)
    Public Delegate Sub DeleteListIssueCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteListIssueCompletedEventArgs)
    Public Delegate Sub DeleteGroupUsersCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteGroupUsersCompletedEventArgs)
    Public Delegate Sub DeleteMailCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteMailCompletedEventArgs)
    Public Delegate Sub DeleteNotificationCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteNotificationCompletedEventArgs)
    ''' <summary>
    ''' Insert handlers: every insert args type in this file exposes a Boolean Result read from
    ''' element 0.
    ''' </summary>
    Public Delegate Sub InsertListCompletedEventHandler(ByVal sender As Object, ByVal e As InsertListCompletedEventArgs)
    Public Delegate Sub InsertListIssueCompletedEventHandler(ByVal sender As Object, ByVal e As InsertListIssueCompletedEventArgs)
    Public Delegate Sub InsertNewIssueHistoryCompletedEventHandler(ByVal sender As Object, ByVal e As InsertNewIssueHistoryCompletedEventArgs)
    Public Delegate Sub InsertNewGroupCompletedEventHandler(ByVal sender As Object, ByVal e As InsertNewGroupCompletedEventArgs)
    Public Delegate Sub InsertNewCommentCompletedEventHandler(ByVal sender As Object, ByVal e As InsertNewCommentCompletedEventArgs)
    Public Delegate Sub InsertColumnViewCompletedEventHandler(ByVal sender As Object, ByVal e As InsertColumnViewCompletedEventArgs)
    Public Delegate Sub InsertMailCompletedEventHandler(ByVal sender As Object, ByVal e As InsertMailCompletedEventArgs)
    Public Delegate Sub InsertInternStatusCompletedEventHandler(ByVal sender As Object, ByVal e As InsertInternStatusCompletedEventArgs)
    Public Delegate Sub InsertNewIssueCompletedEventHandler(ByVal sender As Object, ByVal e As InsertNewIssueCompletedEventArgs)
    Public Delegate Sub InsertNewIssueBerichtUploadCompletedEventHandler(ByVal sender As Object, ByVal e As InsertNewIssueBerichtUploadCompletedEventArgs)
    Public Delegate Sub InsertNotificationCompletedEventHandler(ByVal sender As Object, ByVal e As InsertNotificationCompletedEventArgs)
    Public Delegate Sub InsertListFilterCompletedEventHandler(ByVal sender As Object, ByVal e As InsertListFilterCompletedEventArgs)
    ''' <summary>
    ''' Update handlers: UpdateStatus and UpdateDueDateEstimation get an Object Result, and the
    ''' other update args in this file get a Boolean.
    ''' </summary>
    Public Delegate Sub UpdateStatusCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateStatusCompletedEventArgs)
    Public Delegate Sub UpdateResolutionCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateResolutionCompletedEventArgs)
    Public Delegate Sub UpdateMileStoneCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateMileStoneCompletedEventArgs)
    Public Delegate Sub SelectTypeCountPerProjectCompletedEventHandler(ByVal sender As Object, ByVal e As SelectTypeCountPerProjectCompletedEventArgs)
    Public Delegate Sub SelectListIssuesByListIdCompletedEventHandler(ByVal sender As Object, ByVal e As SelectListIssuesByListIdCompletedEventArgs)
    Public Delegate Sub SelectListsCompletedEventHandler(ByVal sender As Object, ByVal e As SelectListsCompletedEventArgs)
    Public Delegate Sub SelectPrioritiesCompletedEventHandler(ByVal sender As Object, ByVal e As SelectPrioritiesCompletedEventArgs)
    Public Delegate Sub SelectResolutionsCompletedEventHandler(ByVal sender As Object, ByVal e As SelectResolutionsCompletedEventArgs)
    Public Delegate Sub SelectAllStatusCompletedEventHandler(ByVal sender As Object, ByVal e As SelectAllStatusCompletedEventArgs)
    Public Delegate Sub SelectOpenStatusCompletedEventHandler(ByVal sender As Object, ByVal e As SelectOpenStatusCompletedEventArgs)
    Public Delegate Sub SelectTypesCompletedEventHandler(ByVal sender As Object, ByVal e As SelectTypesCompletedEventArgs)
    Public Delegate Sub SelectMileStonesByIssuesCompletedEventHandler(ByVal sender As Object, ByVal e As SelectMileStonesByIssuesCompletedEventArgs)
    Public Delegate Sub SelectCommentsCompletedEventHandler(ByVal sender As Object, ByVal e As SelectCommentsCompletedEventArgs)
    Public Delegate Sub SelectAttachmentsCompletedEventHandler(ByVal sender As Object, ByVal e As SelectAttachmentsCompletedEventArgs)
    Public Delegate Sub SelectHistoryCompletedEventHandler(ByVal sender As Object, ByVal e As SelectHistoryCompletedEventArgs)
    Public Delegate Sub SelectNotificationsCompletedEventHandler(ByVal sender As Object, ByVal e As SelectNotificationsCompletedEventArgs)
    Public Delegate Sub SelectSubIssuesCompletedEventHandler(ByVal sender As Object, ByVal e As SelectSubIssuesCompletedEventArgs)
    Public Delegate Sub SelectParentIssuesCompletedEventHandler(ByVal sender As Object, ByVal e As SelectParentIssuesCompletedEventArgs)
    Public Delegate Sub SelectRevisionCompletedEventHandler(ByVal sender As Object, ByVal e As SelectRevisionCompletedEventArgs)
    Public Delegate Sub SelectWorkReportsCompletedEventHandler(ByVal sender As Object, ByVal e As SelectWorkReportsCompletedEventArgs)
    Public Delegate Sub SelectCategoriesCompletedEventHandler(ByVal sender As Object, ByVal e As SelectCategoriesCompletedEventArgs)
    Public Delegate Sub SelectGroupUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SelectGroupUsersCompletedEventArgs)
    Public Delegate Sub SelectNonGroupUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SelectNonGroupUsersCompletedEventArgs)
    Public Delegate Sub SelectGroupsCompletedEventHandler(ByVal sender As Object, ByVal e As SelectGroupsCompletedEventArgs)
    Public Delegate Sub SelectAssignedUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SelectAssignedUsersCompletedEventArgs)
    Public Delegate Sub SelectIssuesCompletedEventHandler(ByVal sender As Object, ByVal e As SelectIssuesCompletedEventArgs)
    Public Delegate Sub SelectMileStonesCompletedEventHandler(ByVal sender As Object, ByVal e As SelectMileStonesCompletedEventArgs)
    Public Delegate Sub SelectListIssuesCompletedEventHandler(ByVal sender As Object, ByVal e As SelectListIssuesCompletedEventArgs)
    Public Delegate Sub SelectProjectsCompletedEventHandler(ByVal sender As Object, ByVal e As SelectProjectsCompletedEventArgs)
    Public Delegate Sub SelectProjectUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SelectProjectUsersCompletedEventArgs)
    Public Delegate Sub SelectBugNetDataCompletedEventHandler(ByVal sender As Object, ByVal e As SelectBugNetDataCompletedEventArgs)
    Public Delegate Sub SelectStatusCountCompletedEventHandler(ByVal sender As Object, ByVal e As SelectStatusCountCompletedEventArgs)
    Public Delegate Sub SelectPriorityCountCompletedEventHandler(ByVal sender As Object, ByVal e As SelectPriorityCountCompletedEventArgs)
    Public Delegate Sub SelectTypeCountCompletedEventHandler(ByVal sender As Object, ByVal e As SelectTypeCountCompletedEventArgs)
    Public Delegate Sub SelectStatusCountPerProjectCompletedEventHandler(ByVal sender As Object, ByVal e As SelectStatusCountPerProjectCompletedEventArgs)
    Public Delegate Sub SelectPriorityCountPerProjectCompletedEventHandler(ByVal sender As Object, ByVal e As SelectPriorityCountPerProjectCompletedEventArgs)
    Public Delegate Sub UpdateAssignedCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateAssignedCompletedEventArgs)
    Public Delegate Sub UpdateListNameCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateListNameCompletedEventArgs)
    Public Delegate Sub UpdateGroupUsersCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateGroupUsersCompletedEventArgs)
    Public Delegate Sub UpdateGroupListsCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateGroupListsCompletedEventArgs)
    Public Delegate Sub UpdateIssueStatusInternCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateIssueStatusInternCompletedEventArgs)
    Public Delegate Sub UpdateDueDateEstimationCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDueDateEstimationCompletedEventArgs)
    ''' <summary>
    ''' TestLogin reports through a Boolean Result, OpenAttachment through a String and DoNothing
    ''' through a Boolean, each read through the same guarded getter.
    ''' </summary>
    Public Delegate Sub TestLoginCompletedEventHandler(ByVal sender As Object, ByVal e As TestLoginCompletedEventArgs)
    Public Delegate Sub OpenAttachmentCompletedEventHandler(ByVal sender As Object, ByVal e As OpenAttachmentCompletedEventArgs)
    Public Delegate Sub DoNothingCompletedEventHandler(ByVal sender As Object, ByVal e As DoNothingCompletedEventArgs)

    ''' <summary>
    ''' Outcome of one SelectColumnView call: the base class keeps the error, the cancelled flag and
    ''' the caller's userState token, and this class adds only the raw return array.
    ''' </summary>
    Public Class SelectColumnViewCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        ''' <summary>
        ''' Return values of the call; Result reads only index 0, so any further elements go unused.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly builds these args, and handlers elsewhere only
        ''' read them; a successful call needs exception Nothing and cancelled False, or every read
        ''' of Result throws.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array reference rather than a copy, so a later write to element 0 of the
            ' same array is what Result returns.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws TargetInvocationException wrapping Error when Error is set, otherwise
                ' InvalidOperationException when Cancelled is True; the array is touched only
                ' after both checks pass.
                Me.RaiseExceptionIfNecessary
                ' A null element comes back as Nothing; an element of another type throws
                ' InvalidCastException, and a Nothing or empty array throws here even on success.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same guarded read as the column-view args, here for mail rows; a handler that wants to avoid
    ''' the exception tests Error and Cancelled first, since neither of those properties throws.
    ''' </summary>
    Public Class SelectMailsCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 0 must hold a DataTable or Nothing; a boxed 5 stored there, for example,
                ' makes this cast throw InvalidCastException instead of returning.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the intern-status lookup; the userState passed to the constructor comes back
    ''' unchanged through UserState, which lets one handler tell overlapping calls apart.
    ''' </summary>
    Public Class SelectInternStatusCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' Result is evaluated on every read, so repeated reads return the same DataTable
                ' instance while element 0 is unchanged, and repeated reads on a failed call throw
                ' each time.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the list-filter lookup, with the same layout: one stored array and one DataTable
    ''' read at index 0.
    ''' </summary>
    Public Class SelectListFilterCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' The order exception, cancelled, userState matches the base AsyncCompletedEventArgs
        ''' constructor that it forwards to; userState may be Nothing.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the status lookup; reading Result on a cancelled call throws
    ''' InvalidOperationException even when results already holds a table.
    ''' </summary>
    Public Class SelectStatusCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' When both an exception and cancelled True were passed, Error is checked first,
                ' so the handler sees TargetInvocationException rather than
                ' InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the description lookup, one of the two args types here whose Result is a String
    ''' rather than a table or a flag.
    ''' </summary>
    Public Class SelectDescriptionCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' CType from Object to String goes through the VB runtime: Nothing stays Nothing,
                ' a string passes through, and a boxed 42 would come back as "42".
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for list deletion; Result is the Boolean the call returned, read from index 0.
    ''' </summary>
    Public Class DeleteListCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to Boolean uses the VB runtime conversion: a boxed True passes through,
                ' Nothing gives False, a boxed 0 gives False and 3 gives True, and the string
                ' "True" parses to True while "abc" throws InvalidCastException.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for removing an issue from a list; a null element reads as False here, which a handler
    ''' cannot tell apart from a returned False.
    ''' </summary>
    Public Class DeleteListIssueCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for removing group users; a False Result comes from the returned value, while a failed
    ''' or cancelled call throws instead of reading as False.
    ''' </summary>
    Public Class DeleteGroupUsersCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for mail deletion, with the same guarded Boolean read.
    ''' </summary>
    Public Class DeleteMailCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Assigned only here; no member of this class writes the field again, so each args
            ' object reports the one array it was built with.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for notification deletion; unlike the other delete args, its Result is a plain Object.
    ''' </summary>
    Public Class DeleteNotificationCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary
                ' Casting to Object converts nothing: the element is returned as stored, possibly
                ' Nothing, and the handler must cast it itself.
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for list creation; the Boolean comes from element 0 alone.
    ''' </summary>
    Public Class InsertListCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for adding an issue to a list, the counterpart of the removal args, with the same
    ''' Boolean conversion.
    ''' </summary>
    Public Class InsertListIssueCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for writing an issue history entry; the guard runs before any conversion, so a
    ''' conversion failure surfaces as InvalidCastException and a call failure as
    ''' TargetInvocationException.
    ''' </summary>
    Public Class InsertNewIssueHistoryCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for group creation, with a Boolean Result.
    ''' </summary>
    Public Class InsertNewGroupCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for adding a comment; a boxed integer 1 at index 0 would read as True and a 0 as False.
    ''' </summary>
    Public Class InsertNewCommentCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for storing a column view, the counterpart of the column-view lookup args at the top of
    ''' this file.
    ''' </summary>
    Public Class InsertColumnViewCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Boolean is a value type, so the handler gets its own value; changing it leaves
                ' the stored element untouched.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for storing a mail; Result is a Boolean.
    ''' </summary>
    Public Class InsertMailCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for storing an intern status, the counterpart of the intern-status lookup args.
    ''' </summary>
    Public Class InsertInternStatusCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for issue creation; Result exposes only a Boolean taken from index 0.
    ''' </summary>
    Public Class InsertNewIssueCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the InsertNewIssueBerichtUpload call; Result reads the same single Boolean slot.
    ''' </summary>
    Public Class InsertNewIssueBerichtUploadCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for storing a notification; its Boolean Result differs from the Object returned by the
    ''' notification-delete args.
    ''' </summary>
    Public Class InsertNotificationCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for storing a list filter, the counterpart of the list-filter lookup args.
    ''' </summary>
    Public Class InsertListFilterCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the status update; Result is an untyped Object, so the handler decides how to read
    ''' it.
    ''' </summary>
    Public Class UpdateStatusCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary
                ' A boxed Boolean True stored here comes back as an Object holding True, and the
                ' handler then needs CBool or a cast to use it as a flag.
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the resolution update, with a Boolean Result.
    ''' </summary>
    Public Class UpdateResolutionCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the milestone update, with a Boolean Result.
    ''' </summary>
    Public Class UpdateMileStoneCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the comment lookup; Result is the DataTable at index 0, or Nothing if that element
    ''' is null.
    ''' </summary>
    Public Class SelectCommentsCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' The table is returned, not cloned, so rows that one handler adds or removes are
                ' seen by any other code holding this same args object.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the attachment lookup, with a DataTable Result.
    ''' </summary>
    Public Class SelectAttachmentsCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' A table with zero rows is a normal successful result here and is distinct from
                ' Nothing, so handlers that loop over rows should check for both.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the history lookup, with a DataTable Result.
    ''' </summary>
    Public Class SelectHistoryCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the notification lookup, with a DataTable Result.
    ''' </summary>
    Public Class SelectNotificationsCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the sub-issue lookup, with a DataTable Result.
    ''' </summary>
    Public Class SelectSubIssuesCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the parent-issue lookup, with the same DataTable read as the sub-issue args.
    ''' </summary>
    Public Class SelectParentIssuesCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the revision lookup, with a DataTable Result.
    ''' </summary>
    Public Class SelectRevisionCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the work-report lookup, with a DataTable Result.
    ''' </summary>
    Public Class SelectWorkReportsCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the category lookup, with a DataTable Result.
    ''' </summary>
    Public Class SelectCategoriesCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the group-user lookup; the matching removal and update args return Boolean flags
    ''' instead.
    ''' </summary>
    Public Class SelectGroupUsersCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the lookup of users outside a group, with the same DataTable read as the group-user
    ''' args.
    ''' </summary>
    Public Class SelectNonGroupUsersCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the group lookup, with a DataTable Result.
    ''' </summary>
    Public Class SelectGroupsCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the assigned-user lookup; the matching UpdateAssigned args return a Boolean.
    ''' </summary>
    Public Class SelectAssignedUsersCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the issue lookup, with a DataTable Result.
    ''' </summary>
    Public Class SelectIssuesCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' Like the other table reads, a Nothing or empty results array on success fails
                ' here, with NullReferenceException or IndexOutOfRangeException, before any cast.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the assignment update, with a Boolean Result.
    ''' </summary>
    Public Class UpdateAssignedCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for renaming a list, with a Boolean Result.
    ''' </summary>
    Public Class UpdateListNameCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for updating group users, with a Boolean Result.
    ''' </summary>
    Public Class UpdateGroupUsersCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for updating group lists, with a Boolean Result.
    ''' </summary>
    Public Class UpdateGroupListsCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the UpdateIssueStatusIntern call, with a Boolean Result.
    ''' </summary>
    Public Class UpdateIssueStatusInternCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the due-date estimation update; Result is an untyped Object, as with the status
    ''' update.
    ''' </summary>
    Public Class UpdateDueDateEstimationCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary
                ' No conversion happens, so a null element reaches the handler as Nothing and a
                ' wrong type only fails once the handler casts it.
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the login test; a failed call throws on Result rather than reading as False, so a
    ''' handler must separate the two cases.
    ''' </summary>
    Public Class TestLoginCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' With the VB conversion rules, a null element here reads as False, and so does a
                ' boxed 0.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for opening an attachment; the other args type here with a String Result, read with the
    ''' same Nothing-preserving conversion.
    ''' </summary>
    Public Class OpenAttachmentCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the DoNothing call; its Boolean Result is guarded like every other Result in this
    ''' file.
    ''' </summary>
    Public Class DoNothingCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Even when the returned value is ignored, reading it still rethrows a stored
                ' error, so this getter can report whether the call itself failed.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class
End Namespace
