Imports System.ComponentModel
Imports System.Data
Imports DataGridViewNumericUpDownElements

''' <summary>
''' Form zum Konfigurieren der Spaltensichtbarkeit/-reihenfolge/-breite in der userspezifischen Buglist
''' </summary>
Public Class FColumnConfig
    ''' <summary>
    ''' Referenz auf das FBugView Control, das aktuell in der Applikation geöffnet ist (in dem MDI Kontainer)
    ''' </summary>
    Public Property BugViewControl As FBugView

    ''' <summary>
    ''' Standardkonstruktor ohne Parameter
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Keeps the grid to the designer columns, which bind to the DataTable fields through their
        ' DataPropertyName.
        dgvColumns.AutoGenerateColumns = False
    End Sub

    ''' <summary>
    ''' Konstruktor mit Parameter, der die Referenz auf das geöffnete BugView Control an dieses Formular übergibt
    ''' </summary>
    Public Sub New(BugView As FBugView)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        BugViewControl = BugView

        dgvColumns.AutoGenerateColumns = False
    End Sub

    ''' <summary>
    ''' Behandelt das "OK" Event beim Speichern der aufgerufenen Spaltenkonfiguration
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Try
            ' With the parameterless constructor nothing is applied or saved, but the dialog still
            ' returns OK.
            If BugViewControl IsNot Nothing Then
                'Nach Spaltenreihenefolge sortieren, um sicherzustellen, dass die Reihenfolge in der BugView übernommen werden kann
                dgvColumns.Sort(colOrder, System.ComponentModel.ListSortDirection.Ascending)

                'Alle Zeilen durchlaufen
                For Each Zeile As DataGridViewRow In dgvColumns.Rows
                    'alle Buglist Spalten durchlaufen, um zu sehen, ob die Spalte aufgrund der Einstellungen geprüft werden muss
                    If BugViewControl.dgvBugNet.Columns.Contains(Zeile.Cells(colSpaltenName.Name).Value) Then
                        With CType(BugViewControl.dgvBugNet.Columns.Item(Zeile.Cells(colSpaltenName.Name).Value), DataGridViewColumn)
                            .Width = Zeile.Cells(colWidth.Name).Value
                            .Visible = CBool(Zeile.Cells(colVisible.Name).Value)
                            ' Only correct because the rows were sorted by Order just before, so
                            ' each row's position becomes the column's display position. Rows
                            ' skipped because the bug list lacks that column still use up an
                            ' index.
                            .DisplayIndex = Zeile.Index
                        End With

                        'Datenbank updaten -> Neue CasheTable wiederspeichern
                        DbLayer.InsertColumnView(My.Settings.UserName, CStr(Zeile.Cells(colSpaltenName.Name).Value), CInt(Zeile.Cells(colWidth.Name).Value), CType(Zeile.Cells(colVisible.Name).Value, Boolean), CStr(Zeile.Cells(colOrder.Name).Value))
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Spaltenübersicht!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
        ' This runs after the Catch, so the dialog closes with OK even when saving failed partway.
        ' Columns changed before the error keep their new settings.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Behandelt das "Cancel Button" Event beim Abbrechen der aufgerufenen Spaltenkonfiguration
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Behandelt das Form Load Event des Spaltenkonfiguration Forms
    ''' </summary>
    Private Sub FColumnConfig_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Dim DT As DataTable = GetColumnViewTable()
            If BugViewControl IsNot Nothing Then
                'Alle Spalten durchlaufen und in das Grid einfügen
                For Each oneColumn As DataGridViewColumn In BugViewControl.dgvBugNet.Columns
                    'Neue Spalte in die Tabelle hinzufügen
                    If oneColumn.HeaderText IsNot String.Empty Then
                        ' Columns with an empty header text are never listed and so are never
                        ' saved.
                        Dim dr As DataRow = DT.NewRow
                        dr("Name") = oneColumn.Name
                        dr("DisplayName") = oneColumn.HeaderText
                        dr("Breite") = oneColumn.Width
                        dr("Sichtbar") = oneColumn.Visible
                        'Reihenfolge aus der Buglist holen -> ab 10 noch eine 9 voranstellen
                        dr("Order") = If(oneColumn.DisplayIndex >= 10, "9" & oneColumn.DisplayIndex, oneColumn.DisplayIndex)
                        DT.Rows.Add(dr)
                    End If
                Next
            End If
            'Tabelle als DataSource für das Grid übergeben
            dgvColumns.DataSource = DT
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Spaltenübersicht!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Behandelt Button click beim Wiederherstellen des Standards
    ''' </summary>
    Private Sub bStandard_Click(sender As Object, e As EventArgs) Handles bStandard.Click
        Try
            'Neue DataTable holen
            Dim DT As DataTable = GetColumnViewTable()

            'Alle Spalten in die Tabelle hinzufügen in required Reihenfolge
            AddColumn("colStatusImage", 40, DT, "A")
            ' Single letters sort alphabetically, so the columns keep the order listed here.
            AddColumn("colStatusIntern", 100, DT, "B")
            AddColumn("colId", 100, DT, "C")
            AddColumn("colDueDate", 62, DT, "D")
            AddColumn("colTitle", 200, DT, "E")
            AddColumn("colCategory", 180, DT, "F")
            AddColumn("colTypeImage", 30, DT, "G")
            AddColumn("colMileStone", 78, DT, "H")
            AddColumn("colPriorityImage", 50, DT, "I")
            AddColumn("colFullAssignedUsername", 150, DT, "J")
            AddColumn("colProjectName", 100, DT, "K")
            AddColumn("colCreated", 92, DT, "L")
            AddColumn("colUpdate", 92, DT, "M")
            AddColumn("colFullLastUpdateUserName", 150, DT, "N")

            ' This only replaces the grid content. Nothing is applied or stored until Speichern is
            ' clicked.
            dgvColumns.DataSource = DT
        Catch ex As Exception
            MsgBox("Fehler beim wiederherstellen des Standards!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub AddColumn(columnName As String, width As Integer, tColumns As DataTable, order As String)
        Try
            ' Columns missing from the bug list are skipped. If BugViewControl is Nothing, the
            ' exception is swallowed below, so every column is skipped and the grid ends up empty.
            If BugViewControl.dgvBugNet.Columns.Contains(columnName) Then
                Dim drColumn As DataRow
                drColumn = tColumns.NewRow
                drColumn("Name") = columnName
                drColumn("DisplayName") = BugViewControl.dgvBugNet.Columns(columnName).HeaderText
                drColumn("Breite") = width
                drColumn("Sichtbar") = True
                drColumn("Order") = order

                tColumns.Rows.Add(drColumn)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Erstellt eine neue DataTable für die ColumnView
    ''' </summary>
    Private Function GetColumnViewTable() As DataTable
        ' The field names must match the DataPropertyName values of the grid columns in the
        ' designer, or those cells stay empty.
        Dim table As New DataTable
        table.Columns.Add("Name", GetType(String))
        table.Columns.Add("DisplayName", GetType(String))
        table.Columns.Add("Breite", GetType(Integer))
        table.Columns.Add("Sichtbar", GetType(Boolean))
        ' Order is text so it can hold both the display indexes from the bug list and the letters
        ' A to N used by the defaults. The sort in OK_Button_Click compares it as text.
        table.Columns.Add("Order", GetType(String))
        Return table
    End Function

End Class
