Namespace UIIronTextBox
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FIpyIW
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FIpyIW))
        Me.IronTextBoxControl1 = New IronTextBoxControl()
        Me.SuspendLayout()
        '
        'IronTextBoxControl1
        '
        Me.IronTextBoxControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IronTextBoxControl1.ConsoleTextBackColor = System.Drawing.Color.White
        Me.IronTextBoxControl1.ConsoleTextFont = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IronTextBoxControl1.ConsoleTextForeColor = System.Drawing.SystemColors.WindowText
        Me.IronTextBoxControl1.defBuilder = CType(resources.GetObject("IronTextBoxControl1.defBuilder"), System.Text.StringBuilder)
        Me.IronTextBoxControl1.Location = New System.Drawing.Point(12, 12)
        Me.IronTextBoxControl1.Name = "IronTextBoxControl1"
        Me.IronTextBoxControl1.Prompt = ">>>"
        Me.IronTextBoxControl1.Size = New System.Drawing.Size(699, 460)
        Me.IronTextBoxControl1.TabIndex = 0
        '
        'FIpyIW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(723, 521)
        Me.Controls.Add(Me.IronTextBoxControl1)
        Me.Name = "FIpyIW"
        Me.Text = "FIpyIW"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents IronTextBoxControl1 As IronTextBoxControl
End Class
End Namespace
