Namespace Tools
''' <summary>
''' The function panel DataGridViewServiceProvider shows on a grid after Ctrl+Shift: print the grid
''' or close the panel.
''' </summary>
Public Class ucDGVSPFunc

    Public Event PrintDGV(sender As Object, e As EventArgs)
    Public Event Close(sender As Object, e As EventArgs)

    Private Sub bPrint_Click(sender As Object, e As EventArgs) Handles bPrint.Click
        RaiseEvent PrintDGV(Me, EventArgs.Empty)
    End Sub

    Private Sub bClose_Click(sender As Object, e As EventArgs) Handles bClose.Click
        RaiseEvent Close(Me, EventArgs.Empty)
    End Sub

End Class
End Namespace
