Namespace ADGV
''' <summary>
''' A DataGridView that carries a filter and a sort as strings (DataView RowFilter and Sort form);
''' each change raises its event, so a DataGridFilterBox over the grid applies it.
''' </summary>
Public Class AdvancedDataGridView
    Inherits DataGridView

    Private m_FilterString As String = String.Empty
    Private m_SortString As String = String.Empty

    Public Event FilterStringChanged As EventHandler
    Public Event SortStringChanged As EventHandler

    Public Property FilterString As String
        Get
            Return m_FilterString
        End Get
        Set(value As String)
            m_FilterString = If(value, String.Empty)
            RaiseEvent FilterStringChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property SortString As String
        Get
            Return m_SortString
        End Get
        Set(value As String)
            m_SortString = If(value, String.Empty)
            RaiseEvent SortStringChanged(Me, EventArgs.Empty)
        End Set
    End Property
End Class

Public Class ADGVFilterEventArgs
    Inherits EventArgs
End Class

Public Class SearchToolBarSearchEventArgs
    Inherits EventArgs
End Class
End Namespace
