' A dialog that hosts a Camera control filling the form. When the control raises OnOk, the form
' closes with DialogResult.OK, and callers read the photo through the Camera property.
Namespace Multimedia.Camera
Public Class FCamera

    Private m_CamControl As Camera

    Public ReadOnly Property Camera As Camera
        Get
            Return Me.m_CamControl
        End Get
    End Property

    Private Sub FCamera_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.m_CamControl = New Camera()
        Me.Controls.Add(Me.m_CamControl)
        Me.m_CamControl.Dock = DockStyle.Fill

        AddHandler Me.m_CamControl.OnOk, AddressOf OnOk

    End Sub

    Private Sub OnOk(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
End Namespace
