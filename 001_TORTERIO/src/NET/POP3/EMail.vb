Imports System.Text

Namespace NET.POP3
''' <summary>
''' A text mail for SMTPClient.SendMail. EncodeMail writes SourceCode, the RFC 5322 message
''' (headers, a blank line, the body in base64) without the closing ".".
''' </summary>
Public Class EMail

    ''' <summary>
    ''' Headers are kept as a list of pairs, so the same name can be added twice, and EncodeMail
    ''' writes them in the order added, after the fixed headers.
    ''' </summary>
    Private m_CustomHeaders As New List(Of KeyValuePair(Of String, String))

    ''' <summary>Recipients, separated by ";".</summary>
    Public Property [To] As String = ""
    Public Property From As String = ""
    Public Property Cc As String = ""
    ''' <summary>
    ''' EncodeMail writes no header from this value.
    ''' </summary>
    Public Property Bcc As String = ""
    Public Property Subject As String = ""
    Public Property Body As String = ""
    ''' <summary>
    ''' Only EncodeMail fills this, so it stays stale until EncodeMail runs again after a property
    ''' changes.
    ''' </summary>
    Public Property SourceCode As String = ""

    Public Sub AddCustomHeaderField(ByVal name As String, ByVal value As String)
        m_CustomHeaders.Add(New KeyValuePair(Of String, String)(name, value))
    End Sub

    Public Sub EncodeMail()
        Dim sb As New StringBuilder
        sb.Append("From: ").Append(From).Append(vbCrLf)
        sb.Append("To: ").Append([To].Replace(";", ", ")).Append(vbCrLf)
        If Cc <> "" Then sb.Append("Cc: ").Append(Cc.Replace(";", ", ")).Append(vbCrLf)
        ' The subject becomes a base64 encoded word over its UTF-8 bytes, so non-ASCII text
        ' survives. For example, "Hi" is written as "=?utf-8?B?SGk=?=".
        sb.Append("Subject: =?utf-8?B?").Append(Convert.ToBase64String(Encoding.UTF8.GetBytes(Subject))).Append("?=").Append(vbCrLf)
        ' The current time is written in UTC with a fixed +0000 offset, and the invariant culture
        ' keeps the day and month names in English.
        sb.Append("Date: ").Append(Now.ToUniversalTime.ToString("ddd, dd MMM yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)).Append(" +0000").Append(vbCrLf)
        sb.Append("MIME-Version: 1.0").Append(vbCrLf)
        sb.Append("Content-Type: text/plain; charset=utf-8").Append(vbCrLf)
        sb.Append("Content-Transfer-Encoding: base64").Append(vbCrLf)
        For Each header In m_CustomHeaders
            sb.Append(header.Key).Append(": ").Append(header.Value).Append(vbCrLf)
        Next
        sb.Append(vbCrLf)
        Dim encodedBody As String = Convert.ToBase64String(Encoding.UTF8.GetBytes(Body))
        ' Base64 lines are cut at 76 characters, so a 100-character encoded body becomes lines of
        ' 76 and 24.
        For i As Integer = 0 To encodedBody.Length - 1 Step 76
            sb.Append(encodedBody.Substring(i, Math.Min(76, encodedBody.Length - i))).Append(vbCrLf)
        Next
        ' With an empty body the text ends at the last header.
        SourceCode = sb.ToString.TrimEnd(ControlChars.Cr, ControlChars.Lf)
    End Sub

End Class
End Namespace
