' When the form loads, every assembly loaded in the current AppDomain is handed to the script
' runtime behind the embedded console. This lets scripts use their types. Any failure, whether for
' one assembly or overall, is silently ignored.
Imports System.Windows.Forms

Namespace UIIronTextBox
Public Class FIpyIW

    Public ReadOnly Property IpyConsole() As IronTextBoxControl
        Get
            Return IronTextBoxControl1
        End Get
    End Property

    Private Sub FIpyIW_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Only assemblies already loaded at this moment are registered; any loaded later are
            ' not.
            Dim assemblies As Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each loadedAssembly As Reflection.Assembly In assemblies
                ' An assembly the runtime refuses is skipped; the others are still loaded.
                Try
                    Me.IpyConsole.Scope.Engine.Runtime.LoadAssembly(loadedAssembly)
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
