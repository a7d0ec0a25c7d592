' Provides a professional-style tool strip renderer whose background gradient colors come from
' shared properties on TORTERIOToolStripRenderer. TORTERIOToolStripColors reads those properties
' each time the renderer asks for a color; only the border is a fixed light gray.
Imports System.Windows.Forms
Imports System.Drawing

Public Class TORTERIOToolStripRenderer
    Inherits ToolStripProfessionalRenderer

    ''' <summary>
    ''' Shared, so changing ColorBegin, ColorEnd or ColorMiddle affects every TORTERIO tool strip.
    ''' </summary>
    Private Shared ProfColor As New System.Windows.Forms.ProfessionalColorTable
    ''' <summary>
    ''' Light grays: the begin color is darkest at 227, the middle is 241 and the end is 248.
    ''' </summary>
    Public Shared Property ColorBegin As Color = Color.FromArgb(227, 227, 227)
    Public Shared Property ColorEnd As Color = Color.FromArgb(248, 248, 248)
    Public Shared Property ColorMiddle As Color = Color.FromArgb(241, 241, 241)


    Sub New()
        ' Each renderer gets its own color table, but the table keeps no state, so every renderer
        ' sees the same shared colors.
        MyBase.New(New TORTERIOToolStripColors)
    End Sub

End Class


Public Class TORTERIOToolStripColors
    Inherits ProfessionalColorTable

    'Toolstrip menuitem background
    Public Overrides ReadOnly Property ToolStripGradientBegin As Color
        Get
            ' Read live, not copied, so a newly assigned color appears at the next repaint.
            Return TORTERIOToolStripRenderer.ColorBegin
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientEnd As Color
        Get
            Return TORTERIOToolStripRenderer.ColorEnd
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientMiddle As Color
        Get
            Return TORTERIOToolStripRenderer.ColorMiddle
        End Get
    End Property


    ''' <summary>
    ''' Fixed rather than shared, so the border cannot be changed through the renderer's properties.
    ''' </summary>
    Public Overrides ReadOnly Property ToolStripBorder As Color
        Get
            Return Color.FromArgb(231, 231, 231)
        End Get
    End Property

End Class
