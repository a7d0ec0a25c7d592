Namespace DataVisualizer
''' <summary>
''' Column layout of a grid for the XmlSerializer: entry i of VisibleCols, DisplayIndex and
''' ColWidth belong to the same column.
''' </summary>
Public Class SerializeableDataVisualizer

    Public Property Thema As String
    Public Property VisibleCols As List(Of String)
    Public Property DisplayIndex As List(Of Integer)
    Public Property ColWidth As List(Of Integer)

    Public Sub New()
        VisibleCols = New List(Of String)
        DisplayIndex = New List(Of Integer)
        ColWidth = New List(Of Integer)
    End Sub

End Class
End Namespace
