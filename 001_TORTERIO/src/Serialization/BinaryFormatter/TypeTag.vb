' Byte tags for a value's kind, from primitive and string to arrays.
Namespace Serialization.BinaryFormatter

    Friend Enum TypeTag As Byte
        PrimitiveType
        [String]
        ObjectType
        RuntimeType
        GenericType
        ArrayOfObject
        ArrayOfString
        ArrayOfPrimitiveType
    End Enum

End Namespace
