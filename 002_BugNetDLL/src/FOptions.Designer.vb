<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FOptions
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.gbLogin = New System.Windows.Forms.GroupBox()
        Me.lUserName = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.lPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.gbRefresh = New System.Windows.Forms.GroupBox()
        Me.cbTimerEnable = New System.Windows.Forms.CheckBox()
        Me.nudTimerRefresh = New System.Windows.Forms.NumericUpDown()
        Me.lMinutes = New System.Windows.Forms.Label()
        Me.cbKalendarVisible = New System.Windows.Forms.CheckBox()
        Me.cbOnlyKalendar = New System.Windows.Forms.CheckBox()
        Me.gbLists = New System.Windows.Forms.GroupBox()
        Me.lbLists = New System.Windows.Forms.ListBox()
        Me.lListName = New System.Windows.Forms.Label()
        Me.txtListName = New System.Windows.Forms.TextBox()
        Me.cbFilterList = New System.Windows.Forms.CheckBox()
        Me.bListNew = New System.Windows.Forms.Button()
        Me.bListRename = New System.Windows.Forms.Button()
        Me.bListDelete = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbLogin.SuspendLayout()
        Me.gbRefresh.SuspendLayout()
        Me.gbLists.SuspendLayout()
        CType(Me.nudTimerRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(282, 379)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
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
        Me.OK_Button.Text = "OK"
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
        'gbLogin
        '
        Me.gbLogin.Controls.Add(Me.lUserName)
        Me.gbLogin.Controls.Add(Me.txtUserName)
        Me.gbLogin.Controls.Add(Me.lPassword)
        Me.gbLogin.Controls.Add(Me.txtPassword)
        Me.gbLogin.Location = New System.Drawing.Point(12, 12)
        Me.gbLogin.Name = "gbLogin"
        Me.gbLogin.Size = New System.Drawing.Size(416, 80)
        Me.gbLogin.TabIndex = 1
        Me.gbLogin.TabStop = False
        Me.gbLogin.Text = "Anmeldung"
        '
        'lUserName
        '
        Me.lUserName.AutoSize = True
        Me.lUserName.Location = New System.Drawing.Point(12, 22)
        Me.lUserName.Name = "lUserName"
        Me.lUserName.TabIndex = 0
        Me.lUserName.Text = "Benutzer:"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(110, 19)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(290, 20)
        Me.txtUserName.TabIndex = 1
        '
        'lPassword
        '
        Me.lPassword.AutoSize = True
        Me.lPassword.Location = New System.Drawing.Point(12, 50)
        Me.lPassword.Name = "lPassword"
        Me.lPassword.TabIndex = 0
        Me.lPassword.Text = "Passwort:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(110, 47)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(290, 20)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'gbRefresh
        '
        Me.gbRefresh.Controls.Add(Me.cbTimerEnable)
        Me.gbRefresh.Controls.Add(Me.nudTimerRefresh)
        Me.gbRefresh.Controls.Add(Me.lMinutes)
        Me.gbRefresh.Controls.Add(Me.cbKalendarVisible)
        Me.gbRefresh.Controls.Add(Me.cbOnlyKalendar)
        Me.gbRefresh.Location = New System.Drawing.Point(12, 98)
        Me.gbRefresh.Name = "gbRefresh"
        Me.gbRefresh.Size = New System.Drawing.Size(416, 80)
        Me.gbRefresh.TabIndex = 2
        Me.gbRefresh.TabStop = False
        Me.gbRefresh.Text = "Aktualisierung"
        '
        'cbTimerEnable
        '
        Me.cbTimerEnable.AutoSize = True
        Me.cbTimerEnable.Location = New System.Drawing.Point(12, 22)
        Me.cbTimerEnable.Name = "cbTimerEnable"
        Me.cbTimerEnable.TabIndex = 1
        Me.cbTimerEnable.Text = "Automatisch aktualisieren alle"
        Me.cbTimerEnable.UseVisualStyleBackColor = True
        '
        'nudTimerRefresh
        '
        Me.nudTimerRefresh.Location = New System.Drawing.Point(200, 21)
        Me.nudTimerRefresh.Name = "nudTimerRefresh"
        Me.nudTimerRefresh.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.nudTimerRefresh.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTimerRefresh.Size = New System.Drawing.Size(60, 20)
        Me.nudTimerRefresh.TabIndex = 2
        Me.nudTimerRefresh.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lMinutes
        '
        Me.lMinutes.AutoSize = True
        Me.lMinutes.Location = New System.Drawing.Point(266, 23)
        Me.lMinutes.Name = "lMinutes"
        Me.lMinutes.TabIndex = 0
        Me.lMinutes.Text = "Minuten"
        '
        'cbKalendarVisible
        '
        Me.cbKalendarVisible.AutoSize = True
        Me.cbKalendarVisible.Location = New System.Drawing.Point(12, 50)
        Me.cbKalendarVisible.Name = "cbKalendarVisible"
        Me.cbKalendarVisible.TabIndex = 3
        Me.cbKalendarVisible.Text = "Kalender anzeigen"
        Me.cbKalendarVisible.UseVisualStyleBackColor = True
        '
        'cbOnlyKalendar
        '
        Me.cbOnlyKalendar.AutoSize = True
        Me.cbOnlyKalendar.Location = New System.Drawing.Point(200, 50)
        Me.cbOnlyKalendar.Name = "cbOnlyKalendar"
        Me.cbOnlyKalendar.TabIndex = 4
        Me.cbOnlyKalendar.Text = "Nur Kalender anzeigen"
        Me.cbOnlyKalendar.UseVisualStyleBackColor = True
        '
        'gbLists
        '
        Me.gbLists.Controls.Add(Me.lbLists)
        Me.gbLists.Controls.Add(Me.lListName)
        Me.gbLists.Controls.Add(Me.txtListName)
        Me.gbLists.Controls.Add(Me.cbFilterList)
        Me.gbLists.Controls.Add(Me.bListNew)
        Me.gbLists.Controls.Add(Me.bListRename)
        Me.gbLists.Controls.Add(Me.bListDelete)
        Me.gbLists.Location = New System.Drawing.Point(12, 184)
        Me.gbLists.Name = "gbLists"
        Me.gbLists.Size = New System.Drawing.Size(416, 185)
        Me.gbLists.TabIndex = 3
        Me.gbLists.TabStop = False
        Me.gbLists.Text = "Eigene Listen"
        '
        'lbLists
        '
        Me.lbLists.FormattingEnabled = True
        Me.lbLists.Location = New System.Drawing.Point(12, 19)
        Me.lbLists.Name = "lbLists"
        Me.lbLists.Size = New System.Drawing.Size(200, 160)
        Me.lbLists.TabIndex = 1
        '
        'lListName
        '
        Me.lListName.AutoSize = True
        Me.lListName.Location = New System.Drawing.Point(222, 19)
        Me.lListName.Name = "lListName"
        Me.lListName.TabIndex = 0
        Me.lListName.Text = "Name:"
        '
        'txtListName
        '
        Me.txtListName.Location = New System.Drawing.Point(222, 37)
        Me.txtListName.Name = "txtListName"
        Me.txtListName.Size = New System.Drawing.Size(182, 20)
        Me.txtListName.TabIndex = 2
        '
        'cbFilterList
        '
        Me.cbFilterList.AutoSize = True
        Me.cbFilterList.Location = New System.Drawing.Point(222, 63)
        Me.cbFilterList.Name = "cbFilterList"
        Me.cbFilterList.TabIndex = 3
        Me.cbFilterList.Text = "Filterliste"
        Me.cbFilterList.UseVisualStyleBackColor = True
        '
        'bListNew
        '
        Me.bListNew.Location = New System.Drawing.Point(222, 90)
        Me.bListNew.Name = "bListNew"
        Me.bListNew.Size = New System.Drawing.Size(182, 23)
        Me.bListNew.TabIndex = 4
        Me.bListNew.Text = "Neu"
        Me.bListNew.UseVisualStyleBackColor = True
        '
        'bListRename
        '
        Me.bListRename.Location = New System.Drawing.Point(222, 119)
        Me.bListRename.Name = "bListRename"
        Me.bListRename.Size = New System.Drawing.Size(182, 23)
        Me.bListRename.TabIndex = 5
        Me.bListRename.Text = "Umbenennen"
        Me.bListRename.UseVisualStyleBackColor = True
        '
        'bListDelete
        '
        Me.bListDelete.Location = New System.Drawing.Point(222, 148)
        Me.bListDelete.Name = "bListDelete"
        Me.bListDelete.Size = New System.Drawing.Size(182, 23)
        Me.bListDelete.TabIndex = 6
        Me.bListDelete.Text = "Löschen"
        Me.bListDelete.UseVisualStyleBackColor = True
        '
        'FOptions
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(440, 420)
        Me.Controls.Add(Me.gbLists)
        Me.Controls.Add(Me.gbRefresh)
        Me.Controls.Add(Me.gbLogin)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Optionen"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbLogin.ResumeLayout(False)
        Me.gbLogin.PerformLayout()
        Me.gbRefresh.ResumeLayout(False)
        Me.gbRefresh.PerformLayout()
        Me.gbLists.ResumeLayout(False)
        Me.gbLists.PerformLayout()
        CType(Me.nudTimerRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents gbLogin As GroupBox
    Friend WithEvents lUserName As Label
    Friend WithEvents txtUserName As TextBox
    Friend WithEvents lPassword As Label
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents gbRefresh As GroupBox
    Friend WithEvents cbTimerEnable As CheckBox
    Friend WithEvents nudTimerRefresh As NumericUpDown
    Friend WithEvents lMinutes As Label
    Friend WithEvents cbKalendarVisible As CheckBox
    Friend WithEvents cbOnlyKalendar As CheckBox
    Friend WithEvents gbLists As GroupBox
    Friend WithEvents lbLists As ListBox
    Friend WithEvents lListName As Label
    Friend WithEvents txtListName As TextBox
    Friend WithEvents cbFilterList As CheckBox
    Friend WithEvents bListNew As Button
    Friend WithEvents bListRename As Button
    Friend WithEvents bListDelete As Button
End Class
