' Property-grid editor that picks a file path in a modal OpenFileDialog. The editor service shows
' a hidden DummyForm. On Load, that form runs the file dialog, stores its result and closes
' itself. After that, EditValue reads the result and returns the chosen FileName on OK, and the
' original value otherwise.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Windows.Forms

Namespace UIEditors
Public Class UIFileBrowse
    Inherits UITypeEditor

#Region "Properties"

    Public Property Filter As String

#End Region

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle

        ' When context is Nothing, the function ends without a Return and yields the enum default,
        ' None.
        If Not context Is Nothing Then
            Return UITypeEditorEditStyle.Modal
        Else

        End If
    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object


        Dim wfes As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
        If Not wfes Is Nothing AndAlso Not context.Instance Is Nothing Then
            ' Using disposes the host form, and its Dispose override disposes the file dialog as
            ' well.
            Using hostForm = New DummyForm
                hostForm.FileDialog.Filter = Filter
                wfes.ShowDialog(hostForm)
                If hostForm.FileDialogResult = Windows.Forms.DialogResult.OK Then
                    Return hostForm.FileDialog.FileName
                End If
            End Using

        End If

        Return value

    End Function

    Private Class DummyForm
        Inherits Form

        Private pResult As DialogResult

        Public Property FileDialog As OpenFileDialog
        Public ReadOnly Property FileDialogResult As DialogResult
            Get
                Return pResult
            End Get
        End Property
        Public Sub New()
            FileDialog = New OpenFileDialog()
            AddHandler Me.Load, AddressOf LoadForm
        End Sub

        ''' <summary>
        ''' The form hides itself before showing the dialog, so the user only sees the file dialog.
        ''' Closing the form afterwards lets wfes.ShowDialog return with pResult already set.
        ''' </summary>
        Public Sub LoadForm(sender As Object, e As EventArgs)
            Me.Visible = False
            pResult = FileDialog.ShowDialog()
            Me.Close()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            ' The dialog is disposed only on the disposing path, not during finalization.
            If disposing Then FileDialog.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Class
End Namespace
