Imports System
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Object

Namespace Tools
Public Module DataGridViewTools

#Region " Methods "

    ''' <summary>
    ''' Run the Client side DoubleBuffering on DataGridView in the Window
    ''' </summary>
    ''' <param name="dgv">The DataGridView to Apply the DoubleBuffering</param>
    ''' <param name="s">Use it</param>
    ''' <remarks></remarks>
    Public Sub DoubleBuffered(ByVal dgv As DataGridView, ByVal s As Boolean)
        ' DoubleBuffered is protected on Control, so it is set by reflection. GetType returns the
        ' runtime type, so derived grids work too.
        Dim dgvType As Type = dgv.GetType()
        Dim pi As PropertyInfo = dgvType.GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic)
        pi.SetValue(dgv, s, Nothing)
    End Sub

#End Region

End Module
End Namespace
