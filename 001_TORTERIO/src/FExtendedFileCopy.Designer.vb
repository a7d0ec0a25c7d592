<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FExtendedFileCopy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FExtendedFileCopy))
        Me.ucExtendedFileCopy = New TORTERIO.ucExtendedFileCopy()
        Me.SuspendLayout()
        '
        'ucExtendedFileCopy
        '
        Me.ucExtendedFileCopy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucExtendedFileCopy.Location = New System.Drawing.Point(0, 0)
        Me.ucExtendedFileCopy.MinimumSize = New System.Drawing.Size(300, 230)
        Me.ucExtendedFileCopy.Name = "ucExtendedFileCopy"
        Me.ucExtendedFileCopy.QuellOrdner = ""
        Me.ucExtendedFileCopy.Size = New System.Drawing.Size(784, 562)
        Me.ucExtendedFileCopy.TabIndex = 0
        Me.ucExtendedFileCopy.ZielOrdner = ""
        '
        'FExtendedFileCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.ucExtendedFileCopy)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FExtendedFileCopy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Erweiterte Datenkopie"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ucExtendedFileCopy As ucExtendedFileCopy
End Class
