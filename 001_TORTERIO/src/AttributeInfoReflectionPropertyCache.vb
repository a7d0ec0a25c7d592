Imports TORTERIO.Serialization.Interfaces
Imports TORTERIO.ReflectionTools.Interfaces
Imports TORTERIO.ReflectionTools

Public Class AttributeInfoReflectionPropertyCache
    Implements TORTERIO.Serialization.Interfaces.IReflectionPropertyCache

    ''' <summary>
    ''' Shared, so type information built by any cache instance is reused by every later instance
    ''' for the life of the process.
    ''' </summary>
    Shared objectInfoList As New Dictionary(Of Type, ObjectInfo)

    ''' <summary>
    ''' Return a ObjectInfo object from cache,
    ''' if this type has never been seen yet, create a new objectInfo object
    ''' </summary>
    ''' <param name="source"></param>
    ''' <param name="sourceType"></param>
    ''' <param name="serializer"></param>
    ''' <param name="basicTypes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCachedObjectInfo(source As Object, sourceType As Type, serializer As ISimpleSerializer, basicTypes As IBasicTypes) As ReflectionTools.ObjectInfo Implements TORTERIO.Serialization.Interfaces.IReflectionPropertyCache.GetCachedObjectInfo

        Dim objectInfo As ObjectInfo = Nothing
        ' The first call for a type builds its ObjectInfo from the given source, serializer and
        ' basicTypes. Later calls return that entry and ignore these arguments.
        If objectInfoList.ContainsKey(sourceType) Then

            objectInfo = objectInfoList(sourceType)

        Else

            objectInfo = New AttributeInfoObjectInfo(sourceType, source, serializer, basicTypes)

            ' add the new objectInfo object to the list
            objectInfoList.Add(sourceType, objectInfo)

        End If

        Return objectInfo
    End Function
End Class
