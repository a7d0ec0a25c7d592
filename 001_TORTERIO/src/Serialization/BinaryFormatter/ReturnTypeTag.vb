' Byte tags for a return value's kind: null, primitive, object or exception.
Namespace Serialization.BinaryFormatter

    Friend Enum ReturnTypeTag As Byte
        [Null] = 2
        PrimitiveType = 8
        ObjectType = 16
        Exception = 32
    End Enum

End Namespace
