''' <summary>
''' Dialog that exposes its embedded ucExtendedFileCopy control. When the control reports that
''' copying has finished, the dialog sets DialogResult to Cancel on cancellation, or to OK and
''' closes itself.
''' </summary>
Public Class FExtendedFileCopy
    Public ReadOnly Property ExtendedFileCopy As ucExtendedFileCopy
        Get
            Return Me.ucExtendedFileCopy
        End Get
    End Property

    Private Sub ucExtendedFileCopy_StukturCopyFinished(ByVal canceled As Boolean) Handles ucExtendedFileCopy.StukturCopyFinished
        Try
            If canceled Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
