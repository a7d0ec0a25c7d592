<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucExtendedFileCopy
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucExtendedFileCopy))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgvConflicted = New System.Windows.Forms.DataGridView()
        Me.nudLength = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pCopy = New System.Windows.Forms.Panel()
        Me.lSize = New System.Windows.Forms.Label()
        Me.bCancelCopy = New System.Windows.Forms.Button()
        Me.lProgress = New System.Windows.Forms.Label()
        Me.pbProgress = New System.Windows.Forms.ProgressBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.tbZielOrdner = New System.Windows.Forms.TextBox()
        Me.tbQuellOrdner = New System.Windows.Forms.TextBox()
        Me.cbOverwrite = New System.Windows.Forms.CheckBox()
        Me.DataGridViewImageColumn2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.bLoad = New System.Windows.Forms.Button()
        Me.bSave = New System.Windows.Forms.Button()
        Me.bCopy = New System.Windows.Forms.Button()
        Me.bSelectZeilOrdner = New System.Windows.Forms.Button()
        Me.bSelectQuellOrdner = New System.Windows.Forms.Button()
        Me.bCheckFolder = New System.Windows.Forms.Button()
        Me.colEdit = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colLength = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrigPath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStrukturElement = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvConflicted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pCopy.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Zielordner:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Quellordner:"
        '
        'dgvConflicted
        '
        Me.dgvConflicted.AllowUserToAddRows = False
        Me.dgvConflicted.AllowUserToDeleteRows = False
        Me.dgvConflicted.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvConflicted.BackgroundColor = System.Drawing.Color.White
        Me.dgvConflicted.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvConflicted.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEdit, Me.colLength, Me.colPath, Me.colOrigPath, Me.colStrukturElement, Me.colFill})
        Me.dgvConflicted.Enabled = False
        Me.dgvConflicted.Location = New System.Drawing.Point(3, 84)
        Me.dgvConflicted.Name = "dgvConflicted"
        Me.dgvConflicted.RowHeadersVisible = False
        Me.dgvConflicted.Size = New System.Drawing.Size(701, 406)
        Me.dgvConflicted.TabIndex = 17
        '
        'nudLength
        '
        Me.nudLength.Location = New System.Drawing.Point(73, 55)
        Me.nudLength.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudLength.Name = "nudLength"
        Me.nudLength.Size = New System.Drawing.Size(62, 20)
        Me.nudLength.TabIndex = 3
        Me.nudLength.Value = New Decimal(New Integer() {260, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "max. Länge:"
        '
        'pCopy
        '
        Me.pCopy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pCopy.Controls.Add(Me.lSize)
        Me.pCopy.Controls.Add(Me.bCancelCopy)
        Me.pCopy.Controls.Add(Me.lProgress)
        Me.pCopy.Controls.Add(Me.pbProgress)
        Me.pCopy.Controls.Add(Me.Label4)
        Me.pCopy.Location = New System.Drawing.Point(3, 84)
        Me.pCopy.Name = "pCopy"
        Me.pCopy.Size = New System.Drawing.Size(701, 59)
        Me.pCopy.TabIndex = 20
        Me.pCopy.Visible = False
        '
        'lSize
        '
        Me.lSize.AutoSize = True
        Me.lSize.BackColor = System.Drawing.Color.Transparent
        Me.lSize.Location = New System.Drawing.Point(67, 45)
        Me.lSize.Name = "lSize"
        Me.lSize.Size = New System.Drawing.Size(24, 13)
        Me.lSize.TabIndex = 9
        Me.lSize.Text = "0/0"
        '
        'bCancelCopy
        '
        Me.bCancelCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bCancelCopy.Image = CType(resources.GetObject("bCancelCopy.Image"), System.Drawing.Image)
        Me.bCancelCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bCancelCopy.Location = New System.Drawing.Point(616, 32)
        Me.bCancelCopy.Name = "bCancelCopy"
        Me.bCancelCopy.Size = New System.Drawing.Size(82, 23)
        Me.bCancelCopy.TabIndex = 8
        Me.bCancelCopy.Text = "Abbrechen"
        Me.bCancelCopy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bCancelCopy.UseVisualStyleBackColor = True
        '
        'lProgress
        '
        Me.lProgress.AutoSize = True
        Me.lProgress.BackColor = System.Drawing.Color.Transparent
        Me.lProgress.Location = New System.Drawing.Point(67, 29)
        Me.lProgress.Name = "lProgress"
        Me.lProgress.Size = New System.Drawing.Size(24, 13)
        Me.lProgress.TabIndex = 6
        Me.lProgress.Text = "0/0"
        '
        'pbProgress
        '
        Me.pbProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbProgress.Location = New System.Drawing.Point(70, 3)
        Me.pbProgress.Maximum = 100000
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(628, 23)
        Me.pbProgress.Step = 1
        Me.pbProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbProgress.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Fortschritt:"
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        '
        'tbZielOrdner
        '
        Me.tbZielOrdner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbZielOrdner.Location = New System.Drawing.Point(73, 29)
        Me.tbZielOrdner.Name = "tbZielOrdner"
        Me.tbZielOrdner.Size = New System.Drawing.Size(601, 20)
        Me.tbZielOrdner.TabIndex = 1
        '
        'tbQuellOrdner
        '
        Me.tbQuellOrdner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbQuellOrdner.Location = New System.Drawing.Point(73, 6)
        Me.tbQuellOrdner.Name = "tbQuellOrdner"
        Me.tbQuellOrdner.Size = New System.Drawing.Size(601, 20)
        Me.tbQuellOrdner.TabIndex = 0
        '
        'cbOverwrite
        '
        Me.cbOverwrite.AutoSize = True
        Me.cbOverwrite.Checked = True
        Me.cbOverwrite.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbOverwrite.Location = New System.Drawing.Point(141, 56)
        Me.cbOverwrite.Name = "cbOverwrite"
        Me.cbOverwrite.Size = New System.Drawing.Size(125, 17)
        Me.cbOverwrite.TabIndex = 9
        Me.cbOverwrite.Text = "Daten überschreiben"
        Me.cbOverwrite.UseVisualStyleBackColor = True
        '
        'DataGridViewImageColumn2
        '
        Me.DataGridViewImageColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewImageColumn2.HeaderText = ""
        Me.DataGridViewImageColumn2.Name = "DataGridViewImageColumn2"
        Me.DataGridViewImageColumn2.ReadOnly = True
        '
        'bLoad
        '
        Me.bLoad.Image = CType(resources.GetObject("bLoad.Image"), System.Drawing.Image)
        Me.bLoad.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bLoad.Location = New System.Drawing.Point(360, 55)
        Me.bLoad.Name = "bLoad"
        Me.bLoad.Size = New System.Drawing.Size(75, 23)
        Me.bLoad.TabIndex = 22
        Me.bLoad.Text = "Laden"
        Me.bLoad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bLoad.UseVisualStyleBackColor = True
        '
        'bSave
        '
        Me.bSave.Image = CType(resources.GetObject("bSave.Image"), System.Drawing.Image)
        Me.bSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bSave.Location = New System.Drawing.Point(272, 55)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(82, 23)
        Me.bSave.TabIndex = 21
        Me.bSave.Text = "Speichern"
        Me.bSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bSave.UseVisualStyleBackColor = True
        '
        'bCopy
        '
        Me.bCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bCopy.Enabled = False
        Me.bCopy.Image = CType(resources.GetObject("bCopy.Image"), System.Drawing.Image)
        Me.bCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bCopy.Location = New System.Drawing.Point(629, 55)
        Me.bCopy.Name = "bCopy"
        Me.bCopy.Size = New System.Drawing.Size(75, 23)
        Me.bCopy.TabIndex = 5
        Me.bCopy.Text = "Kopieren"
        Me.bCopy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bCopy.UseVisualStyleBackColor = True
        '
        'bSelectZeilOrdner
        '
        Me.bSelectZeilOrdner.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSelectZeilOrdner.Image = CType(resources.GetObject("bSelectZeilOrdner.Image"), System.Drawing.Image)
        Me.bSelectZeilOrdner.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.bSelectZeilOrdner.Location = New System.Drawing.Point(680, 28)
        Me.bSelectZeilOrdner.Name = "bSelectZeilOrdner"
        Me.bSelectZeilOrdner.Size = New System.Drawing.Size(24, 21)
        Me.bSelectZeilOrdner.TabIndex = 7
        Me.bSelectZeilOrdner.UseVisualStyleBackColor = True
        '
        'bSelectQuellOrdner
        '
        Me.bSelectQuellOrdner.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSelectQuellOrdner.Image = CType(resources.GetObject("bSelectQuellOrdner.Image"), System.Drawing.Image)
        Me.bSelectQuellOrdner.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.bSelectQuellOrdner.Location = New System.Drawing.Point(680, 5)
        Me.bSelectQuellOrdner.Name = "bSelectQuellOrdner"
        Me.bSelectQuellOrdner.Size = New System.Drawing.Size(24, 21)
        Me.bSelectQuellOrdner.TabIndex = 6
        Me.bSelectQuellOrdner.UseVisualStyleBackColor = True
        '
        'bCheckFolder
        '
        Me.bCheckFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bCheckFolder.Image = CType(resources.GetObject("bCheckFolder.Image"), System.Drawing.Image)
        Me.bCheckFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bCheckFolder.Location = New System.Drawing.Point(548, 55)
        Me.bCheckFolder.Name = "bCheckFolder"
        Me.bCheckFolder.Size = New System.Drawing.Size(75, 23)
        Me.bCheckFolder.TabIndex = 4
        Me.bCheckFolder.Text = "Prüfen"
        Me.bCheckFolder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bCheckFolder.UseVisualStyleBackColor = True
        '
        'colEdit
        '
        Me.colEdit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colEdit.HeaderText = ""
        Me.colEdit.Image = CType(resources.GetObject("colEdit.Image"), System.Drawing.Image)
        Me.colEdit.Name = "colEdit"
        Me.colEdit.ReadOnly = True
        Me.colEdit.Width = 5
        '
        'colLength
        '
        Me.colLength.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colLength.DataPropertyName = "length"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colLength.DefaultCellStyle = DataGridViewCellStyle1
        Me.colLength.HeaderText = "Länge"
        Me.colLength.Name = "colLength"
        Me.colLength.Width = 62
        '
        'colPath
        '
        Me.colPath.DataPropertyName = "destination"
        Me.colPath.HeaderText = "Zielpfad"
        Me.colPath.Name = "colPath"
        Me.colPath.Width = 300
        '
        'colOrigPath
        '
        Me.colOrigPath.DataPropertyName = "source"
        Me.colOrigPath.HeaderText = "Quellpfad"
        Me.colOrigPath.Name = "colOrigPath"
        Me.colOrigPath.Width = 300
        '
        'colStrukturElement
        '
        Me.colStrukturElement.DataPropertyName = "strukturElement"
        Me.colStrukturElement.HeaderText = ""
        Me.colStrukturElement.Name = "colStrukturElement"
        Me.colStrukturElement.ReadOnly = True
        Me.colStrukturElement.Visible = False
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        Me.colFill.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'ucConflicted
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.bLoad)
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.cbOverwrite)
        Me.Controls.Add(Me.pCopy)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nudLength)
        Me.Controls.Add(Me.bCopy)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bSelectZeilOrdner)
        Me.Controls.Add(Me.tbZielOrdner)
        Me.Controls.Add(Me.bSelectQuellOrdner)
        Me.Controls.Add(Me.tbQuellOrdner)
        Me.Controls.Add(Me.bCheckFolder)
        Me.Controls.Add(Me.dgvConflicted)
        Me.MinimumSize = New System.Drawing.Size(300, 230)
        Me.Name = "ucConflicted"
        Me.Size = New System.Drawing.Size(707, 493)
        CType(Me.dgvConflicted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pCopy.ResumeLayout(False)
        Me.pCopy.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bSelectZeilOrdner As System.Windows.Forms.Button
    Friend WithEvents tbZielOrdner As System.Windows.Forms.TextBox
    Friend WithEvents bSelectQuellOrdner As System.Windows.Forms.Button
    Friend WithEvents tbQuellOrdner As System.Windows.Forms.TextBox
    Friend WithEvents bCheckFolder As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents bCopy As System.Windows.Forms.Button
    Friend WithEvents dgvConflicted As System.Windows.Forms.DataGridView
    Friend WithEvents nudLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pCopy As System.Windows.Forms.Panel
    Friend WithEvents lProgress As System.Windows.Forms.Label
    Friend WithEvents pbProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents bCancelCopy As System.Windows.Forms.Button
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents cbOverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents lSize As System.Windows.Forms.Label
    Friend WithEvents bSave As System.Windows.Forms.Button
    Friend WithEvents bLoad As System.Windows.Forms.Button
    Friend WithEvents DataGridViewImageColumn2 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colEdit As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colLength As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOrigPath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStrukturElement As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
