''' <summary>
''' Keyed store of values, the memento of IMementoCapable. Every change raises PropertyChanged
''' with the old and the new value.
''' </summary>
Public Class Properties

    Private m_Values As New Dictionary(Of String, Object)

    Public Event PropertyChanged As PropertyChangedEventHandler

    ''' <summary>
    ''' Returns the stored value converted to T, or defaultValue when the key is missing or the
    ''' value cannot be converted.
    ''' </summary>
    Public Function [Get](Of T)(ByVal key As String, ByVal defaultValue As T) As T
        If key Is Nothing OrElse Not m_Values.ContainsKey(key) Then Return defaultValue
        Try
            Return CType(m_Values(key), T)
        Catch ex As Exception
            Return defaultValue
        End Try
    End Function

    Public Sub [Set](ByVal key As String, ByVal value As Object)
        Dim oldValue As Object = Nothing
        m_Values.TryGetValue(key, oldValue)
        m_Values(key) = value
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me, key, oldValue, value))
    End Sub

End Class
