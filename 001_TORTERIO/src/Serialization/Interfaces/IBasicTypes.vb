' Contract supplying the list of types treated as basic.
Namespace Serialization.Interfaces

    Public Interface IBasicTypes

        Function GetBasicTypes() As List(Of Type)

    End Interface

End Namespace
