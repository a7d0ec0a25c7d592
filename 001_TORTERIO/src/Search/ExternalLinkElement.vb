' Plain holder for a link to an external element: a display name, a free Tag object, the link
' string and the command attached to the element, each read and written without checks.
Namespace Search
''' <summary>Verweis auf ein externes Element</summary>
Public Class ExternalLinkElement
    Implements IExternalLink

    Private m_Name As String
    Private m_Tag As Object
    Private m_Link As String
    Private m_ElementCommand As Object

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Not an IExternalLink member, so code holding only the interface cannot read the link.
    ''' </summary>
    Public Property ExternalLink() As String
        Get
            Return m_Link
        End Get
        Set(ByVal value As String)
            m_Link = value
        End Set
    End Property

    Public Property Name() As String Implements IExternalLink.Name
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Public Property Tag() As Object Implements IExternalLink.Tag
        Get
            Return m_Tag
        End Get
        Set(ByVal value As Object)
            m_Tag = value
        End Set
    End Property

    ''' <summary>
    ''' Implements the IAttachedBase member, which IExternalLink must inherit for this clause to
    ''' compile.
    ''' </summary>
    Public Property ElementCommand() As Object Implements IAttachedBase.ElementCommand
        Get
            Return m_ElementCommand
        End Get
        Set(ByVal value As Object)
            m_ElementCommand = value
        End Set
    End Property

End Class
End Namespace
