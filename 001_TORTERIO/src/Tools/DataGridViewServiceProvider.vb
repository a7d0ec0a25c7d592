' Keeps a shared registry of DataGridView instances keyed by generated GUID strings and hooks
' their events so that pressing Ctrl and then Shift shows a small function panel inside the grid,
' from which the grid can be printed or the panel closed. Printing runs from the panel's PrintDGV
' event through a page setup dialog and a print preview. The PrintDocument carries the grid's
' registry key as its DocumentName, so the page handler can find the grid again. A shared row
' counter carries the print position from one page to the next. Separately, StyleDataGrid applies
' default cell styles and Fill rebinds a data source while restoring scroll position, selection
' and sort.
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.ComponentModel

Namespace Tools
Public Class DataGridViewServiceProvider

    ''' <summary>
    ''' Maps each generated key to its grid. It is shared by all forms, and the shown code never
    ''' removes a grid, so a registered grid keeps its key.
    ''' </summary>
    Private Shared m_Grids As Dictionary(Of String, DataGridView) = New Dictionary(Of String, DataGridView)
    ''' <summary>
    ''' Holds at most one function panel per grid key, stored as UserControl although the code
    ''' always puts a ucDGVSPFunc here.
    ''' </summary>
    Private Shared m_GridExtControls As Dictionary(Of String, UserControl) = New Dictionary(Of String, UserControl)

    ''' <summary>
    ''' Index of the first row for the next PrintPage call. It is set to 0 before each preview and
    ''' again after the last row has been drawn.
    ''' </summary>
    Private Shared m_CurrentRow As Integer = 0

#Region " Public Methods "

    ''' <summary>
    ''' Registrieren eines Datagrid Views und Anfügen eines Services
    ''' </summary>
    ''' <param name="dgv"></param>
    Public Shared Sub Register(dgv As DataGridView)
        ' The returned key is not used here. Registering is the side effect the event handlers
        ' rely on when they look the grid up later.
        Dim strID As String = GetOrRegisterDGVKey(dgv)

        ' Detaching before attaching means calling Register twice on the same grid still leaves
        ' one handler per event, since removing a handler that is not attached does nothing.
        RemoveEvents(dgv)
        AddEvents(dgv)
    End Sub

    ''' <summary>
    ''' Setzt standard Style für das Grid
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <remarks></remarks>
    Public Shared Sub StyleDataGrid(dgv As DataGridView)
        ' Create a cell style for column headers. 
        Dim alternatingStyle As New DataGridViewCellStyle()
        Dim columnHeadersStyle As New DataGridViewCellStyle()
        Dim dataStyle As New DataGridViewCellStyle()
        Dim rowHeadersStyle As New DataGridViewCellStyle()

        With columnHeadersStyle
            .Alignment = DataGridViewContentAlignment.MiddleLeft
            .BackColor = Color.FromArgb(252, 185, 151)
            .Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = SystemColors.WindowText
            .SelectionBackColor = Color.FromArgb(252, 185, 151)
            .SelectionForeColor = SystemColors.ControlText
            .WrapMode = DataGridViewTriState.True
        End With

        With dataStyle
            .Alignment = DataGridViewContentAlignment.MiddleLeft
            .BackColor = SystemColors.Window
            .Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = SystemColors.ControlText
            .SelectionBackColor = Color.Khaki
            .SelectionForeColor = SystemColors.ControlText
            .WrapMode = DataGridViewTriState.False
        End With

        With rowHeadersStyle
            .Alignment = DataGridViewContentAlignment.MiddleLeft
            .BackColor = SystemColors.Control
            .Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = SystemColors.WindowText
            .SelectionBackColor = SystemColors.Highlight
            .SelectionForeColor = SystemColors.HighlightText
            .WrapMode = DataGridViewTriState.True
        End With

        'Row Color 
        alternatingStyle.BackColor = Color.Cornsilk

        dgv.DefaultCellStyle = dataStyle
        dgv.AlternatingRowsDefaultCellStyle = alternatingStyle
        dgv.ColumnHeadersDefaultCellStyle = columnHeadersStyle
        dgv.BackgroundColor = Color.White
        dgv.BorderStyle = System.Windows.Forms.BorderStyle.None
        ' Together with WrapMode True in the header style, this lets long header text wrap and
        ' makes the header row taller to fit it.
        dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' Without this, visual styles draw the column headers and the header BackColor set above
        ' would not show.
        dgv.EnableHeadersVisualStyles = False
        dgv.RowHeadersDefaultCellStyle = rowHeadersStyle
        dgv.RowHeadersWidth = 25
    End Sub

#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Linear search by Equals over all registered grids. An unknown grid gets a fresh GUID key, so
    ''' repeated calls for the same instance return the same key.
    ''' </summary>
    Private Shared Function GetOrRegisterDGVKey(dgv As DataGridView) As String
        For Each key As String In m_Grids.Keys
            If m_Grids(key).Equals(dgv) Then
                Return key
            End If
        Next
        Dim dgvKey As String = Guid.NewGuid.ToString
        m_Grids.Add(dgvKey, dgv)

        Return dgvKey
    End Function

    Private Shared Sub AddEvents(dgv As DataGridView)
        AddHandler dgv.MouseMove, AddressOf OnMouseMove
        AddHandler dgv.KeyDown, AddressOf OnKeyDown
        AddHandler dgv.KeyUp, AddressOf OnKeyUp
        AddHandler dgv.Paint, AddressOf OnPaint
    End Sub

    Private Shared Sub RemoveEvents(dgv As DataGridView)
        RemoveHandler dgv.MouseMove, AddressOf OnMouseMove
        RemoveHandler dgv.KeyDown, AddressOf OnKeyDown
        RemoveHandler dgv.KeyUp, AddressOf OnKeyUp
        RemoveHandler dgv.Paint, AddressOf OnPaint
    End Sub

    Private Shared Sub OnMouseMove(sender As Object, e As MouseEventArgs)

    End Sub

    Private Shared Sub OnKeyDown(sender As Object, e As KeyEventArgs)
        If TypeOf sender Is DataGridView Then
            ' Matches when Shift is the key pressed while Ctrl is already held. Pressing Shift
            ' first and then Ctrl gives KeyCode ControlKey and does not match.
            If e.KeyCode = Keys.ShiftKey AndAlso e.Control Then

                Dim dgv As DataGridView = sender
                Dim pnlFunc As ucDGVSPFunc = Nothing
                Dim strDGVKey As String = GetOrRegisterDGVKey(dgv)

                ' Any earlier panel is taken out of the grid and its handlers are detached, so
                ' repeated key presses leave only one live panel per grid.
                If m_GridExtControls.ContainsKey(strDGVKey) Then
                    pnlFunc = m_GridExtControls(strDGVKey)
                    dgv.Controls.Remove(pnlFunc)
                    RemoveHandler pnlFunc.PrintDGV, AddressOf OnPrintDGV
                    RemoveHandler pnlFunc.Close, AddressOf OnCloseFunctionPanel

                    m_GridExtControls.Remove(strDGVKey)
                End If

                pnlFunc = New ucDGVSPFunc
                m_GridExtControls.Add(strDGVKey, pnlFunc)
                pnlFunc.Size = New Size(165, 30)
                ' Anchors the panel near the bottom-right corner. For a 600 by 400 grid: x = 600 -
                ' 165 - 20 = 415 and y = 400 - 30 - 15 = 355.
                pnlFunc.Location = New Point(dgv.Width - pnlFunc.Width - 20, dgv.Height - pnlFunc.Height - 15)
                ' The key in Tag is how OnPrintDGV and OnCloseFunctionPanel find the grid and the
                ' dictionary entry again.
                pnlFunc.Tag = strDGVKey
                AddHandler pnlFunc.PrintDGV, AddressOf OnPrintDGV
                AddHandler pnlFunc.Close, AddressOf OnCloseFunctionPanel
                dgv.Controls.Add(pnlFunc)
                pnlFunc.Focus()
            End If
        End If
    End Sub

    Private Shared Sub OnKeyUp(sender As Object, e As KeyEventArgs)

    End Sub

    Private Shared Sub OnPaint(sender As Object, e As PaintEventArgs)

    End Sub

    Private Shared Sub OnCloseFunctionPanel(sender As Object, e As EventArgs)
        ' Tag is converted from Object to String implicitly, so this relies on OnKeyDown having
        ' stored the key there.
        Dim strDGVKey As String = CType(sender, ucDGVSPFunc).Tag

        m_GridExtControls.Remove(strDGVKey)
        m_Grids(strDGVKey).Controls.Remove(sender)
    End Sub

    Private Shared Sub OnPrintDGV(sender As Object, e As EventArgs)
        If TypeOf sender Is ucDGVSPFunc Then
            Dim ctlDGVSPFunc As ucDGVSPFunc = CType(sender, ucDGVSPFunc)

            ' Looks the grid up by the panel's Tag. This throws KeyNotFoundException if the key is
            ' not in m_Grids.
            Dim dgv As DataGridView = m_Grids(ctlDGVSPFunc.Tag)
            Dim printDocument As PrintDocument = New PrintDocument
            AddHandler printDocument.PrintPage, AddressOf OnPrintPage
            ' The grid is already registered, so this returns its existing key. OnPrintPage later
            ' uses that key to look the grid up.
            printDocument.DocumentName = GetOrRegisterDGVKey(dgv)
            Dim pageSetupDialog As PageSetupDialog = New PageSetupDialog
            pageSetupDialog.Document = printDocument
            ' The preview opens only if the user confirms page setup. The dialog writes its
            ' settings into the document's page settings, and those settings become the
            ' MarginBounds used while printing.
            If pageSetupDialog.ShowDialog() = DialogResult.OK Then
                Dim printPreviewDialog As PrintPreviewDialog = New PrintPreviewDialog
                printPreviewDialog.Document = printDocument
                printPreviewDialog.MainMenuStrip = New MenuStrip()
                printPreviewDialog.MainMenuStrip.Items.Add("Test")
                printPreviewDialog.TopLevel = True
                ' Resets the counter so the preview renders from the first row. The preview calls
                ' OnPrintPage once per page until HasMorePages stays False.
                m_CurrentRow = 0
                printPreviewDialog.ShowDialog()
            End If
        End If
    End Sub

    Private Shared Sub OnPrintPage(sender As Object, e As PrintPageEventArgs)


        Dim dgv As DataGridView = m_Grids(CType(sender, PrintDocument).DocumentName)

        'Pixels to Inches
        'e.PageBounds.Width / 96

        Dim printFontHeader As Font = New Font("Arial", 10, FontStyle.Bold)
        Dim printFont As Font = New Font("Arial", 8, FontStyle.Regular)

        ' Total width in screen pixels of the visible columns only. Hidden columns are left out
        ' both here and when the cells are drawn.
        Dim sGridWidth As Integer = 0

        Dim col As DataGridViewColumn

        For Each col In dgv.Columns
            If col.Visible Then
                sGridWidth += col.Width
            End If
        Next

        Dim ColumnWidthFactor As Double = 1

        ' Scales screen column widths onto the page between the margins. For example, columns of
        ' 1200 with margins 750 apart give 1200 / 750 = 1.6.
        ColumnWidthFactor = sGridWidth / e.MarginBounds.Width

        ' Draws the header on every page using the same factor, so header text and cell text line
        ' up in the same columns.
        DrawHeader(dgv, e, ColumnWidthFactor)

        'get height of header font. 
        Dim fontHeight As Integer = e.Graphics.MeasureString("Zg", printFontHeader).Height

        Dim left As Integer = e.MarginBounds.Left
        ' Afterwards top moves past the header by 1.4 header heights. For example, with fontHeight
        ' 16 and a top margin of 100, top becomes 100 + 22.4, which is 122 as an Integer.
        Dim top As Integer = e.MarginBounds.Top

        'Adjust the top for the header font. 
        top += fontHeight * 1.4

        Dim totalHeight As Integer = 0
        Dim i As Integer = 0

        Dim lastPrintLine As Integer = 0

        ' Starts at m_CurrentRow, so each page continues where the previous page stopped.
        For row As Integer = m_CurrentRow To dgv.Rows.Count - 1

            Dim dgr As DataGridViewRow = dgv.Rows(row)

            'reset left to initial position
            left = e.MarginBounds.Left

            'print cell in row
            For Each cell As DataGridViewCell In dgr.Cells
                'not every cells can be used, filter out by class


                If cell.Visible Then
                    ' Only String formatted values are drawn. Cells with other values draw nothing
                    ' but still move left by their scaled width, so later columns keep their
                    ' positions.
                    If TypeOf cell.FormattedValue Is String Then e.Graphics.DrawString(CStr(cell.FormattedValue) & "", printFont, Brushes.Black, left, top)
                    'calculate left for next cell according to width of actual cell
                    left += (cell.Size.Width / ColumnWidthFactor)
                End If
            Next

            ' Each printed row advances by the height of the 10-point bold header font, not by the
            ' grid's own row height.
            top += fontHeight

            'make sure next line will fit on page, have print to next page enabled via e.hasMorePages
            'continue printing on next page and set current line counter to i so that you can access
            'the next line when printing next page starts.
            If top > e.MarginBounds.Bottom AndAlso row < dgv.Rows.Count - 1 Then
                ' The check runs after the row is drawn, so the row that crosses the bottom margin
                ' stays on this page and the next page starts one row later. On the last row no
                ' further page is requested.
                m_CurrentRow = row + 1
                e.HasMorePages = True
                Exit For
            End If

            'increment current line when iterating through Collection.
            lastPrintLine = row

        Next

        'reset the row counter once the last row has been printed
        If lastPrintLine = dgv.Rows.Count - 1 Then
            ' lastPrintLine reaches the last index only on the page that finishes the grid, so a
            ' new print job starts again at row 0.
            m_CurrentRow = 0
        End If

    End Sub

    ''' <summary>
    ''' Draws the visible headers from left to right, moving each by its width divided by ColFactor.
    ''' It then draws a 2-point line across the full margin width at one header-font height below
    ''' the top margin.
    ''' </summary>
    Private Shared Sub DrawHeader(dgv As DataGridView, e As PrintPageEventArgs, ColFactor As Double)
        'print column header text
        Dim printFontHeader As Font = New Font("Arial", 10, FontStyle.Bold)
        Dim printFont As Font = New Font("Arial", 8, FontStyle.Regular)

        'print header row on every page
        Dim intFontHeight As Integer = 0

        'left margin
        Dim intLeft As Integer = e.MarginBounds.Left
        Dim intTop As Integer = e.MarginBounds.Top

        For Each col As DataGridViewColumn In dgv.Columns
            If Not col.Visible Then
                Continue For
            End If

            e.Graphics.DrawString(col.HeaderText, printFontHeader, Brushes.Black, intLeft, intTop)

            'increment left for next column header
            intLeft += col.Width / ColFactor
        Next

        'get height of header font. 
        Dim fontHeight As Integer = e.Graphics.MeasureString("Zg", printFontHeader).Height

        'draw line
        e.Graphics.DrawLine(New Pen(Color.Black, 2), e.MarginBounds.Left, e.MarginBounds.Top + fontHeight, e.MarginBounds.Right, e.MarginBounds.Top + fontHeight)
    End Sub

#End Region

#Region " Public Fill "
    ''' <summary>
    ''' Fill DataGrid
    ''' </summary>
    ''' <param name="dgv">DataGridView Object</param>
    ''' <param name="datasource">Object, IEnmerable, 1 dim List</param>
    ''' <remarks></remarks>
    Public Shared Sub Fill(ByVal dgv As DataGridView, ByVal datasource As Object)
        If dgv Is Nothing Then
            Throw New ArgumentNullException("dgv", "Parameter darf nich leer sein!")
        End If
        Try

            ' Scroll position, selection and sort are captured first because assigning DataSource
            ' rebuilds the rows and loses them.
            Dim FirstDisplayedScrollingRowIndex As Integer = dgv.FirstDisplayedScrollingRowIndex


            ' -100 stands for no selection. It fails the SelectedRow > 0 check below, so nothing
            ' is reselected.
            Dim SelectedRow As Integer = -100

            If dgv.SelectedRows.Count > 0 Then
                SelectedRow = dgv.SelectedRows(0).Index
            End If

            Dim SortColumnName As String = String.Empty
            Dim SortOrder As SortOrder = SortOrder.None

            If dgv.SortedColumn IsNot Nothing Then
                SortColumnName = dgv.SortedColumn.Name
                SortOrder = dgv.SortOrder
            End If

            ' The matching ResumeLayout is in Finally, so layout resumes even when an exception is
            ' caught.
            dgv.SuspendLayout()

            dgv.DataSource = datasource


            ' The old first visible row is restored only if that index still exists in the new row
            ' set.
            If dgv.Rows.Count > FirstDisplayedScrollingRowIndex AndAlso FirstDisplayedScrollingRowIndex > 0 Then
                dgv.FirstDisplayedScrollingRowIndex = FirstDisplayedScrollingRowIndex
            End If

            If dgv.Rows.Count > SelectedRow AndAlso SelectedRow > 0 Then
                dgv.Rows(SelectedRow).Selected = True
            End If

            Dim sortDirection As System.ComponentModel.ListSortDirection

            ' Any order other than Ascending maps to Descending. The sort is applied only when
            ' SortedColumn was set before the rebind, and then the order was Ascending or
            ' Descending.
            If SortOrder = SortOrder.Ascending Then
                sortDirection = ListSortDirection.Ascending
            Else
                sortDirection = ListSortDirection.Descending
            End If

            If SortColumnName <> String.Empty Then
                ' Finds the column by its Name, so this works only if the new data source produces
                ' a column with the same name.
                dgv.Sort(dgv.Columns(SortColumnName), sortDirection)
            End If

        Catch ex As Exception

        Finally
            dgv.ResumeLayout()
        End Try
    End Sub
#End Region

End Class
End Namespace
