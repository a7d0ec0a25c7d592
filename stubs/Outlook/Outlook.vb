' Stand-in for the Outlook application (ProgId "Outlook.Application") that hosts ucBugNet: only the
' members FBugView calls late-bound. Its explorer's selection is the mail files (*.eml, *.msg) of a
' folder, given by the environment variable OUTLOOK_MAIL_FOLDER or set through MailFolder.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Outlook
    <ProgId("Outlook.Application")>
    Public Class Application
        Public Shared Property MailFolder As String = Environment.GetEnvironmentVariable("OUTLOOK_MAIL_FOLDER")

        Public Function ActiveExplorer() As Explorer
            Return New Explorer()
        End Function

        Public ReadOnly Property Session As NameSpace_
            Get
                Return New NameSpace_()
            End Get
        End Property
    End Class

    Public Class Explorer
        ''' <summary>The mail items of the mail folder, by file name.</summary>
        Public ReadOnly Property Selection As List(Of MailItem)
            Get
                If String.IsNullOrEmpty(Application.MailFolder) OrElse Not Directory.Exists(Application.MailFolder) Then Return New List(Of MailItem)
                Return Directory.GetFiles(Application.MailFolder).Where(Function(f) f.EndsWith(".eml", StringComparison.OrdinalIgnoreCase) OrElse f.EndsWith(".msg", StringComparison.OrdinalIgnoreCase)) _
                    .OrderBy(Function(f) f).Select(Function(f) New MailItem(f)).ToList()
            End Get
        End Property
    End Class

    ' Outlook's session object (NameSpace is a VB keyword).
    Public Class NameSpace_
        Public Function OpenSharedItem(path As String) As MailItem
            Return New MailItem(path)
        End Function
    End Class

    ''' <summary>A mail file: its subject is read from its "Subject:" header line.</summary>
    Public Class MailItem
        Private ReadOnly m_Path As String

        Public Sub New(path As String)
            m_Path = path
        End Sub

        Public ReadOnly Property Subject As String
            Get
                Dim line = File.ReadLines(m_Path).TakeWhile(Function(l) l <> "").FirstOrDefault(Function(l) l.StartsWith("Subject:", StringComparison.OrdinalIgnoreCase))
                Return If(line Is Nothing, Path.GetFileNameWithoutExtension(m_Path), line.Substring(8).Trim())
            End Get
        End Property

        Public Sub SaveAs(path As String)
            File.Copy(m_Path, path, True)
        End Sub

        ''' <summary>Shows the mail's text in a window.</summary>
        Public Sub Display()
            Dim window As New Form With {.Text = Subject, .Name = "OutlookMailItem", .Size = New Size(600, 400)}
            window.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Both, .Text = File.ReadAllText(m_Path)})
            window.Show()
        End Sub
    End Class
End Namespace
