Imports TORTERIO

''' <summary>
''' UI tests that drive a DataGridFilterBox bound to a grid on a shown form, then read the result
''' through the bound table's DefaultView.
''' </summary>
Public Class DataGridToolsTests
    ''' <summary>
    ''' Two of the three names contain 'Apfel' and each row has a distinct price, so a search on
    ''' text or on a price selects a known subset.
    ''' </summary>
    Private Shared Function Waren() As DataTable
        Dim table As New DataTable("Waren")
        table.Columns.Add("Name", GetType(String))
        table.Columns.Add("Preis", GetType(Double))
        table.Rows.Add("Apfel", 1.5)
        table.Rows.Add("Birne", 2.5)
        table.Rows.Add("Apfelsaft", 3.0)
        Return table
    End Function

    ''' <summary>
    ''' Pumps the message loop every 10 ms until the condition holds or 5 seconds pass. A timeout
    ''' does not fail here; the assert that follows reports it instead.
    ''' </summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until = DateTime.Now.AddSeconds(5)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    <Fact>
    Public Sub TypedTextFiltersRowsAfterDelay()
        Using form As New Form
            Dim grid As New DataGridView With {.Dock = DockStyle.Fill}
            ' A FilterDelay of 50 keeps the wait before filtering far below the 5-second limit of
            ' WaitFor.
            Dim box As New DataGridFilterBox With {.Dock = DockStyle.Top, .FilterDelay = 50}
            form.Controls.Add(grid)
            form.Controls.Add(box)
            ' The form is shown so that the controls exist before the message loop is pumped.
            form.Show()
            Dim completed = 0
            AddHandler box.FilterCompleted, Sub(s, e) completed += 1
            ' The box is attached before the grid gets its data source, so the box must pick up a
            ' source set later.
            box.Datagrid = grid
            grid.DataSource = Waren()
            Dim view = CType(grid.DataSource, DataTable).DefaultView
            ' The inner TextBox is written directly, which imitates typing, whereas SetFiltertext
            ' is used further down.
            Dim textBox = box.Controls.OfType(Of TextBox)().Single()
            ' Waits 300 ms so that any filtering caused by binding finishes before the count is
            ' taken; otherwise that run could satisfy the wait below.
            Dim settled = DateTime.Now.AddMilliseconds(300)
            WaitFor(Function() DateTime.Now > settled)
            Dim before = completed
            textBox.Text = "apfel"
            WaitFor(Function() completed > before)
            ' Lower-case input matches both names that contain 'Apfel', so the search ignores
            ' case.
            Assert.Equal(2, view.Count)

            before = completed
            ' A number typed as text selects by price: only one row is left for '2,5'.
            box.SetFiltertext = "2,5"
            WaitFor(Function() completed > before)
            Assert.Equal(1, view.Count)
            Assert.Equal("Birne", view(0)("Name"))

            before = completed
            ' Each new text replaces the previous filter rather than narrowing it. If it narrowed,
            ' '3' after '2,5' would leave no rows.
            box.SetFiltertext = "3"
            WaitFor(Function() completed > before)
            Assert.Equal({"Apfelsaft"}, view.Cast(Of DataRowView).Select(Function(r) CStr(r("Name"))).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub SearchWorksOnAColumnNameWithASpaceAndOnBrackets()
        Using form As New Form
            Dim grid As New DataGridView
            Dim box As New DataGridFilterBox With {.FilterDelay = 50}
            form.Controls.AddRange({grid, box})
            form.Show()
            Dim table = Waren()
            ' A column name with a space must be bracket-quoted in a DataView row filter, and
            ' brackets in a LIKE value must be escaped, so this test exercises both.
            table.Columns.Add("Artikel Nr", GetType(String))
            table.Rows(0)("Artikel Nr") = "A-1"
            table.Rows(1)("Artikel Nr") = "[B]-2"
            box.Datagrid = grid
            grid.DataSource = table
            Dim completed = 0
            AddHandler box.FilterCompleted, Sub(s, e) completed += 1
            box.SetFiltertext = "A-1"
            WaitFor(Function() completed > 0)
            Assert.Equal({"Apfel"}, table.DefaultView.Cast(Of DataRowView).Select(Function(r) CStr(r("Name"))).ToArray())
            ' '[B' holds an opening bracket, which is special in a LIKE pattern and must be
            ' escaped for the text to match '[B]-2'.
            box.SetFiltertext = "[B"
            ' The counter keeps running from the first search, so this wait is for the second
            ' completion.
            WaitFor(Function() completed > 1)
            Assert.Equal({"Birne"}, table.DefaultView.Cast(Of DataRowView).Select(Function(r) CStr(r("Name"))).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub AdvancedGridFilterAndSortJoinTheTypedFilter()
        Using form As New Form
            ' AdvancedDataGridView brings its own FilterString and SortString, which the typed
            ' search must combine with rather than overwrite.
            Dim grid As New ADGV.AdvancedDataGridView
            Dim box As New DataGridFilterBox With {.FilterDelay = 50}
            form.Controls.Add(grid)
            form.Controls.Add(box)
            form.Show()
            box.Datagrid = grid
            Dim table = Waren()
            table.Columns.Add("Herkunft", GetType(String))
            grid.DataSource = table
            Dim view = CType(grid.DataSource, DataTable).DefaultView
            ' Price above 2 leaves two rows, and the descending sort puts the dearer one first.
            grid.FilterString = "Preis > 2"
            grid.SortString = "Preis DESC"
            Assert.Equal({"Apfelsaft", "Birne"}, view.Cast(Of DataRowView).Select(Function(r) CStr(r("Name"))).ToArray())
            ' The search over both text columns holds together with the grid's filter.
            Dim completed = 0
            AddHandler box.FilterCompleted, Sub(s, e) completed += 1
            box.SetFiltertext = "apfel"
            WaitFor(Function() completed > 0)
            ' Only 'Apfelsaft' passes both conditions: 'Apfel' matches the text but costs 1.5, and
            ' 'Birne' costs enough but does not match.
            Assert.Equal({"Apfelsaft"}, view.Cast(Of DataRowView).Select(Function(r) CStr(r("Name"))).ToArray())
        End Using
    End Sub
End Class
