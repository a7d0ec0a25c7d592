' Example for the TORTERIO library, from a caller's side: a CheckBoxComboBox that filters a small
' grid by category, a DataGridFilterBox over the same grid, and buttons that open the extended file
' copy, the IronPython console and the printer settings panel.
Imports TORTERIO
Imports TORTERIO.CheckBoxComboBox

Public Module Program
    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Dim table As New DataTable
        table.Columns.Add("Artikel")
        table.Columns.Add("Kategorie")
        For Each row In {({"Apfel", "Obst"}), ({"Birne", "Obst"}), ({"Karotte", "Gemüse"}), ({"Lauch", "Gemüse"}), ({"Brot", "Backwaren"})}
            table.Rows.Add(row)
        Next

        Dim window As New Form With {.Text = "TORTERIO-Beispiel", .Size = New Size(640, 420)}
        Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .DataSource = table, .AllowUserToAddRows = False}
        Dim filter As New DataGridFilterBox With {.Dock = DockStyle.Top}
        Dim categories As New CheckBoxComboBox With {.Dock = DockStyle.Top}
        categories.DataSource = New ListSelectionWrapper(Of String)(New List(Of String) From {"Obst", "Gemüse", "Backwaren"})
        categories.DisplayMemberSingleItem = "Name"
        categories.DisplayMember = "NameConcatenated"
        categories.ValueMember = "Selected"
        ' Only the ticked categories are shown; with none ticked, all are. The filter box combines
        ' this manual filter with its search text.
        AddHandler categories.CheckBoxCheckedChanged,
            Sub()
                Dim ticked = categories.CheckBoxItems.Where(Function(i) i.Checked).Select(Function(i) "'" & CStr(i.ComboBoxItem.Name) & "'").ToList()
                filter.ManualFilter = If(ticked.Count = 0, "", "Kategorie IN (" & String.Join(",", ticked) & ")")
            End Sub

        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36}
        Dim add = Sub(text As String, open As Action)
                      Dim button As New Button With {.Text = text, .AutoSize = True}
                      AddHandler button.Click, Sub() open()
                      buttons.Controls.Add(button)
                  End Sub
        add("Dateien kopieren ...", Sub() Call New FExtendedFileCopy().Show())
        add("Python-Konsole ...", Sub() Call New UIIronTextBox.FIpyIW().Show())
        add("Druckereinstellungen ...", Sub()
                                            Dim printer As New Form With {.Text = "Druckereinstellungen", .AutoSize = True}
                                            printer.Controls.Add(New ucPrinterSettings With {.PrinterSettings = New Printing.PrinterSettings})
                                            printer.Show()
                                        End Sub)

        window.Controls.AddRange({grid, filter, categories, buttons})
        filter.Datagrid = grid
        ' Ctrl+Shift over the grid opens its function panel (Drucken/Schließen).
        Tools.DataGridViewServiceProvider.Register(grid)
        Application.Run(window)
    End Sub
End Module
