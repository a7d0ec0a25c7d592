Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Namespace NET.POP3
''' <summary>
''' Drives an SMTP session over one TCP socket: set a server, call Connect, optionally AuthLogin,
''' then SendMail for each message and finally Quit. Every exchange goes through SendCommand, which
''' writes one line and reads one reply.
''' </summary>
Public Class SMTPClient

    ''' <summary>
    ''' Connect replaces this socket whenever it is not connected, using the resolved server's
    ''' address family.
    ''' </summary>
    Protected sockSMTP As Socket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
    Protected m_Port As Short = 25
    Protected m_Remote As IPEndPoint
    Protected m_User As String
    Protected m_Pass As String
    ''' <summary>
    ''' When True, SendCommand sleeps one second after each send so a slow server has time to
    ''' deliver its reply before the single Receive call.
    ''' </summary>
    Protected m_WaitBeforeReceive As Boolean

    Public Property RemoteServerAddress As String
        Get
            Return m_Remote.Address.ToString
        End Get
        Set(value As String)
            Try
                ' Only the first address DNS returns is used. The endpoint takes the current
                ' m_Port, so the port can be set before or after the address.
                m_Remote = New IPEndPoint(Dns.GetHostEntry(value).AddressList(0), m_Port)
            Catch ex As Exception
                Throw New Exception("Invalid server address" & vbNewLine & ex.Message)
            End Try
        End Set
    End Property

    Public Property RemoteServerPort As Short
        Get
            Return m_Port
        End Get
        Set(value As Short)
            m_Port = value
            ' Before any server is set there is no endpoint, so only m_Port is kept and the
            ' address setter picks it up later.
            If Not m_Remote Is Nothing Then
                m_Remote.Port = m_Port
            End If
        End Set
    End Property

    Public Property UserName As String
        Get
            Return m_User
        End Get
        Set(value As String)
            m_User = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return m_Pass
        End Get
        Set(value As String)
            m_Pass = value
        End Set
    End Property

    Public Property IncreaseNetworkCompatible As Boolean
        Get
            Return m_WaitBeforeReceive
        End Get
        Set(value As Boolean)
            m_WaitBeforeReceive = value
        End Set
    End Property

    Public ReadOnly Property Statue As ConnectionState
        Get
            If sockSMTP.Connected Then
                Return ConnectionState.Open
            Else
                Return ConnectionState.Closed
            End If
        End Get
    End Property

    Public Sub New()

    End Sub

    Public Sub New(UserName As String, Password As String)
        m_User = UserName
        m_Pass = Password
    End Sub

    ''' <summary>
    ''' A resolution failure is rethrown with the DNS error text. m_Port changes only once the
    ''' endpoint was built.
    ''' </summary>
    Public Sub New(RemoteServer As String, UserName As String, Password As String, Optional RemoteServerPort As Short = 25)
        Try
            m_Remote = New IPEndPoint(Dns.GetHostEntry(RemoteServer).AddressList(0), RemoteServerPort)
            m_Port = RemoteServerPort
        Catch ex As Exception
            Throw New Exception("Invalid server address" & vbNewLine & ex.Message)
        End Try
        m_User = UserName
        m_Pass = Password
    End Sub

    ''' <summary>
    ''' RSET abandons the current transaction; SendMail and AuthLogin send it before failing so the
    ''' session can carry another message.
    ''' </summary>
    Public Sub Reset()
        SendCommand("RSET")
    End Sub

    ''' <summary>
    ''' Runs MAIL FROM, one RCPT TO per To, Cc and Bcc entry, then DATA and the encoded message.
    ''' Returns 1 when the server accepts the body and 0 when it rejects it; sender, recipient and
    ''' DATA refusals throw instead.
    ''' </summary>
    Public Function SendMail(MailToSend As EMail) As Short
        ' Addresses are separated by semicolons, so "a@x;b@y" gives two RCPT TO commands; To is
        ' split even when empty, unlike Cc and Bcc.
        Dim MailToCol() As String = MailToSend.To.Split(New Char() {";"})
        Dim MailCcCol() As String
        Dim MailBccCol() As String
        Dim IntCounter As Int32
        Dim MailResponse As String = ""

        ' A CR or LF inside an address would end the command line early and start a second
        ' command, so such addresses are rejected before anything is sent.
        If ContainsLineBreak(MailToSend.From) Then
            Throw New Exception("Invalid MailFrom address")
        End If

        Dim ReceivedBytes As Byte() = SendCommand("MAIL FROM:" & MailToSend.From)

        If Not CorrectedResponse(ReceivedBytes, MailResponse) Then
            Reset()
            Throw New Exception("Invalid MailFrom address")
        End If

        For IntCounter = 0 To MailToCol.Length - 1
            If ContainsLineBreak(MailToCol(IntCounter)) Then
                Reset()
                Throw New Exception("Invalid MailTo address or MailTo address not allowed")
            End If
            ReceivedBytes = SendCommand("RCPT TO:" & MailToCol(IntCounter))
            MailResponse = ""
            If Not CorrectedResponse(ReceivedBytes, MailResponse) Then
                Reset()
                Throw New Exception("Invalid MailTo address or MailTo address not allowed")
            End If
        Next

        ' Cc recipients are registered with the same RCPT TO command as To recipients.
        If MailToSend.Cc <> "" Then
            MailCcCol = MailToSend.Cc.Split(New Char() {";"})
            For IntCounter = 0 To MailCcCol.Length - 1
                If ContainsLineBreak(MailCcCol(IntCounter)) Then
                    Reset()
                    Throw New Exception("Invalid MailCc address")
                End If
                ReceivedBytes = SendCommand("RCPT TO:" & MailCcCol(IntCounter))
                MailResponse = ""
                If Not CorrectedResponse(ReceivedBytes, MailResponse) Then
                    Reset()
                    Throw New Exception("Invalid MailCc address")
                End If
            Next
        End If

        ' Bcc recipients are likewise registered with RCPT TO.
        If MailToSend.Bcc <> "" Then
            MailBccCol = MailToSend.Bcc.Split(New Char() {";"})
            For IntCounter = 0 To MailBccCol.Length - 1
                If ContainsLineBreak(MailBccCol(IntCounter)) Then
                    Reset()
                    Throw New Exception("Invalid MailBcc address")
                End If
                ReceivedBytes = SendCommand("RCPT TO:" & MailBccCol(IntCounter))
                MailResponse = ""
                If Not CorrectedResponse(ReceivedBytes, MailResponse) Then
                    Reset()
                    Throw New Exception("Invalid MailBcc address")
                End If
            Next
        End If

        ReceivedBytes = SendCommand("DATA")
        MailResponse = ""

        If CorrectedResponse(ReceivedBytes, MailResponse) Then
            ' A header naming this client library is added to the mail before it is encoded and
            ' sent.
            MailToSend.AddCustomHeaderField("SMTP-Client", ProductInformation)
            MailToSend.EncodeMail()
            ' A line holding a single dot ends the DATA section, so the message and its terminator
            ' go out as one command; SendCommand appends the final line break.
            ReceivedBytes = SendCommand(MailToSend.SourceCode & vbNewLine & ".")
            MailResponse = ""
            If CorrectedResponse(ReceivedBytes, MailResponse) Then
                Return 1
            Else
                Reset()
                Return 0
            End If
        Else
            Reset()
            Throw New Exception("Server refuse data")
        End If
    End Function

    ''' <summary>
    ''' The socket is closed only when the server acknowledges QUIT; otherwise it stays open and
    ''' CloseForcedly can release it.
    ''' </summary>
    Public Function Quit() As Boolean
        Dim ReceivedBytes As Byte() = SendCommand("QUIT")
        Dim MailResponse As String = ""
        If CorrectedResponse(ReceivedBytes, MailResponse) Then
            sockSMTP.Close()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Replies to EHLO and AUTH LOGIN are not checked; only the replies to the base64 user name and
    ''' to the password decide the result. A user name "ab" is sent as "YWI=". Nothing is sent when
    ''' the socket is not connected.
    ''' </summary>
    Public Function AuthLogin() As Boolean
        If sockSMTP.Connected Then
            Dim ReceivedBytes As Byte()
            Dim MailResponse As String
            SendCommand("EHLO " & RemoteServerAddress)
            SendCommand("AUTH LOGIN")
            ReceivedBytes = SendCommand(Convert.ToBase64String(Encoding.ASCII.GetBytes(UserName)))

            MailResponse = ""

            If CorrectedResponse(ReceivedBytes, MailResponse) Then
                ReceivedBytes = SendCommand(Convert.ToBase64String(Encoding.ASCII.GetBytes(Password)))
                MailResponse = ""
                If CorrectedResponse(ReceivedBytes, MailResponse) Then
                    Return True
                Else
                    Reset()
                    Return False
                End If
            Else
                Reset()
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Stores the credentials in the properties, so later parameterless AuthLogin calls reuse them.
    ''' </summary>
    Public Function AuthLogin(UserName As String, Password As String) As Boolean
        Me.UserName = UserName
        Me.Password = Password
        Return AuthLogin()
    End Function

    Public Sub CloseForcedly()
        sockSMTP.Close()
    End Sub

    ''' <summary>
    ''' Sends the command plus CRLF and does one Receive, returning whatever has arrived by then.
    ''' The returned array is the shared bufferReceive, so the next command overwrites it.
    ''' </summary>
    Private Function SendCommand(Command As String) As Byte()
        '发送命令
        Try
            bufferSend = Encoding.ASCII.GetBytes(Command & vbNewLine)
            sockSMTP.Send(bufferSend) '将命令发给服务器
            If m_WaitBeforeReceive Then Threading.Thread.Sleep(1000) '等待服务器应答
            ' Clearing first keeps bytes from a longer earlier reply out of this one; unused bytes
            ' stay zero.
            Array.Clear(bufferReceive, 0, BufferLength) '清空缓冲区
            '接收服务器应答
            sockSMTP.Receive(bufferReceive)
            Return bufferReceive
        Catch ex As Exception
            Throw New Exception("Error In Sending Command To Server:" & vbNewLine & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Used for the sender and every recipient; Nothing counts as having no line break.
    ''' </summary>
    Private Shared Function ContainsLineBreak(Value As String) As Boolean
        Return Value IsNot Nothing AndAlso Value.IndexOfAny(New Char() {ControlChars.Cr, ControlChars.Lf}) >= 0
    End Function

    ''' <summary>
    ''' Judges a reply by its first character, compared numerically: SMTP codes starting 1, 2 or 3
    ''' are positive or intermediate, and 4 or 5 are failures. For "250 OK" the "2" matches the
    ''' first case. Message receives the whole decoded buffer, trailing zero bytes included.
    ''' </summary>
    Private Function CorrectedResponse(ReceivedBytes As Byte(), Optional ByRef Message As String = "") As Boolean
        Dim ResponseString As String = Encoding.ASCII.GetString(ReceivedBytes)
        Message = ResponseString
        Select Case ResponseString.Substring(0, 1)
            Case 1, 2, 3
                Return True
            Case 4, 5
                Return False
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Returns True at once if already connected; otherwise it builds a fresh socket, connects,
    ''' reads the greeting and sends HELO. m_Remote must be set first, through the constructor or
    ''' RemoteServerAddress. Any failure closes the socket and rethrows with the cause.
    ''' </summary>
    Public Function Connect() As Boolean
        Try
            If sockSMTP.Connected Then
                Return True
            Else
                ' A socket that was closed can't connect again, and the address family is the
                ' server's (IPv4 or IPv6).
                sockSMTP = New Socket(m_Remote.AddressFamily, SocketType.Stream, ProtocolType.Tcp)
                sockSMTP.Connect(m_Remote)
                If sockSMTP.Connected Then
                    ' The greeting is read and discarded so it is not mistaken for the reply to
                    ' HELO.
                    sockSMTP.Receive(bufferReceive)
                    ' The HELO reply is not checked.
                    SendCommand("HELO " & RemoteServerAddress)
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            sockSMTP.Close()
            Throw New Exception("Failed to Connect Host:" & vbNewLine & ex.Message)
        End Try
    End Function

    Protected Const BufferLength As Short = 1024

    Protected Const ProductInformation As String =
        "QMailClient.SMTPClient Library 0.9.3"

    ''' <summary>
    ''' VB array bounds make this buffer BufferLength + 1 bytes, 1025, and every reply is read into
    ''' it.
    ''' </summary>
    Private bufferReceive(BufferLength) As Byte
    Private bufferSend() As Byte

End Class
End Namespace
