<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucBugNet
    Inherits System.Windows.Forms.UserControl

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucBugNet))
        Me.ilBugNet = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsddbRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tsddbOptions = New System.Windows.Forms.ToolStripButton()
        Me.tsbNotConnected = New System.Windows.Forms.ToolStripButton()
        Me.tRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.trvBugNet = New System.Windows.Forms.TreeView()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ilBugNet
        '
        Me.ilBugNet.ImageStream = CType(resources.GetObject("ilBugNet.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilBugNet.TransparentColor = System.Drawing.Color.Transparent
        Me.ilBugNet.Images.SetKeyName(0, "01.png")
        Me.ilBugNet.Images.SetKeyName(1, "02.png")
        Me.ilBugNet.Images.SetKeyName(2, "03.png")
        Me.ilBugNet.Images.SetKeyName(3, "04.png")
        Me.ilBugNet.Images.SetKeyName(4, "06.png")
        Me.ilBugNet.Images.SetKeyName(5, "Any.gif")
        Me.ilBugNet.Images.SetKeyName(6, "Bug.gif")
        Me.ilBugNet.Images.SetKeyName(7, "Improvement.gif")
        Me.ilBugNet.Images.SetKeyName(8, "Major.gif")
        Me.ilBugNet.Images.SetKeyName(9, "Minor.gif")
        Me.ilBugNet.Images.SetKeyName(10, "NewFeature.gif")
        Me.ilBugNet.Images.SetKeyName(11, "page_white_star.png")
        Me.ilBugNet.Images.SetKeyName(12, "Task.gif")
        Me.ilBugNet.Images.SetKeyName(13, "Trivial.gif")
        Me.ilBugNet.Images.SetKeyName(14, "Normal.png")
        Me.ilBugNet.Images.SetKeyName(15, "minus.png")
        Me.ilBugNet.Images.SetKeyName(16, "Blocker.gif")
        Me.ilBugNet.Images.SetKeyName(17, "Empty.png")
        Me.ilBugNet.Images.SetKeyName(18, "project.png")
        Me.ilBugNet.Images.SetKeyName(19, "List.gif")
        Me.ilBugNet.Images.SetKeyName(20, "users.gif")
        Me.ilBugNet.Images.SetKeyName(21, "ampel.jpg")
        Me.ilBugNet.Images.SetKeyName(22, "Critical.gif")
        Me.ilBugNet.Images.SetKeyName(23, "user.gif")
        Me.ilBugNet.Images.SetKeyName(24, "Typ.png")
        Me.ilBugNet.Images.SetKeyName(25, "07.png")
        Me.ilBugNet.Images.SetKeyName(26, "08.png")
        Me.ilBugNet.Images.SetKeyName(27, "09.png")
        Me.ilBugNet.Images.SetKeyName(28, "10.png")
        Me.ilBugNet.Images.SetKeyName(29, "2012-11-20_1546.png")
        Me.ilBugNet.Images.SetKeyName(30, "add.gif")
        Me.ilBugNet.Images.SetKeyName(31, "Blocker.gif")
        Me.ilBugNet.Images.SetKeyName(32, "comment_add.gif")
        Me.ilBugNet.Images.SetKeyName(33, "Critical.gif")
        Me.ilBugNet.Images.SetKeyName(34, "critical1.png")
        Me.ilBugNet.Images.SetKeyName(35, "cross.gif")
        Me.ilBugNet.Images.SetKeyName(36, "deletemail.png")
        Me.ilBugNet.Images.SetKeyName(37, "Empty.png")
        Me.ilBugNet.Images.SetKeyName(38, "Excel.gif")
        Me.ilBugNet.Images.SetKeyName(39, "Flag.png")
        Me.ilBugNet.Images.SetKeyName(40, "future-projects.png")
        Me.ilBugNet.Images.SetKeyName(41, "gear.png")
        Me.ilBugNet.Images.SetKeyName(42, "Group.png")
        Me.ilBugNet.Images.SetKeyName(43, "issue.png")
        Me.ilBugNet.Images.SetKeyName(44, "mail.png")
        Me.ilBugNet.Images.SetKeyName(45, "milestone.png")
        Me.ilBugNet.Images.SetKeyName(46, "minus.png")
        Me.ilBugNet.Images.SetKeyName(47, "Normal.png")
        Me.ilBugNet.Images.SetKeyName(48, "pfeil_links.png")
        Me.ilBugNet.Images.SetKeyName(49, "pfeil_rechts.png")
        Me.ilBugNet.Images.SetKeyName(50, "plus.png")
        Me.ilBugNet.Images.SetKeyName(51, "refresh.png")
        Me.ilBugNet.Images.SetKeyName(52, "Reminder.png")
        Me.ilBugNet.Images.SetKeyName(53, "save.gif")
        Me.ilBugNet.Images.SetKeyName(54, "Task2.png")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsddbRefresh, Me.tsddbOptions, Me.tsbNotConnected})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(511, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsddbRefresh
        '
        Me.tsddbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsddbRefresh.Image = My.Resources.Resources.refresh
        Me.tsddbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbRefresh.Name = "tsddbRefresh"
        Me.tsddbRefresh.Size = New System.Drawing.Size(23, 22)
        Me.tsddbRefresh.Text = "Neu laden"
        '
        'tsddbOptions
        '
        Me.tsddbOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsddbOptions.Image = My.Resources.Resources.gear
        Me.tsddbOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbOptions.Name = "tsddbOptions"
        Me.tsddbOptions.Size = New System.Drawing.Size(23, 22)
        Me.tsddbOptions.Text = "Optionen"
        '
        'tsbNotConnected
        '
        Me.tsbNotConnected.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNotConnected.Image = CType(resources.GetObject("tsbNotConnected.Image"), System.Drawing.Image)
        Me.tsbNotConnected.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNotConnected.Name = "tsbNotConnected"
        Me.tsbNotConnected.Size = New System.Drawing.Size(23, 22)
        Me.tsbNotConnected.ToolTipText = "Sie sind nicht Angemeldet!"
        Me.tsbNotConnected.Visible = False
        '
        'tRefresh
        '
        Me.tRefresh.Interval = 300000
        '
        'trvBugNet
        '
        Me.trvBugNet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvBugNet.ImageIndex = 0
        Me.trvBugNet.ImageList = Me.ilBugNet
        Me.trvBugNet.Location = New System.Drawing.Point(0, 25)
        Me.trvBugNet.Name = "trvBugNet"
        Me.trvBugNet.SelectedImageIndex = 0
        Me.trvBugNet.Size = New System.Drawing.Size(508, 302)
        Me.trvBugNet.TabIndex = 3
        '
        'ucBugNet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.trvBugNet)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ucBugNet"
        Me.Size = New System.Drawing.Size(511, 330)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ilBugNet As System.Windows.Forms.ImageList
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsddbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsddbOptions As System.Windows.Forms.ToolStripButton
    Friend WithEvents tRefresh As System.Windows.Forms.Timer
    Friend WithEvents trvBugNet As System.Windows.Forms.TreeView
    Friend WithEvents tsbNotConnected As ToolStripButton
End Class
