''' <summary>
''' Keeps a process-wide key/value session store in a shared dictionary and announces each write
''' through the shared SessionValueChanged event. Callers must run InitializeService first; it also
''' wipes any stored values when called again. Every change flows through the three-argument Set,
''' which raises the event with a SessionValueChangedEventArgs carrying the sender text, key, old
''' and new values and a timestamp. PropertyChangedEventArgs is a separate read-only carrier of a
''' key and its old and new values, and SessionService does not use it.
''' </summary>
Public Class PropertyChangedEventArgs
    Inherits EventArgs

    Private m_properties As Properties
    Private m_key As String
    Private m_newValue As Object
    Private m_oldValue As Object

    ReadOnly Property Properties As Properties
        Get
            Return m_properties
        End Get
    End Property

    ReadOnly Property Key As String
        Get
            Return m_key
        End Get
    End Property

    ReadOnly Property NewValue As Object
        Get
            Return m_newValue
        End Get
    End Property

    ReadOnly Property OldValue As Object
        Get
            Return m_oldValue
        End Get
    End Property

    Public Sub New(ByVal properties As Properties, ByVal key As String, ByVal oldValue As Object, ByVal newValue As Object)
        Me.m_properties = properties
        Me.m_key = key
        Me.m_oldValue = oldValue
        Me.m_newValue = newValue
    End Sub
End Class

    Public Class SessionValueChangedEventArgs
        Inherits EventArgs

        Private m_Sender As String
        Private m_Key As String
        Private m_OldValue As Object
        Private m_NewValue As Object
        Private m_TimeStamp As Date

    ''' <summary>
    ''' Unlike the other members, handlers can write these, but SessionService never reads them back
    ''' after raising the event.
    ''' </summary>
    Property ResultBool As Boolean
    Property ResultString As String
    Property ResultUserObject As Object


    Public ReadOnly Property Sender As String
            Get
                Return m_Sender
            End Get

        End Property
        Public ReadOnly Property Key As String
            Get
                Return m_Key
            End Get

        End Property
        Public ReadOnly Property OldValue As Object
            Get
                Return m_OldValue
            End Get

        End Property
        Public ReadOnly Property NewValue As Object
            Get
                Return m_NewValue
            End Get

        End Property

        Public ReadOnly Property TimeStamp As Date
            Get
                Return m_TimeStamp
            End Get
        End Property
        ''' <summary>
        ''' This overload leaves Sender as Nothing; both overloads take the timestamp from Now at
        ''' construction.
        ''' </summary>
        Sub New(ByVal Key As String, ByVal OldValue As Object, ByVal NewValue As Object)
            Me.m_Key = Key
            Me.m_OldValue = OldValue
            Me.m_NewValue = NewValue
            Me.m_TimeStamp = Now
        End Sub
        Sub New(ByVal Sender As String, ByVal Key As String, ByVal OldValue As Object, ByVal NewValue As Object)
            Me.m_Sender = Sender
            Me.m_Key = Key
            Me.m_OldValue = OldValue
            Me.m_NewValue = NewValue
            Me.m_TimeStamp = Now
        End Sub
    End Class
    Public Class SessionService

    ''' <summary>
    ''' Stays Nothing until InitializeService runs, so Get, Set or Remove called before it throws
    ''' NullReferenceException.
    ''' </summary>
    Private Shared m_SessionData As Dictionary(Of String, Object)
    Sub New()


    End Sub
    Public Shared Sub InitializeService()
        m_SessionData = New Dictionary(Of String, Object)
    End Sub
    ''' <summary>
    ''' Returns Nothing both for a missing key and for a stored Nothing, so callers cannot tell the
    ''' two apart.
    ''' </summary>
    Public Shared Function [Get](ByVal Key As String) As Object

        If Not m_SessionData.ContainsKey(Key) Then Return Nothing
        Return m_SessionData(Key)
    End Function
    ''' <summary>
    ''' On a miss the default is stored as well as returned, so a later Get(Key) returns it; no
    ''' event is raised for this insertion.
    ''' </summary>
    Public Shared Function [Get](ByVal Key As String, ByVal DefaultValue As Object) As Object
        If Not m_SessionData.ContainsKey(Key) Then
            m_SessionData.Add(Key, DefaultValue)
            Return DefaultValue
        Else
            Return m_SessionData(Key)
        End If
    End Function
    Public Shared Sub [Set](ByVal Key As String, ByVal Value As Object)
        ' The event reports the sender as the literal text "Unkown", spelled as written.
        [Set]("Unkown", Key, Value)
    End Sub
    ''' <summary>
    ''' Raises the event even when the value is unchanged. For example, Set("a", 1) then Set("a", 2)
    ''' gives OldValue 1 and NewValue 2, while the first call gives OldValue Nothing.
    ''' </summary>
    Public Shared Sub [Set](ByVal Sender As String, ByVal Key As String, ByVal Value As Object)
        Dim OldValue As Object = Nothing
        If Not m_SessionData.ContainsKey(Key) Then
            m_SessionData.Add(Key, Value)
        Else
            OldValue = m_SessionData(Key)
            m_SessionData(Key) = Value
        End If

        Dim sessionValueChangedEventArguments As New SessionValueChangedEventArgs(Sender, Key, OldValue, Value)
        OnValueChanged(sessionValueChangedEventArguments)

    End Sub
    Public Shared Sub Remove(ByVal Key As String)
        ' Setting Nothing first makes the change event fire with NewValue Nothing before the key
        ' is deleted, even for a key that was absent.
        [Set](Key, Nothing)
        m_SessionData.Remove(Key)

    End Sub

    Private Shared Sub OnValueChanged(ByVal e As SessionValueChangedEventArgs)
        ' The sender argument is Nothing because the event is shared; the caller's identity
        ' travels in e.Sender instead.
        RaiseEvent SessionValueChanged(Nothing, e)
    End Sub

    Shared Event SessionValueChanged As SessionValueChangedEventHandler

End Class
