' Search link that carries a name and an arbitrary tag object.
Namespace Search
Public Interface IExternalLink
    Inherits IAttachedBase

    Property Tag As Object
    Property Name As String


End Interface
End Namespace
