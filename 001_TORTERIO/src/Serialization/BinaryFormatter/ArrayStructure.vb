' How an array is laid out: single, jagged or multi-dimensional.
Namespace Serialization.BinaryFormatter

    Friend Enum ArrayStructure As Byte
        SingleDimensional
        Jagged
        MultiDimensional
    End Enum

End Namespace
