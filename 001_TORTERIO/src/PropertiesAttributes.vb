''' <summary>
''' http://stackoverflow.com/questions/37004841/propertygrid-editing-a-string-multiple-lines
''' </summary>
''' <remarks></remarks>
Public Class PropertiesAttributes
    Public Attributes As Dictionary(Of String, String)

    Public Sub New()
        Me.Attributes = New Dictionary(Of String, String)
    End Sub

    ''' <summary>
    ''' Reading a missing key returns an empty string, because Get yields Nothing and
    ''' Convert.ToString maps Nothing to String.Empty.
    ''' </summary>
    Default Public Property Item([property] As String) As String
        Get
            Return Convert.ToString(Me.[Get]([property]))
        End Get
        Set
            Me.[Set]([property], value)
        End Set
    End Property


    Public Function [Get]([property] As String) As Object
        If Not Me.Attributes.ContainsKey([property]) Then
            Return Nothing
        End If
        Return Me.Attributes([property])
    End Function
    ''' <summary>
    ''' Adds a new key or overwrites an existing one, so setting the same key twice keeps the last
    ''' value instead of throwing.
    ''' </summary>
    Public Sub [Set]([property] As String, value As String)

        Dim oldvalue As String = Nothing

        If Not Me.Attributes.ContainsKey([property]) Then
            Me.Attributes.Add([property], value)
        Else
            oldvalue = CStr(Me.[Get]([property]))
            Me.Attributes([property]) = value
        End If

    End Sub

End Class
