' Byte codes for primitive values, null and string; 4 is skipped, so Decimal is 5.
Namespace Serialization.BinaryFormatter

    Friend Enum BinaryTypeCode As Byte
        [Boolean] = 1
        [Byte]
        [Char]
        [Decimal] = 5
        [Double]
        Int16
        Int32
        Int64
        [SByte]
        [Single]
        [TimeSpan]
        DateTime
        UInt16
        UInt32
        UInt64
        [Null]
        [String]
    End Enum

End Namespace
