''' <summary>
''' This interface is used to extract and set the state of an object.
''' </summary>
Public Interface IMementoCapable
    Function CreateMemento() As Properties
    ''' <summary>
    ''' SetMemento takes the Properties object that CreateMemento returns.
    ''' </summary>
    Sub SetMemento(memento As Properties)
End Interface
