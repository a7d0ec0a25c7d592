' Bit flags for a method call's arguments; FormatMask 15 spans the four low bits, and
' NeedsInfoArrayMask 32972 combines 4, 8, 64, 128 and 32768.
Namespace Serialization.BinaryFormatter

    Friend Enum MethodFlags
        NoArguments = 1
        PrimitiveArguments = 2
        ArgumentsInSimpleArray = 4
        ArgumentsInMultiArray = 8
        ExcludeLogicalCallContext = 16
        IncludesLogicalCallContext = 64
        IncludesSignature = 128
        FormatMask = 15
        GenericArguments = 32768
        NeedsInfoArrayMask = 32972
    End Enum

End Namespace
