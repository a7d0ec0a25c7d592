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

    Private Shared ReadOnly m_Seen As New List(Of String)

    ' Page setup: OK; preview: once its pages are drawn, print them to the default printer and close.
    Private Shared Sub AnswerPrintDialogs(sender As Object, e As EventArgs)
        For Each form In Application.OpenForms.Cast(Of Form)().ToList()
            If form.Visible AndAlso Not m_Seen.Contains(form.GetType().Name) Then
                m_Seen.Add(form.GetType().Name)
                If TypeOf form Is PrintPreviewDialog Then
                    Dim preview = CType(form, PrintPreviewDialog)
                    preview.Document.Print()
                    preview.Close()
                Else
                    Dim ok = form.AcceptButton
                    If ok IsNot Nothing Then ok.PerformClick()
                End If
            End If
        Next
    End Sub

    <Fact>
    Public Sub PanelPrintPrintsTheVisibleColumnsToThePrinter()
        Dim pdfDir = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before = If(IO.Directory.Exists(pdfDir), IO.Directory.GetFiles(pdfDir).Length, 0)
        Dim pages As Integer = 0
        Using form As New Form
            Dim grid As New DataGridView With {.Dock = DockStyle.Fill}
            form.Controls.Add(grid)
            form.Show()
            DataGridViewServiceProvider.Fill(grid, Table("Alpha", "Beta"))
            DataGridViewServiceProvider.Register(grid)
            Dim onKeyDown = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            onKeyDown.Invoke(grid, {New KeyEventArgs(Keys.ShiftKey Or Keys.Control)})
            Dim panel = grid.Controls.OfType(Of ucDGVSPFunc)().Single()
            m_Seen.Clear()
            AddHandler Application.Idle, AddressOf AnswerPrintDialogs
            Try
                panel.Controls.OfType(Of Button)().Single(Function(b) b.Text <> "Schließen").PerformClick()
            Finally
                RemoveHandler Application.Idle, AddressOf AnswerPrintDialogs
            End Try
        End Using
        Assert.Contains("PrintPreviewDialog", m_Seen)
        Dim sw = Stopwatch.StartNew()
        While sw.Elapsed.TotalSeconds < 30 AndAlso (Not IO.Directory.Exists(pdfDir) OrElse IO.Directory.GetFiles(pdfDir).Length = before)
            Threading.Thread.Sleep(200)
        End While
        Assert.True(IO.Directory.GetFiles(pdfDir).Length > before)
    End Sub
End Class
