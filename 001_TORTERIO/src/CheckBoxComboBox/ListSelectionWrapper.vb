Namespace CheckBoxComboBox
''' <summary>
''' DataSource for a CheckBoxComboBox: wraps each row or string with its selection. Every item's
''' NameConcatenated is the names of all selected items, so the box shows them as its text.
''' </summary>
Public Class ListSelectionWrapper(Of T)
    Inherits List(Of ObjectSelectionWrapper(Of T))

    Private m_ColumnName As String

    Public Sub New(ByVal rows As DataRowCollection, ByVal columnName As String)
        m_ColumnName = columnName
        For Each row As Object In rows
            Add(New ObjectSelectionWrapper(Of T)(CType(row, T), Me))
        Next
    End Sub

    Public Sub New(ByVal items As List(Of T))
        For Each entry As T In items
            Add(New ObjectSelectionWrapper(Of T)(entry, Me))
        Next
    End Sub

    Friend Function GetName(ByVal item As T) As String
        If TypeOf item Is DataRow AndAlso m_ColumnName IsNot Nothing Then Return Convert.ToString(CType(CObj(item), DataRow)(m_ColumnName))
        Return Convert.ToString(item)
    End Function

    Friend ReadOnly Property SelectedNames As String
        Get
            Return String.Join(", ", FindAll(Function(w) w.Selected).Select(Function(w) w.Name))
        End Get
    End Property
End Class

Public Class ObjectSelectionWrapper(Of T)
    Private m_Container As ListSelectionWrapper(Of T)

    Public Sub New(ByVal item As T, ByVal container As ListSelectionWrapper(Of T))
        Me.Item = item
        m_Container = container
    End Sub

    ''' <summary>The wrapped row or string.</summary>
    Public ReadOnly Property Item As T

    Public ReadOnly Property Name As String
        Get
            Return m_Container.GetName(Item)
        End Get
    End Property

    Public ReadOnly Property NameConcatenated As String
        Get
            Return m_Container.SelectedNames
        End Get
    End Property

    Public Property Selected As Boolean
End Class
End Namespace
