' Contract returning ObjectInfo for a source object and type, given the serializer and the
' basic-type set.
Imports TORTERIO.ReflectionTools
Imports TORTERIO.ReflectionTools.Interfaces


Namespace Serialization.Interfaces

    Public Interface IReflectionPropertyCache

        Function GetCachedObjectInfo(source As Object, sourceType As Type, serializer As ISimpleSerializer, basicTypes As IBasicTypes) As ObjectInfo

    End Interface

End Namespace
