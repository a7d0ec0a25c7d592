Imports System.Text
Imports TORTERIO.Scripting.Irony

Namespace UIIronTextBox
    ''' <summary>
    ''' Eine IronPython-Konsole: die eingegebene Zeile läuft in Scope, ihre Ausgabe oder ihr Fehler
    ''' erscheint darunter, dann folgt eine neue Eingabeaufforderung. Eine Zeile, die mit ":" endet,
    ''' beginnt einen Block; er wird in defBuilder gesammelt und mit der nächsten leeren Zeile ausgeführt.
    ''' </summary>
    Public Class IronTextBoxControl
        Inherits UserControl

        Private WithEvents txtConsole As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Both, .WordWrap = False, .AcceptsReturn = True, .AcceptsTab = True}
        Private ReadOnly m_Host As New ScriptHost(ScriptHost.ScriptLanguage.IronPython)
        Private m_Prompt As String = ">>>"
        ' Where the text typed after the last prompt begins.
        Private m_InputStart As Integer

        ''' <summary>Raised with each entered line before it runs.</summary>
        Public Event CommandEntered As EventCommandEntered

        ''' <summary>The lines of the block being entered; empty outside a block.</summary>
        Public Property defBuilder As New StringBuilder

        Public Sub New()
            Controls.Add(txtConsole)
            WritePrompt()
        End Sub

        Public Property ConsoleTextBackColor As Color
            Get
                Return txtConsole.BackColor
            End Get
            Set(value As Color)
                txtConsole.BackColor = value
            End Set
        End Property

        Public Property ConsoleTextForeColor As Color
            Get
                Return txtConsole.ForeColor
            End Get
            Set(value As Color)
                txtConsole.ForeColor = value
            End Set
        End Property

        Public Property ConsoleTextFont As Font
            Get
                Return txtConsole.Font
            End Get
            Set(value As Font)
                txtConsole.Font = value
            End Set
        End Property

        Public Property Prompt As String
            Get
                Return m_Prompt
            End Get
            Set(value As String)
                m_Prompt = value
                ' Nothing entered yet: the first prompt is shown anew.
                If m_InputStart = txtConsole.TextLength Then
                    txtConsole.Clear()
                    WritePrompt()
                End If
            End Set
        End Property

        ''' <summary>The scope the entered lines run in.</summary>
        Public ReadOnly Property Scope As Microsoft.Scripting.Hosting.ScriptScope
            Get
                Return m_Host.Scope
            End Get
        End Property

        Private Sub WritePrompt()
            txtConsole.AppendText(If(defBuilder.Length > 0, "...", m_Prompt) & " ")
            m_InputStart = txtConsole.TextLength
        End Sub

        Private Sub txtConsole_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConsole.KeyDown
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                Dim line = txtConsole.Text.Substring(m_InputStart)
                txtConsole.AppendText(Environment.NewLine)
                RaiseEvent CommandEntered(Me, New CommandEnteredEventArgs(line))
                Run(line)
                WritePrompt()
            ElseIf (e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Left) AndAlso txtConsole.SelectionStart <= m_InputStart Then
                ' The prompt and what was shown before it stay.
                e.SuppressKeyPress = True
            End If
        End Sub

        Private Sub Run(line As String)
            Dim kind = ScriptHost.SourceKind.InteractiveCode
            If defBuilder.Length > 0 OrElse line.TrimEnd().EndsWith(":") Then
                If line.Trim() <> "" Then
                    defBuilder.AppendLine(line)
                    Return
                End If
                line = defBuilder.ToString()
                defBuilder.Clear()
                kind = ScriptHost.SourceKind.Statements
            End If
            If line.Trim() = "" Then Return

            m_Host.OutputStream.OutputText = ""
            Dim shown As String
            Try
                m_Host.RunScript(line, kind)
                shown = m_Host.OutputStream.OutputText
            Catch ex As Exception
                shown = m_Host.OutputStream.OutputText & m_Host.Engine.GetService(Of Microsoft.Scripting.Hosting.ExceptionOperations)().FormatException(ex)
            End Try
            If shown <> "" Then
                txtConsole.AppendText(shown.Replace(vbCrLf, vbLf).Replace(vbLf, Environment.NewLine))
                If Not shown.EndsWith(vbLf) Then txtConsole.AppendText(Environment.NewLine)
            End If
        End Sub
    End Class
End Namespace
