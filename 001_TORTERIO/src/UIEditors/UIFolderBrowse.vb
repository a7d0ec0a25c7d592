' Property-grid editor that picks a folder in a modal FolderBrowserDialog. The editor service
' shows a hidden DummyForm. In its Load handler, that form runs the folder dialog, keeps the
' result and closes. EditValue returns SelectedPath when the result is OK and the incoming value
' otherwise.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Windows.Forms

Namespace UIEditors
Public Class UIFolderBrowse
    Inherits UITypeEditor


#Region "Properties"

    Public Property Filter As String

#End Region

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle

        ' With no context, no Return runs and the enum default, None, comes back.
        If Not context Is Nothing Then
            Return UITypeEditorEditStyle.Modal
        Else

        End If
    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object


        Dim wfes As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
        If Not wfes Is Nothing AndAlso Not context.Instance Is Nothing Then
            Dim hostForm = New DummyForm
            wfes.ShowDialog(hostForm)
            If hostForm.FileDialogResult = Windows.Forms.DialogResult.OK Then

                ' FileDialogResult here holds the folder dialog's result, set in LoadForm.
                Return hostForm.FolderDialog.SelectedPath

            End If

        End If

        Return value

    End Function

    Private Class DummyForm
        Inherits Form

        Private pResult As DialogResult

        Public Property FolderDialog As FolderBrowserDialog
        Public ReadOnly Property FileDialogResult As DialogResult
            Get
                Return pResult
            End Get
        End Property
        Public Sub New()
            FolderDialog = New FolderBrowserDialog()
            AddHandler Me.Load, AddressOf LoadForm
        End Sub

        ''' <summary>
        ''' Hiding the form first keeps only the folder dialog visible. Closing it ends the modal
        ''' wfes.ShowDialog call in EditValue.
        ''' </summary>
        Public Sub LoadForm(sender As Object, e As EventArgs)
            Me.Visible = False
            pResult = FolderDialog.ShowDialog()
            Me.Close()
        End Sub
    End Class

End Class
End Namespace
