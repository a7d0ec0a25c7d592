<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPrinterSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucPrinterSettings))
        PictureBox1 = New System.Windows.Forms.PictureBox()
        Label1 = New System.Windows.Forms.Label()
        cmbPrinter = New System.Windows.Forms.ComboBox()
        PictureBox2 = New System.Windows.Forms.PictureBox()
        Label2 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        cmbPaper = New System.Windows.Forms.ComboBox()
        Label4 = New System.Windows.Forms.Label()
        cmbOrientation = New System.Windows.Forms.ComboBox()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        numBottom = New System.Windows.Forms.NumericUpDown()
        numRight = New System.Windows.Forms.NumericUpDown()
        numTop = New System.Windows.Forms.NumericUpDown()
        Label8 = New System.Windows.Forms.Label()
        numLeft = New System.Windows.Forms.NumericUpDown()
        Label7 = New System.Windows.Forms.Label()
        Label6 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        PictureBox3 = New System.Windows.Forms.PictureBox()
        Label9 = New System.Windows.Forms.Label()
        cmbQuality = New System.Windows.Forms.ComboBox()
        Label10 = New System.Windows.Forms.Label()
        GroupBox2 = New System.Windows.Forms.GroupBox()
        optColor = New System.Windows.Forms.RadioButton()
        optMono = New System.Windows.Forms.RadioButton()
        PictureBox5 = New System.Windows.Forms.PictureBox()
        PictureBox4 = New System.Windows.Forms.PictureBox()
        cmdPrinterSettingsDlg = New System.Windows.Forms.Button()
        Button1 = New System.Windows.Forms.Button()
        CType(PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupBox1.SuspendLayout()
        CType(numBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(numRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(numTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(numLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupBox2.SuspendLayout()
        CType(PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        PictureBox1.Location = New System.Drawing.Point(7, 9)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New System.Drawing.Size(20, 20)
        PictureBox1.TabIndex = 0
        PictureBox1.TabStop = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(33, 14)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(48, 13)
        Label1.TabIndex = 1
        Label1.Text = "Drucker:"
        ' 
        ' cmbPrinter
        ' 
        cmbPrinter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmbPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbPrinter.FormattingEnabled = True
        cmbPrinter.Location = New System.Drawing.Point(87, 11)
        cmbPrinter.Name = "cmbPrinter"
        cmbPrinter.Size = New System.Drawing.Size(208, 21)
        cmbPrinter.TabIndex = 2
        ' 
        ' PictureBox2
        ' 
        PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        PictureBox2.Location = New System.Drawing.Point(7, 35)
        PictureBox2.Name = "PictureBox2"
        PictureBox2.Size = New System.Drawing.Size(20, 20)
        PictureBox2.TabIndex = 0
        PictureBox2.TabStop = False
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(33, 39)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(84, 13)
        Label2.TabIndex = 1
        Label2.Text = "Papier/Ausgabe"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(33, 63)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(67, 13)
        Label3.TabIndex = 1
        Label3.Text = "Papiergröße:"
        ' 
        ' cmbPaper
        ' 
        cmbPaper.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmbPaper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbPaper.FormattingEnabled = True
        cmbPaper.Location = New System.Drawing.Point(106, 60)
        cmbPaper.Name = "cmbPaper"
        cmbPaper.Size = New System.Drawing.Size(220, 21)
        cmbPaper.TabIndex = 2
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New System.Drawing.Point(33, 90)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(66, 13)
        Label4.TabIndex = 1
        Label4.Text = "Ausrichtung:"
        ' 
        ' cmbOrientation
        ' 
        cmbOrientation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmbOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbOrientation.FormattingEnabled = True
        cmbOrientation.Items.AddRange(New Object() {"Hochformat", "Querformat"})
        cmbOrientation.Location = New System.Drawing.Point(106, 87)
        cmbOrientation.Name = "cmbOrientation"
        cmbOrientation.Size = New System.Drawing.Size(220, 21)
        cmbOrientation.TabIndex = 2
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(numBottom)
        GroupBox1.Controls.Add(numRight)
        GroupBox1.Controls.Add(numTop)
        GroupBox1.Controls.Add(Label8)
        GroupBox1.Controls.Add(numLeft)
        GroupBox1.Controls.Add(Label7)
        GroupBox1.Controls.Add(Label6)
        GroupBox1.Controls.Add(Label5)
        GroupBox1.Location = New System.Drawing.Point(36, 114)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(290, 87)
        GroupBox1.TabIndex = 3
        GroupBox1.TabStop = False
        GroupBox1.Text = "Seitenränder (mm)"
        ' 
        ' numBottom
        ' 
        numBottom.Location = New System.Drawing.Point(202, 52)
        numBottom.Name = "numBottom"
        numBottom.Size = New System.Drawing.Size(70, 20)
        numBottom.TabIndex = 1
        numBottom.Value = New Decimal(New Integer() {10, 0, 0, 0})
        ' 
        ' numRight
        ' 
        numRight.Location = New System.Drawing.Point(202, 26)
        numRight.Name = "numRight"
        numRight.Size = New System.Drawing.Size(70, 20)
        numRight.TabIndex = 1
        numRight.Value = New Decimal(New Integer() {10, 0, 0, 0})
        ' 
        ' numTop
        ' 
        numTop.Location = New System.Drawing.Point(51, 52)
        numTop.Name = "numTop"
        numTop.Size = New System.Drawing.Size(70, 20)
        numTop.TabIndex = 1
        numTop.Value = New Decimal(New Integer() {10, 0, 0, 0})
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New System.Drawing.Point(152, 54)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(39, 13)
        Label8.TabIndex = 0
        Label8.Text = "Unten:"
        ' 
        ' numLeft
        ' 
        numLeft.Location = New System.Drawing.Point(51, 26)
        numLeft.Name = "numLeft"
        numLeft.Size = New System.Drawing.Size(70, 20)
        numLeft.TabIndex = 1
        numLeft.Value = New Decimal(New Integer() {20, 0, 0, 0})
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New System.Drawing.Point(10, 54)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(36, 13)
        Label7.TabIndex = 0
        Label7.Text = "Oben:"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New System.Drawing.Point(152, 28)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(44, 13)
        Label6.TabIndex = 0
        Label6.Text = "Rechts:"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New System.Drawing.Point(10, 28)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(35, 13)
        Label5.TabIndex = 0
        Label5.Text = "Links:"
        ' 
        ' PictureBox3
        ' 
        PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        PictureBox3.Location = New System.Drawing.Point(7, 213)
        PictureBox3.Name = "PictureBox3"
        PictureBox3.Size = New System.Drawing.Size(20, 20)
        PictureBox3.TabIndex = 0
        PictureBox3.TabStop = False
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New System.Drawing.Point(33, 246)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(73, 13)
        Label9.TabIndex = 1
        Label9.Text = "Druckqualität:"
        ' 
        ' cmbQuality
        ' 
        cmbQuality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbQuality.FormattingEnabled = True
        cmbQuality.Location = New System.Drawing.Point(112, 243)
        cmbQuality.Name = "cmbQuality"
        cmbQuality.Size = New System.Drawing.Size(131, 21)
        cmbQuality.TabIndex = 2
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New System.Drawing.Point(33, 216)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(35, 13)
        Label10.TabIndex = 1
        Label10.Text = "Grafik"
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(optColor)
        GroupBox2.Controls.Add(optMono)
        GroupBox2.Controls.Add(PictureBox5)
        GroupBox2.Controls.Add(PictureBox4)
        GroupBox2.Location = New System.Drawing.Point(36, 270)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(290, 67)
        GroupBox2.TabIndex = 4
        GroupBox2.TabStop = False
        GroupBox2.Text = "Farbe"
        ' 
        ' optColor
        ' 
        optColor.AutoSize = True
        optColor.Checked = True
        optColor.Location = New System.Drawing.Point(207, 31)
        optColor.Name = "optColor"
        optColor.Size = New System.Drawing.Size(52, 17)
        optColor.TabIndex = 0
        optColor.TabStop = True
        optColor.Text = "Farbe"
        optColor.UseVisualStyleBackColor = True
        ' 
        ' optMono
        ' 
        optMono.AutoSize = True
        optMono.Location = New System.Drawing.Point(63, 31)
        optMono.Name = "optMono"
        optMono.Size = New System.Drawing.Size(87, 17)
        optMono.TabIndex = 0
        optMono.Text = "Monochrome"
        optMono.UseVisualStyleBackColor = True
        ' 
        ' PictureBox5
        ' 
        PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        PictureBox5.Location = New System.Drawing.Point(175, 23)
        PictureBox5.Name = "PictureBox5"
        PictureBox5.Size = New System.Drawing.Size(26, 32)
        PictureBox5.TabIndex = 0
        PictureBox5.TabStop = False
        ' 
        ' PictureBox4
        ' 
        PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        PictureBox4.Location = New System.Drawing.Point(31, 23)
        PictureBox4.Name = "PictureBox4"
        PictureBox4.Size = New System.Drawing.Size(26, 32)
        PictureBox4.TabIndex = 0
        PictureBox4.TabStop = False
        ' 
        ' cmdPrinterSettingsDlg
        ' 
        cmdPrinterSettingsDlg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdPrinterSettingsDlg.Image = CType(resources.GetObject("cmdPrinterSettingsDlg.Image"), System.Drawing.Image)
        cmdPrinterSettingsDlg.Location = New System.Drawing.Point(298, 10)
        cmdPrinterSettingsDlg.Name = "cmdPrinterSettingsDlg"
        cmdPrinterSettingsDlg.Size = New System.Drawing.Size(28, 24)
        cmdPrinterSettingsDlg.TabIndex = 5
        cmdPrinterSettingsDlg.UseVisualStyleBackColor = True
        ' 
        ' Button1
        ' 
        Button1.Location = New System.Drawing.Point(31, 363)
        Button1.Name = "Button1"
        Button1.Size = New System.Drawing.Size(75, 23)
        Button1.TabIndex = 6
        Button1.Text = "Button1"
        Button1.UseVisualStyleBackColor = True
        Button1.Visible = False
        ' 
        ' ucPrinterSettings
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        BackColor = System.Drawing.SystemColors.Control
        Controls.Add(Button1)
        Controls.Add(cmdPrinterSettingsDlg)
        Controls.Add(GroupBox2)
        Controls.Add(GroupBox1)
        Controls.Add(cmbOrientation)
        Controls.Add(cmbQuality)
        Controls.Add(cmbPaper)
        Controls.Add(Label4)
        Controls.Add(cmbPrinter)
        Controls.Add(Label9)
        Controls.Add(Label3)
        Controls.Add(Label10)
        Controls.Add(Label2)
        Controls.Add(Label1)
        Controls.Add(PictureBox3)
        Controls.Add(PictureBox2)
        Controls.Add(PictureBox1)
        Name = "ucPrinterSettings"
        Size = New System.Drawing.Size(338, 565)
        CType(PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(numBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(numRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(numTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(numLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        CType(PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdPrinterSettingsDlg As System.Windows.Forms.Button
    Public WithEvents cmbPaper As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents cmbPrinter As System.Windows.Forms.ComboBox
    Public WithEvents cmbOrientation As System.Windows.Forms.ComboBox
    Public WithEvents numBottom As System.Windows.Forms.NumericUpDown
    Public WithEvents numRight As System.Windows.Forms.NumericUpDown
    Public WithEvents numTop As System.Windows.Forms.NumericUpDown
    Public WithEvents numLeft As System.Windows.Forms.NumericUpDown
    Public WithEvents cmbQuality As System.Windows.Forms.ComboBox
    Public WithEvents optColor As System.Windows.Forms.RadioButton
    Public WithEvents optMono As System.Windows.Forms.RadioButton

End Class
