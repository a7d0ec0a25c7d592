' Tracks whether an object record is registered and its reference resolved.
Namespace Serialization.BinaryFormatter

    Friend Enum ObjectRecordStatus As Byte
        Unregistered
        ReferenceUnsolved
        ReferenceSolved
    End Enum

End Namespace
