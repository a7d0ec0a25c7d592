<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FColumnConfig
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.dgvColumns = New System.Windows.Forms.DataGridView()
        Me.colDisplayName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSpaltenName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWidth = New DataGridViewNumericUpDownElements.DataGridViewNumericUpDownColumn()
        Me.colVisible = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colOrder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bStandard = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(277, 351)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Speichern"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'dgvColumns
        '
        Me.dgvColumns.AllowUserToAddRows = False
        Me.dgvColumns.AllowUserToDeleteRows = False
        Me.dgvColumns.AllowUserToResizeColumns = False
        Me.dgvColumns.AllowUserToResizeRows = False
        Me.dgvColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvColumns.BackgroundColor = System.Drawing.Color.White
        Me.dgvColumns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvColumns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDisplayName, Me.colSpaltenName, Me.colWidth, Me.colVisible, Me.colOrder})
        Me.dgvColumns.Location = New System.Drawing.Point(12, 12)
        Me.dgvColumns.Name = "dgvColumns"
        Me.dgvColumns.RowHeadersVisible = False
        Me.dgvColumns.Size = New System.Drawing.Size(408, 333)
        Me.dgvColumns.TabIndex = 1
        '
        'colDisplayName
        '
        Me.colDisplayName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDisplayName.DataPropertyName = "DisplayName"
        Me.colDisplayName.HeaderText = "Spalte"
        Me.colDisplayName.Name = "colDisplayName"
        Me.colDisplayName.ReadOnly = True
        Me.colDisplayName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colDisplayName.Width = 62
        '
        'colSpaltenName
        '
        Me.colSpaltenName.DataPropertyName = "Name"
        Me.colSpaltenName.HeaderText = ""
        Me.colSpaltenName.Name = "colSpaltenName"
        Me.colSpaltenName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colSpaltenName.Visible = False
        '
        'colWidth
        '
        Me.colWidth.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colWidth.DataPropertyName = "Breite"
        DataGridViewCellStyle9.NullValue = "0"
        Me.colWidth.DefaultCellStyle = DataGridViewCellStyle9
        Me.colWidth.HeaderText = "Breite"
        Me.colWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.colWidth.Name = "colWidth"
        Me.colWidth.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colWidth.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colWidth.Width = 59
        '
        'colVisible
        '
        Me.colVisible.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colVisible.DataPropertyName = "Sichtbar"
        Me.colVisible.HeaderText = "Sichtbar"
        Me.colVisible.Name = "colVisible"
        Me.colVisible.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colVisible.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colOrder
        '
        Me.colOrder.DataPropertyName = "Order"
        Me.colOrder.HeaderText = "Reihenfolge"
        Me.colOrder.Name = "colOrder"
        Me.colOrder.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'bStandard
        '
        Me.bStandard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bStandard.Location = New System.Drawing.Point(12, 357)
        Me.bStandard.Name = "bStandard"
        Me.bStandard.Size = New System.Drawing.Size(75, 23)
        Me.bStandard.TabIndex = 2
        Me.bStandard.Text = "Standard"
        Me.bStandard.UseVisualStyleBackColor = True
        '
        'FColumnConfig
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(435, 392)
        Me.Controls.Add(Me.bStandard)
        Me.Controls.Add(Me.dgvColumns)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FColumnConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Spaltenkonfiguration"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents dgvColumns As DataGridView
    Friend WithEvents bStandard As Button
    Friend WithEvents colDisplayName As DataGridViewTextBoxColumn
    Friend WithEvents colSpaltenName As DataGridViewTextBoxColumn
    Friend WithEvents colWidth As DataGridViewNumericUpDownElements.DataGridViewNumericUpDownColumn
    Friend WithEvents colVisible As DataGridViewCheckBoxColumn
    Friend WithEvents colOrder As DataGridViewTextBoxColumn
End Class
