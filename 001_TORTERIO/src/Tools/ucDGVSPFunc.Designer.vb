Namespace Tools
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDGVSPFunc
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.bPrint = New System.Windows.Forms.Button()
        Me.bClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'bPrint
        '
        Me.bPrint.Location = New System.Drawing.Point(3, 3)
        Me.bPrint.Name = "bPrint"
        Me.bPrint.Size = New System.Drawing.Size(75, 23)
        Me.bPrint.TabIndex = 0
        Me.bPrint.Text = "Drucken"
        Me.bPrint.UseVisualStyleBackColor = True
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(84, 3)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(75, 23)
        Me.bClose.TabIndex = 1
        Me.bClose.Text = "Schließen"
        Me.bClose.UseVisualStyleBackColor = True
        '
        'ucDGVSPFunc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bPrint)
        Me.Name = "ucDGVSPFunc"
        Me.Size = New System.Drawing.Size(165, 30)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bPrint As System.Windows.Forms.Button
    Friend WithEvents bClose As System.Windows.Forms.Button

End Class
End Namespace
