Imports TORTERIO.Tools

Public Class ServiceProviderTests
    Private Shared Function Table(ParamArray names() As String) As DataTable
        Dim t As New DataTable
        t.Columns.Add("Name", GetType(String))
        For Each n In names
            t.Rows.Add(n)
        Next
        Return t
    End Function

    <Fact>
    Public Sub FillRebindsAndKeepsSelectedRowAndSort()
        Using form As New Form
            Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
            form.Controls.Add(grid)
            form.Show()
            DataGridViewServiceProvider.Fill(grid, Table("c", "a", "b"))
            grid.ClearSelection()
            grid.Rows(2).Selected = True
            DataGridViewServiceProvider.Fill(grid, Table("c", "a", "b", "e"))
            Assert.True(grid.Rows(2).Selected)
            grid.Sort(grid.Columns("Name"), ComponentModel.ListSortDirection.Descending)
            DataGridViewServiceProvider.Fill(grid, Table("d", "a", "c", "b"))
            Assert.Equal("d", grid.Rows(0).Cells(0).Value)
            Assert.Equal("a", grid.Rows(3).Cells(0).Value)
            Assert.Equal(SortOrder.Descending, grid.SortOrder)
        End Using
    End Sub

    <Fact>
    Public Sub CtrlShiftShowsTheFunctionPanelWhichCloses()
        Using form As New Form
            Dim grid As New DataGridView With {.Dock = DockStyle.Fill}
            form.Controls.Add(grid)
            form.Show()
            DataGridViewServiceProvider.Register(grid)
            DataGridViewServiceProvider.Register(grid)
            Dim onKeyDown = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            onKeyDown.Invoke(grid, {New KeyEventArgs(Keys.ShiftKey Or Keys.Control)})
            onKeyDown.Invoke(grid, {New KeyEventArgs(Keys.ShiftKey Or Keys.Control)})
            Dim panel = grid.Controls.OfType(Of ucDGVSPFunc)().Single()
            Assert.Equal(New Point(grid.Width - 165 - 20, grid.Height - 30 - 15), panel.Location)
            panel.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Schließen").PerformClick()
            Assert.Empty(grid.Controls.OfType(Of ucDGVSPFunc)())
        End Using
    End Sub
End Class
