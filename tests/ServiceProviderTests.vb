Imports TORTERIO.Tools

Public Class ServiceProviderTests
    ''' <summary>
    ''' The table has one "Name" column and one row per argument, in the order given.
    ''' </summary>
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
            ' FullRowSelect makes Rows(2).Selected mark the whole row.
            Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
            form.Controls.Add(grid)
            form.Show()
            DataGridViewServiceProvider.Fill(grid, Table("c", "a", "b"))
            grid.ClearSelection()
            grid.Rows(2).Selected = True
            ' The new table is one row longer, and the third row stays selected after rebinding.
            DataGridViewServiceProvider.Fill(grid, Table("c", "a", "b", "e"))
            Assert.True(grid.Rows(2).Selected)
            grid.Sort(grid.Columns("Name"), ComponentModel.ListSortDirection.Descending)
            ' The descending sort on Name survives rebinding, so the rows read d, c, b, a even
            ' though the table lists d, a, c, b.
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
            ' The grid is registered twice and Ctrl+Shift is sent twice below, yet Single still
            ' requires exactly one panel.
            DataGridViewServiceProvider.Register(grid)
            ' OnKeyDown is Protected on Control, so it is reached by reflection to raise KeyDown
            ' as a real key press would.
            Dim onKeyDown = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            onKeyDown.Invoke(grid, {New KeyEventArgs(Keys.ShiftKey Or Keys.Control)})
            onKeyDown.Invoke(grid, {New KeyEventArgs(Keys.ShiftKey Or Keys.Control)})
            Dim panel = grid.Controls.OfType(Of ucDGVSPFunc)().Single()
            ' The panel sits 185 pixels left of and 45 above the grid's lower right corner, so a
            ' 300×200 grid puts it at (115, 155).
            Assert.Equal(New Point(grid.Width - 165 - 20, grid.Height - 30 - 15), panel.Location)
            ' Clicking "Schließen" removes the panel from the grid's controls.
            panel.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Schließen").PerformClick()
            Assert.Empty(grid.Controls.OfType(Of ucDGVSPFunc)())
        End Using
    End Sub

    <Fact>
    Public Sub PrintedCellsStandUnderTheirHeadersAndAFullLastPageEndsThePrint()
        Using form As New Form, page As New Bitmap(400, 300), g = Graphics.FromImage(page)
            Dim grid As New DataGridView With {.AllowUserToAddRows = False}
            form.Controls.Add(grid)
            form.Show()
            grid.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "", .Width = 100})
            grid.Columns.Add(New DataGridViewCheckBoxColumn With {.HeaderText = "", .Width = 100})
            grid.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "", .Width = 100})
            grid.Rows.Add("", True, "X")
            grid.Rows.Add("", False, "X")
            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
            ' The document is named with the key that the private GetOrRegisterDGVKey gives this
            ' grid, and OnPrintPage receives this document.
            Dim document As New Printing.PrintDocument With {.DocumentName = CStr(GetType(DataGridViewServiceProvider).GetMethod("GetOrRegisterDGVKey", flags).Invoke(Nothing, {grid}))}
            g.Clear(Color.White)
            ' Margins 300 wide from x 50: each column takes 100, the third starts at 250; the two rows fill the page.
            Dim fontHeight = CInt(g.MeasureString("Zg", New Font("Arial", 10, FontStyle.Bold)).Height)
            ' The first row is expected at 20 plus 1.4 font heights, so a font height of 16 gives
            ' 42.
            Dim firstRow = CInt(20 + fontHeight * 1.4)
            ' The margins start at y 20 and end one pixel before firstRow plus two font heights
            ' (with a height of 16, they end at 73 against 42 + 32). Exactly two rows fit, so
            ' HasMorePages must stay False.
            Dim e As New Printing.PrintPageEventArgs(g, New Rectangle(50, 20, 300, firstRow + 2 * fontHeight - 21), New Rectangle(0, 0, 400, 300), Nothing)
            GetType(DataGridViewServiceProvider).GetMethod("OnPrintPage", flags).Invoke(Nothing, {document, e})
            Assert.False(e.HasMorePages)
            ' Ink is any pixel with red under 128 in the given x range within the band of the two
            ' rows.
            Dim inked = Function(fromX As Integer, toX As Integer) Enumerable.Range(fromX, toX - fromX).Any(Function(x) Enumerable.Range(firstRow, 2 * fontHeight).Any(Function(y) page.GetPixel(x, y).R < 128))
            ' The "X" cells of the third column land between x 250 and 350, while nothing dark is
            ' drawn in the check-box column's span.
            Assert.True(inked(250, 350))
            Assert.False(inked(150, 250))
        End Using
    End Sub

    ''' <summary>
    ''' This holds the type names of dialogs already answered. It is shared by the Idle handler and
    ''' the test, cleared before use, and checked afterwards.
    ''' </summary>
    Private Shared ReadOnly m_Seen As New List(Of String)

    ' Page setup: OK; preview: once its pages are drawn, print them to the default printer and close.
    Private Shared Sub AnswerPrintDialogs(sender As Object, e As EventArgs)
        ' ToList takes a snapshot, because Close changes OpenForms during the loop.
        For Each form In Application.OpenForms.Cast(Of Form)().ToList()
            ' Each dialog type is handled once: only visible forms with a type name not seen yet
            ' are answered.
            If form.Visible AndAlso Not m_Seen.Contains(form.GetType().Name) Then
                m_Seen.Add(form.GetType().Name)
                If TypeOf form Is PrintPreviewDialog Then
                    Dim preview = CType(form, PrintPreviewDialog)
                    preview.Document.Print()
                    preview.Close()
                Else
                    ' Other dialogs, such as page setup, are confirmed through their AcceptButton
                    ' when one is set.
                    Dim ok = form.AcceptButton
                    If ok IsNot Nothing Then ok.PerformClick()
                End If
            End If
        Next
    End Sub

    <Fact>
    Public Sub PanelPrintPrintsTheVisibleColumnsToThePrinter()
        ' New files are counted in the PDF folder under the user profile, and a missing folder
        ' counts as zero files.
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
            ' PerformClick blocks while the print dialogs are open, so they are answered from
            ' Application.Idle. The handler is removed in Finally so that it does not outlive this
            ' test.
            AddHandler Application.Idle, AddressOf AnswerPrintDialogs
            Try
                ' The panel's button other than "Schließen" starts the print.
                panel.Controls.OfType(Of Button)().Single(Function(b) b.Text <> "Schließen").PerformClick()
            Finally
                RemoveHandler Application.Idle, AddressOf AnswerPrintDialogs
            End Try
        End Using
        Assert.Contains("PrintPreviewDialog", m_Seen)
        Dim sw = Stopwatch.StartNew()
        ' The output file may appear later, so the folder is polled every 200 ms for up to 30
        ' seconds until the file count rises.
        While sw.Elapsed.TotalSeconds < 30 AndAlso (Not IO.Directory.Exists(pdfDir) OrElse IO.Directory.GetFiles(pdfDir).Length = before)
            Threading.Thread.Sleep(200)
        End While
        Assert.True(IO.Directory.GetFiles(pdfDir).Length > before)
    End Sub
End Class
