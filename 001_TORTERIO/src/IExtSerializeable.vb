' Contract for loading an object's data from a SerializationInfo and StreamingContext.
Imports System.Runtime.Serialization

Public Interface IExtSerializeable
    Sub SetObjectData(info As SerializationInfo, context As StreamingContext)
End Interface
