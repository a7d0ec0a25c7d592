''' <summary>
''' Creates a copy of itself
''' </summary>
Public Interface ICopyAble
    ''' <summary>
    ''' Returns Object, so callers must cast to the concrete type.
    ''' </summary>
    Function Copy() As Object
End Interface
