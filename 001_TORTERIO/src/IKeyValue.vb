''' <summary>
''' Interface to get the unique key value of this object
''' </summary>
Public Interface IKeyValue
    ''' <summary>
    ''' Typed as Object, so callers cast the key or compare it through Equals.
    ''' </summary>
    Function GetKey() As Object
End Interface
