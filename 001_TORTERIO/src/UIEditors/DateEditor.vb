' Drop-down body for a nullable date. Ticking chkDateEmpty means no date and disables the
' calendar. Otherwise DateValue is the calendar's selection start.
Namespace UIEditors
Public Class DateEditor
    Public Property DateValue As Date?
        Get
            If chkDateEmpty.Checked Then
                Return Nothing
            Else
                Return moncal.SelectionStart
            End If
        End Get
        Set(value As Date?)
            If value.HasValue Then
                moncal.SelectionStart = value
            Else
                ' Setting Nothing only ticks the box, and the calendar keeps whatever date it had.
                chkDateEmpty.Checked = True
            End If
        End Set
    End Property

    Private Sub chkDateEmpty_CheckedChanged(sender As Object, e As EventArgs) Handles chkDateEmpty.CheckedChanged
        moncal.Enabled = Not chkDateEmpty.Checked
    End Sub

End Class
End Namespace
