' Contract for parsing a value with a success flag, an error text and a null-allowed flag.
Namespace Parsers
Public Interface IParser
    Function Parse(val As [Object]) As [Boolean]
    ReadOnly Property ErrorText() As [String]
    ReadOnly Property AllowNull() As [Boolean]
End Interface
End Namespace
