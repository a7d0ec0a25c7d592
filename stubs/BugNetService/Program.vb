' Stand-in for the BugNet SOAP web service that BugNetDLL's DbLayer talks to, which cannot be had
' here. It serves SOAP 1.1 document/literal wrapped over HTTP on 127.0.0.1, answers each request in
' its own namespace, and works on its own data: BugNetData.xml is loaded into memory at start, and
' every change stays in memory (the file is never written).
' Start: mono BugNetService.exe [port] [data file]   (port 8080 by default, as BugNetDLL's setting)
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Xml
Imports System.Xml.Linq
Imports System.Xml.Serialization

''' <summary>
''' Serves SOAP calls by reflection: Run takes one HTTP request at a time, and Answer reads the
''' first element under the envelope's Body, looks up a public instance method of Operations with
''' that element's local name, builds each argument from the child element named like the parameter,
''' and invokes the method while holding a lock on the Operations object. The result goes back as a
''' Response element holding a Result element, both in the request's namespace. An unknown
''' operation, or an exception raised while answering, becomes a SOAP fault with HTTP status 500,
''' coded soap:Server for failures inside the operation and soap:Client otherwise.
''' </summary>
Public Class Program
    Private Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Private ReadOnly m_Listener As New HttpListener
    Private ReadOnly m_Operations As Operations

    Public Shared Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8080)
        Dim dataFile As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BugNetData.xml"))
        Dim server As New Program(port, dataFile)
        Console.WriteLine("BugNet service replacement on http://127.0.0.1:" & port & "/ (data: " & dataFile & ")")
        server.Run()
    End Sub

    Public Sub New(port As Integer, dataFile As String)
        m_Operations = New Operations(dataFile)
        m_Listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        m_Listener.Prefixes.Add("http://localhost:" & port & "/")
        m_Listener.Start()
    End Sub

    ''' <summary>Answers requests one after the other.</summary>
    Public Sub Run()
        While m_Listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = m_Listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Try
                Answer(context)
            Catch ex As Exception
                Console.Error.WriteLine(ex)
            End Try
        End While
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim status As Integer = 200
        Dim body As Byte()
        Try
            Dim request = XDocument.Load(context.Request.InputStream)
            Dim call_ = request.Root.Elements().First(Function(e) e.Name.LocalName = "Body").Elements().First()
            Dim method = GetType(Operations).GetMethod(call_.Name.LocalName, BindingFlags.Public Or BindingFlags.Instance)
            If method Is Nothing Then
                body = Fault("soap:Client", "Unbekannte Operation: " & call_.Name.LocalName)
                status = 500
            Else
                Dim args = method.GetParameters().Select(Function(p) ReadArgument(call_, p)).ToArray()
                Dim result As Object
                SyncLock m_Operations
                    result = method.Invoke(m_Operations, args)
                End SyncLock
                body = Response(call_.Name, method.ReturnType, result)
            End If
        Catch ex As TargetInvocationException
            body = Fault("soap:Server", ex.InnerException.Message)
            status = 500
        Catch ex As Exception
            body = Fault("soap:Client", ex.Message)
            status = 500
        End Try
        context.Response.StatusCode = status
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = body.Length
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub

    ''' <summary>A parameter is the request element's child of the same name; a missing one is Nothing.</summary>
    Private Shared Function ReadArgument(call_ As XElement, parameter As ParameterInfo) As Object
        Dim element = call_.Elements().FirstOrDefault(Function(e) e.Name.LocalName = parameter.Name)
        Dim type = parameter.ParameterType
        If element Is Nothing OrElse element.Attributes().Any(Function(a) a.Name.LocalName = "nil" AndAlso a.Value = "true") Then
            Return If(type.IsValueType, Activator.CreateInstance(type), Nothing)
        End If
        Dim text = element.Value
        If type Is GetType(Integer) Then Return XmlConvert.ToInt32(text)
        If type Is GetType(Boolean) Then Return XmlConvert.ToBoolean(text)
        If type Is GetType(Date) Then Return XmlConvert.ToDateTime(text, XmlDateTimeSerializationMode.RoundtripKind)
        If type Is GetType(Byte()) Then Return Convert.FromBase64String(text)
        Return text
    End Function

    Private Shared Function Envelope(write As Action(Of XmlWriter)) As Byte()
        Using stream As New MemoryStream
            Using writer = XmlWriter.Create(stream, New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False)})
                writer.WriteStartElement("soap", "Envelope", SoapNs)
                writer.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
                writer.WriteAttributeString("xmlns", "xsd", Nothing, "http://www.w3.org/2001/XMLSchema")
                writer.WriteStartElement("soap", "Body", SoapNs)
                write(writer)
                writer.WriteEndElement()
                writer.WriteEndElement()
            End Using
            Return stream.ToArray()
        End Using
    End Function

    ''' <summary>&lt;OpResponse&gt;&lt;OpResult&gt; in the request's namespace.</summary>
    Private Shared Function Response(name As XName, returnType As Type, result As Object) As Byte()
        Return Envelope(Sub(writer)
                            writer.WriteStartElement(name.LocalName & "Response", name.NamespaceName)
                            If result IsNot Nothing Then
                                writer.WriteStartElement(name.LocalName & "Result", name.NamespaceName)
                                If TypeOf result Is DataTable Then
                                    CType(result, IXmlSerializable).WriteXml(writer)
                                ElseIf TypeOf result Is Boolean Then
                                    ' An operation declared As Object says the type of its value.
                                    If returnType Is GetType(Object) Then writer.WriteAttributeString("xsi", "type", "http://www.w3.org/2001/XMLSchema-instance", "xsd:boolean")
                                    writer.WriteString(XmlConvert.ToString(CBool(result)))
                                Else
                                    writer.WriteString(CStr(result))
                                End If
                                writer.WriteEndElement()
                            End If
                            writer.WriteEndElement()
                        End Sub)
    End Function

    Private Shared Function Fault(code As String, message As String) As Byte()
        Return Envelope(Sub(writer)
                            writer.WriteStartElement("soap", "Fault", SoapNs)
                            writer.WriteElementString("faultcode", code)
                            writer.WriteElementString("faultstring", message)
                            writer.WriteEndElement()
                        End Sub)
    End Function
End Class
