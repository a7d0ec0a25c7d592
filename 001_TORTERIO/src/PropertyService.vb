''' <summary>
''' The application's settings, read through one shared Properties store.
''' </summary>
Public Class PropertyService

    Private Shared m_Properties As New Properties

    Public Shared ReadOnly Property Properties As Properties
        Get
            Return m_Properties
        End Get
    End Property

    ''' <summary>
    ''' Never throws: a missing key or a value of another type gives defaultValue.
    ''' </summary>
    Public Shared Function [Get](Of T)(ByVal key As String, ByVal defaultValue As T) As T
        Return m_Properties.Get(Of T)(key, defaultValue)
    End Function

End Class
