''' <summary>
''' Tool strip painted by TORTERIOToolStripRenderer and its shared gradient colors.
''' </summary>
Public Class TORTERIOToolStrip
    Inherits ToolStrip

    Sub New()
        MyBase.New
        Me.Renderer = New TORTERIOToolStripRenderer()
    End Sub

End Class
