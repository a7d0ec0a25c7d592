' Offers shared entry points that turn an object into XML text or stream output and read XML back
' into a typed object. Every call builds a new serializer with a new property cache, so no
' serializer instance is reused between calls. The attribute-aware path pairs
' AttributeInfoMarkedSerializer with AttributeInfoReflectionPropertyCache, whose per-type
' ObjectInfo dictionary is a Shared field, so metadata built in one call is reused by later ones.
' Both Deserialize overloads go through SimpleSerialization.
Imports System.Text

''' <summary>
''' Facade to cleanly separate the SimpleSerialization
''' and AttributeInfoMarkedSerializer Serializers
''' </summary>
''' <remarks></remarks>
Public Class SerializerFacade
    ''' <summary>
    ''' Serialize without attribute info
    ''' </summary>
    ''' <param name="source"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SerializeBasic(source As Object) As StringBuilder

        Dim stream As New System.Text.StringBuilder
        Dim serial As New TORTERIO.Serialization.SimpleSerialization(New TORTERIO.Serialization.ReflectionPropertyCache)

        serial.Serialize(stream, source)

        Return stream
    End Function
    ''' <summary>
    ''' Serialize WITH attribute information
    ''' </summary>
    ''' <param name="source"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SerializeWithAttributeInformation(source As Object) As StringBuilder

        Dim stream As New System.Text.StringBuilder

        Dim serial As New AttributeInfoMarkedSerializer(New AttributeInfoReflectionPropertyCache)
        serial.Serialize(stream, source)

        Return stream
    End Function


    ''' <summary>
    ''' Writes into the caller's stream and returns that same stream object.
    ''' </summary>
    Public Shared Function SerializeWithAttributeInformation(source As Object, stream As IO.Stream) As IO.Stream

        Dim test As New System.Text.StringBuilder

        Dim serial As New AttributeInfoMarkedSerializer(New AttributeInfoReflectionPropertyCache)
        serial.Serialize(stream, source)

        Return stream
    End Function

    Public Shared Function Serialize(source As Object, stream As IO.Stream) As IO.Stream

        Dim serial As New TORTERIO.Serialization.SimpleSerialization(New TORTERIO.Serialization.ReflectionPropertyCache)
        serial.Serialize(stream, source)
        Return stream


    End Function


    Public Shared Function Deserialize(Of T)(stream As IO.Stream) As T

        Dim s As New System.Text.StringBuilder

        Dim serial As New TORTERIO.Serialization.SimpleSerialization(New TORTERIO.Serialization.ReflectionPropertyCache)

        ' DirectCast throws InvalidCastException when the deserialized object is not a T.
        Return DirectCast(serial.Deserialize(stream, GetType(T)), T)

    End Function

    Public Shared Function Deserialize(Of T)(XML As String) As T

        Dim ms As New IO.MemoryStream
        Dim sr As New IO.StreamWriter(ms)
        sr.Write(XML)

        ' Flush pushes the buffered characters into the memory stream, and rewinding to 0 lets
        ' deserialization start at the first byte; without either step the reader would find no
        ' data.
        sr.Flush()
        ms.Position = 0

        Dim serial As New TORTERIO.Serialization.SimpleSerialization(New TORTERIO.Serialization.ReflectionPropertyCache)

        Return DirectCast(serial.Deserialize(ms, GetType(T)), T)
    End Function


End Class
