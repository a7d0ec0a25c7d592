' Caches ReflectionTools.ObjectInfo per Type in a dictionary shared by every instance: an entry is
' built on the first request for a type, and the same object is returned afterwards. One overload
' builds entries with a serializer and a basic-type provider; the other builds them without. Once
' an instance has used the serializer overload, its flag makes the plain overload throw. Because
' the dictionary is shared, an entry built by either overload is returned by both.
Imports TORTERIO.ReflectionTools.Interfaces

Namespace Serialization
    Public Class ReflectionPropertyCache
        Implements Interfaces.IReflectionPropertyCache
        ''' <summary>
        ''' Set by the serializer overload and never cleared, so the check in the plain overload
        ''' lasts for the instance's lifetime.
        ''' </summary>
        Private isUsingSerializer As Boolean = False
        Private Shared objectInfoList As New Dictionary(Of Type, ReflectionTools.ObjectInfo)

        Public Function GetCachedObjectInfo(ByVal source As Object, ByVal sourceType As Type, ByVal serializer As ISimpleSerializer, ByVal basicTypes As Interfaces.IBasicTypes) As ReflectionTools.ObjectInfo Implements Interfaces.IReflectionPropertyCache.GetCachedObjectInfo
            isUsingSerializer = True
            Dim info As ReflectionTools.ObjectInfo = Nothing
            If objectInfoList.ContainsKey(source.GetType) Then
                info = objectInfoList.Item(sourceType)
            Else
                info = New ReflectionTools.ObjectInfo(sourceType, source, serializer, basicTypes)
                objectInfoList.Add(sourceType, info)
            End If
            Return info
        End Function

        Public Function GetCachedObjectInfo(ByVal source As Object, ByVal sourceType As Type) As ReflectionTools.ObjectInfo
            If isUsingSerializer Then Throw New InvalidOperationException("You can not Initialize the Cache with dependancies to serialization and without dependancies or reflection info will not initialized correctly for serialization.")
            Dim info As ReflectionTools.ObjectInfo = Nothing
            If objectInfoList.ContainsKey(source.GetType) Then
                info = objectInfoList.Item(sourceType)
            Else
                info = New ReflectionTools.ObjectInfo(source, sourceType)
                objectInfoList.Add(sourceType, info)
            End If
            Return info
        End Function
    End Class
End Namespace
