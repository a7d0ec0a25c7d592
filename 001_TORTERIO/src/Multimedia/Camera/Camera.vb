' Shows a live camera preview and lets the user freeze one frame as a photo. On load the source
' list is filled with capture devices, and the first whose name contains a rear-camera word is
' preselected. Choosing a source fills the format list, and choosing a format restarts capture on
' m_Dev. Frames are marshalled to the UI thread and replace the picture unless m_CaptureFrozen is
' set. Cancel resumes the preview, while OK stops capture and raises OnOk.
Imports TORTERIO.MediaFoundation.MF
Imports TORTERIO.MediaFoundation
Imports System.Windows.Forms

Namespace Multimedia.Camera
Public Class Camera

    ''' <summary>
    ''' The device currently capturing; it is Nothing before a format is chosen.
    ''' </summary>
    Private m_Dev As MFDevice
    ''' <summary>
    ''' While True, incoming frames are discarded so the picture keeps the taken photo.
    ''' </summary>
    Private m_CaptureFrozen As Boolean

    Public Event PhotoTaken As EventHandler
    Public Event OnOk As EventHandler
    Public Event OnCancel As EventHandler

    ''' <summary>
    ''' After Take photo this is the frozen frame; the control disposes it when a newer frame
    ''' replaces it.
    ''' </summary>
    Public ReadOnly Property Photo As Image
        Get
            Return Me.picCamera.Image
        End Get
    End Property

    Private Sub Camera_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Media Foundation is started before any devices are enumerated.
        MFStartup(131184, MFStartupEnum.Full)

        Dim camCapture As New MFVideoCapture()

        Me.cmdSources.DataSource = camCapture.Devices

        Try
            If camCapture IsNot Nothing Then

                ' Case-insensitive name fragments; for example a device named "Rear Camera"
                ' matches "rear". If no device matches, the bound default stays selected.
                Dim cams As New List(Of String)
                cams.Add("back")
                cams.Add("hinten")
                cams.Add("rear")

                For Each dev In camCapture.Devices

                    Dim bFound As Boolean = False

                    For Each cam In cams
                        If dev.Name.ToLower().Contains(cam.ToLower()) Then
                            bFound = True
                            Exit For
                        End If
                    Next

                    If bFound Then
                        Me.cmdSources.SelectedItem = dev
                        Exit For
                    End If

                Next

            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Camera_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed

        If Me.m_Dev IsNot Nothing Then
            Me.m_Dev.StopCapture()
        End If

    End Sub

    Private Sub cmdSources_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmdSources.SelectedIndexChanged

        If Me.cmdSources.SelectedItem IsNot Nothing Then
            ' Selecting the preferred capability triggers cmdFormats_SelectedIndexChanged, which
            ' starts capture in that format.
            Me.cmdFormats.DataSource = DirectCast(Me.cmdSources.SelectedItem, MFDevice).Caps
            Me.cmdFormats.SelectedItem = DirectCast(Me.cmdSources.SelectedItem, MFDevice).GetPreferedCap()
        End If

    End Sub

    Private Sub cmdFormats_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmdFormats.SelectedIndexChanged

        ' The old device is stopped and unhooked first, so it cannot keep delivering frames
        ' alongside the new one.
        If Me.m_Dev IsNot Nothing Then
            Me.m_Dev.StopCapture()
            RemoveHandler Me.m_Dev.FrameCaptured, AddressOf Me.FrameCaptured
            Me.m_Dev = Nothing
        End If

        If Me.cmdSources.SelectedItem IsNot Nothing Then
            Me.m_Dev = DirectCast(Me.cmdSources.SelectedItem, MFDevice)
            AddHandler Me.m_Dev.FrameCaptured, AddressOf Me.FrameCaptured
            Me.m_Dev.BeginCapture(DirectCast(Me.cmdFormats.SelectedItem, MFDeviceCaps))
        End If

    End Sub

    Private Sub FrameCaptured(sender As Object, e As MFFrameCapturedEventArgs)
        ' BeginInvoke queues FrameCapturedSync on the UI thread without waiting, since the picture
        ' box may only be touched there.
        Me.BeginInvoke(New Action(Of Object, MFFrameCapturedEventArgs)(AddressOf Me.FrameCapturedSync), sender, e)
    End Sub

    Private Sub FrameCapturedSync(sender As Object, e As MFFrameCapturedEventArgs)
        If Me.m_CaptureFrozen = True Then
            ' The photo stays; frames arriving meanwhile are released at once.
            If e.Image IsNot Nothing Then e.Image.Dispose()
            Return
        End If

        If e.Exception Is Nothing Then
            ' The previous image is disposed before the new frame replaces it, so only one frame
            ' bitmap is held at a time.
            If Me.picCamera.Image IsNot Nothing Then
                Me.picCamera.Image.Dispose()
                Me.picCamera.Image = Nothing
            End If

            Me.picCamera.Image = e.Image
        Else
            MsgBox(e.Exception.ToString())
        End If
    End Sub

    Private Sub cmdTakePhoto_Click(sender As Object, e As EventArgs) Handles cmdTakePhoto.Click
        ' This only stops display updates; the device keeps capturing until OK is pressed or the
        ' handle is destroyed.
        Me.m_CaptureFrozen = True
        Me.cmdTakePhoto.Visible = False
        Me.cmdOK.Visible = True
        Me.cmdCancel.Visible = True

        RaiseEvent PhotoTaken(Me, EventArgs.Empty)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        If Me.m_Dev IsNot Nothing Then Me.m_Dev.StopCapture()

        RaiseEvent OnOk(Me, EventArgs.Empty)

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.m_CaptureFrozen = False
        Me.cmdTakePhoto.Visible = True
        Me.cmdOK.Visible = False
        Me.cmdCancel.Visible = False

    End Sub
End Class
End Namespace
