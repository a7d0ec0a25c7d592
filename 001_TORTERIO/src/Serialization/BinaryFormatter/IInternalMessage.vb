' Message contract carrying a target identity and a URI.
Namespace Serialization.BinaryFormatter

    Friend Interface IInternalMessage

        Property TargetIdentity() As Object
        Property Uri() As String

    End Interface

End Namespace
