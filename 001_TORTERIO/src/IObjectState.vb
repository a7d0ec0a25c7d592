''' <summary>
''' Exposes an object's change state and lets callers accept or reject pending changes.
''' </summary>
Public Interface IObjectState
    ReadOnly Property ObjectState As ObjectStateEnum

    Sub AcceptChanges()
    Sub RejectChanges()
End Interface
