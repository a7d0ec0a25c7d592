Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.Serialization.Formatters.Binary
Imports TORTERIO
Imports TORTERIO.Crypto
Imports TORTERIO.TORTERIOCollections
Imports TORTERIO.TORTERIOGeometrics
Imports TORTERIO.Utilites
Imports TORTERIO.XMLTools
Imports TORTERIO.Scripting.Irony

''' <summary>
''' Tests for the library's smaller helpers: XML, parsers, session and property stores, collections,
''' geometry, colours, QR codes, SMTP, logging, utilities, paths, files and scripting.
''' </summary>
Public Class HelperTests

    Private Shared Function NewTempFolder() As String
        Dim dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    <Fact>
    Public Sub XmlHelpersReadElementsValuesAndDataSet()
        ' Two children with the same name are kept as separate elements, so the count is 2.
        Dim root = XmlHelpers.GetElements("<Kunde Name=""Anna""><Adresse Ort=""Bonn"" /><Adresse Ort=""Ulm"" /></Kunde>")
        Assert.Equal("Kunde", root.Name)
        Assert.Equal(2, root.ChildElements.Count)
        Assert.Equal("Adresse", root.ChildElements.Item(1).Name)
        ' A declaration naming utf-16 encoding and a non-ASCII attribute must not stop the string
        ' from parsing to its root element.
        Assert.Equal("Kunde", XmlHelpers.GetElements("<?xml version=""1.0"" encoding=""utf-16""?><Kunde Name=""Jürgen"" />").Name)
        ' The XPath index is 1-based, so '[2]' selects the second Adresse. The match comes back
        ' wrapped in a root element.
        Assert.Equal("<root><Adresse Ort=""Ulm"" /></root>", XmlHelpers.GetElementString("/Kunde/Adresse[2]", "<Kunde><Adresse Ort=""Bonn"" /><Adresse Ort=""Ulm"" /></Kunde>"))
        ' Attributes of the repeated elements become columns of one table, with one row for each
        ' element.
        Dim ds = XmlHelpers.ToDataSet("<Liste><Zeile Wert=""1"" Name=""a"" /><Zeile Wert=""2"" Name=""b"" /></Liste>")
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal("b", ds.Tables(0).Rows(1)("Name"))
    End Sub

    <Fact>
    Public Sub ParsersAcceptNumbersAndEmptyOnlyWhenAllowed()
        ' Parse returns whether the text is valid. The default parser accepts empty text; the one
        ' built with False as its second argument does not.
        Assert.True(New Parsers.IntParser().Parse("42"))
        ' A decimal point makes the text invalid for the integer parser.
        Assert.False(New Parsers.IntParser().Parse("4.2"))
        Assert.True(New Parsers.IntParser().Parse(""))
        Assert.False(New Parsers.IntParser("Fehler", False).Parse(""))
        ' The number is formatted with the current culture, so the parser sees the decimal
        ' separator it expects.
        Assert.True(New Parsers.DoubleParser().Parse(1.5.ToString()))
        Assert.False(New Parsers.DoubleParser().Parse("abc"))
    End Sub

    <Fact>
    Public Sub SessionServiceStoresValuesAndReportsChanges()
        ' The service is initialised before any Set or Get.
        SessionService.InitializeService()
        Dim seen As New List(Of SessionValueChangedEventArgs)
        Dim handler As SessionValueChangedEventHandler = Sub(s, e) seen.Add(e)
        AddHandler SessionService.SessionValueChanged, handler
        Try
            ' The three-argument form names a sender, which the event passes on as Sender. The
            ' second Set replaces the value and reports the old value, 1.
            SessionService.Set("Fenster", "Benutzer", 1)
            SessionService.Set("Benutzer", 2)
            Assert.Equal(2, SessionService.Get("Benutzer"))
            ' Get with a default stores that default: the later Get without one also returns 'x'.
            ' Yet no event is counted for it, because the three events are the two Sets and the
            ' Remove.
            Assert.Equal("x", SessionService.Get("Neu", "x"))
            Assert.Equal("x", SessionService.Get("Neu"))
            SessionService.Remove("Benutzer")
            Assert.Null(SessionService.Get("Benutzer"))
            Assert.Equal(3, seen.Count)
            Assert.Equal("Fenster", seen(0).Sender)
            Assert.Equal(1, seen(1).OldValue)
            ' Remove reports the removed value, 2, as OldValue.
            Assert.Equal(2, seen(2).OldValue)
        Finally
            RemoveHandler SessionService.SessionValueChanged, handler
        End Try
    End Sub

    <Fact>
    Public Sub PropertyServiceGivesStoredValueOrDefault()
        Dim changes As New List(Of TORTERIO.PropertyChangedEventArgs)
        AddHandler PropertyService.Properties.PropertyChanged, Sub(s, e) changes.Add(e)
        ' The key is unset at first, so the default True comes back.
        Assert.True(PropertyService.Get(Of Boolean)("Test.AutoSave", True))
        PropertyService.Properties.Set("Test.AutoSave", False)
        Assert.False(PropertyService.Get(Of Boolean)("Test.AutoSave", True))
        ' A value that is not a Boolean makes Get fall back to the default rather than throw.
        PropertyService.Properties.Set("Test.AutoSave", "kein Wahrheitswert")
        Assert.True(PropertyService.Get(Of Boolean)("Test.AutoSave", True))
        ' The second change, to the text, reports the earlier False as its old value.
        Assert.Equal(False, changes(1).OldValue)
    End Sub

    <Fact>
    Public Sub CollectionsAddLookUpChangeKeyAndSurviveBinaryRoundTrip()
        ' Enumeration keeps the order of insertion, which the pairs list checks.
        Dim dict As New TORTERIOStringDictonary
        dict.Add("a", "1")
        ' Assigning through the indexer adds a key that is missing.
        dict("b") = "2"
        Assert.True(dict.ContainsKey("b"))
        Dim pairs As New List(Of String)
        For Each pair As KeyValuePair(Of String, String) In dict
            pairs.Add(pair.Key & "=" & pair.Value)
        Next
        Assert.Equal({"a=1", "b=2"}, pairs)
        Dim copied(2) As KeyValuePair(Of String, String)
        ' CopyTo starts at index 1, so slot 0 stays empty and 'b' lands in slot 2.
        dict.CopyTo(copied, 1)
        Assert.Equal("b", copied(2).Key)
        ' One BinaryFormatter is reused for all three round trips. The Binder set later affects
        ' only the last one.
        Dim formatter As New BinaryFormatter
        Using ms As New MemoryStream
            formatter.Serialize(ms, dict)
            ms.Position = 0
            Dim back = DirectCast(formatter.Deserialize(ms), TORTERIOStringDictonary)
            Assert.Equal("2", back("b"))
            Assert.Equal(2, back.Count)
        End Using

        Dim list As New TORTERIOHashArrayList
        list.Add("eins", "k1")
        list.Add("zwei", "k2")
        ' ChangeKey keeps both the value and its position: integer index 1 still returns the first
        ' entry added, 'eins'.
        list.ChangeKey("k1", "neu")
        Assert.Equal("eins", list("neu"))
        Assert.Equal("eins", list(1))
        Assert.False(list.ContainsKey("k1"))

        Dim nvc As New Specialized.NameValueCollection From {{"x", "10"}, {"y", "20"}}
        ' Built from a NameValueCollection and turned back into one with ToNameValueCollection
        ' after the round trip.
        Dim fast As New FastSerializeableNameValueCollection(nvc)
        Using ms As New MemoryStream
            formatter.Serialize(ms, fast)
            ms.Position = 0
            Dim back = DirectCast(formatter.Deserialize(ms), FastSerializeableNameValueCollection)
            Assert.Equal("20", back.ToNameValueCollection()("y"))
        End Using

        ' A stored NameValueCollection read back as TORTERIONameValueCollection keeps every value.
        nvc.Add("x", "11")
        ' A key with a Nothing value must still appear in AllKeys.
        nvc.Add("leer", Nothing)
        Using ms As New MemoryStream
            formatter.Serialize(ms, nvc)
            ms.Position = 0
            ' The binder maps only the NameValueCollection type name to
            ' TORTERIONameValueCollection. Returning Nothing for every other type lets the
            ' formatter resolve those types as usual.
            formatter.Binder = New NameValueBinder
            Dim back = DirectCast(formatter.Deserialize(ms), TORTERIONameValueCollection)
            ' Two Adds under 'x' keep both values, in the order they were added.
            Assert.Equal({"10", "11"}, back.GetValues("x"))
            Assert.Equal({"x", "y", "leer"}, back.AllKeys)
        End Using
    End Sub

    Private Class NameValueBinder
        Inherits Runtime.Serialization.SerializationBinder
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            Return If(typeName = GetType(Specialized.NameValueCollection).FullName, GetType(TORTERIONameValueCollection), Nothing)
        End Function
    End Class

    <Fact>
    Public Sub GeometryEdgesAndCorners()
        ' The constructor order is left, bottom, right, top, as the asserts read it: Bottom 4 lies
        ' below Top 20.
        Dim rect As New TORTERIORectangle(2, 4, 10, 20)
        Assert.Equal(2, rect.Left)
        Assert.Equal(10, rect.Right)
        Assert.Equal(4, rect.Bottom)
        Assert.Equal(20, rect.Top)
        ' Width is Right minus Left: 10 - 2 = 8.
        Assert.Equal(8, rect.Width)
        Dim corners = rect.ToPointArray()
        Assert.Equal(4, corners.Length)
        Assert.Contains(corners, Function(p) p.X = 10 AndAlso p.Y = 20)
        ' Equality compares coordinates, not references.
        Assert.True(New TORTERIOPoint(1, 2) = New TORTERIOPoint(1, 2))
        Dim vector As New TORTERIOVector With {.X = 1, .Y = 2, .Z = 3}
        vector.Add(New TORTERIOVector With {.X = 10, .Y = 20, .Z = 30})
        vector.Subtract(New TORTERIOVector With {.X = 1, .Y = 1, .Z = 1})
        vector.Multiply(New TORTERIOVector With {.X = 2, .Y = 3, .Z = -1})
        ' Worked: (1,2,3) + (10,20,30) = (11,22,33); minus 1 in each component gives (10,21,32);
        ' multiplied component-wise by (2,3,-1) this gives (20,63,-32).
        Assert.Equal({20.0, 63.0, -32.0}, {vector.X, vector.Y, vector.Z})
    End Sub

    <Fact>
    Public Sub ColorsRunFromStartToEndColour()
        ' Hue is in degrees, saturation and brightness in percent: hue 0 is red and 240 is blue.
        Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), TORTERIOColor.HSBtoRGB(0, 100, 100).ToArgb())
        Assert.Equal(Color.FromArgb(0, 0, 255).ToArgb(), TORTERIOColor.HSBtoRGB(240, 100, 100).ToArgb())
        ' 121 colours run from green at the start through yellow at index 60 to red at the end.
        ' This matches one step per hue degree, from 120 down to 0.
        Dim colors = TORTERIOColor.GetColorArray(0, 10)
        Assert.Equal(121, colors.Count)
        Assert.Equal(Color.FromArgb(0, 255, 0).ToArgb(), colors.First().ToArgb())
        Assert.Equal(Color.FromArgb(255, 255, 0).ToArgb(), colors(60).ToArgb())
        Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), colors.Last().ToArgb())
        ' Between the minimum 0 and the maximum 10, low values lean green and high values lean
        ' red.
        Dim cold = TORTERIOColor.GetHeatColor(0, 0, 10), hot = TORTERIOColor.GetHeatColor(10, 0, 10)
        Assert.True(cold.G > cold.R AndAlso hot.R > hot.G)
        ' Grey has no hue and no saturation; its brightness, 128/255, is about 50.2 percent,
        ' floored to 50.
        Assert.Equal({0, 0, 50}, TORTERIOColor.RGBToHSB(Color.FromArgb(128, 128, 128)).Select(Function(v) CInt(Math.Floor(v))).ToArray())
        ' Worked: the maximum is 100 and the minimum 20, so saturation is (100-20)/100 = 80
        ' percent and brightness is 100/255, about 39.2, floored to 39. Red is the largest
        ' component, so hue is 0.
        Assert.Equal({0, 80, 39}, TORTERIOColor.RGBToHSB(Color.FromArgb(100, 20, 20)).Select(Function(v) CInt(Math.Floor(v))).ToArray())
        Dim three = {Color.Green, Color.Yellow, Color.Red}.ToList()
        ' A distance at the minimum 100 gives the first colour, 150 halfway gives the middle one,
        ' and 200 at the maximum gives the last.
        Assert.Equal(Color.Green, TORTERIOColor.GetColorFromDistance(100, 100, 200, three))
        Assert.Equal(Color.Yellow, TORTERIOColor.GetColorFromDistance(150, 100, 200, three))
        Assert.Equal(Color.Red, TORTERIOColor.GetColorFromDistance(200, 100, 200, three))
    End Sub

    <Fact>
    Public Sub QRCodeImageDecodesBackToText()
        For Each border In {QRCode.QRCode.BorderSize.Zero, QRCode.QRCode.BorderSize.Two, QRCode.QRCode.BorderSize.Four}
            Dim image = DirectCast(QRCode.QRCode.GetQRCode("TORTERIO-4711", -1, border), Bitmap)
            ' A 20-pixel white frame gives the reader a quiet zone even for BorderSize.Zero, which
            ' has none of its own.
            Dim framed As New Bitmap(image.Width + 40, image.Height + 40)
            Using g = Graphics.FromImage(framed)
                g.Clear(Color.White)
                g.DrawImage(image, 20, 20, image.Width, image.Height)
            End Using
            Dim result = New ZXing.BarcodeReader().Decode(framed)
            Assert.Equal("TORTERIO-4711", result.Text)
            ' Takes 5 pixels per module and the border enum's value as its width in modules. Each
            ' QR version is 17 + 4 × version modules wide; version 1, for example, is 21, hence
            ' the Mod 4 check.
            Dim modules = image.Width \ 5 - 2 * CInt(border)
            Assert.Equal(0, (modules - 17) Mod 4)
        Next
    End Sub

    <Fact>
    Public Sub SmtpClientDeliversToServerOnGivenPort()
        ' SMTPClient keeps the port in a Short: take a free one below 32768. The server answers on IPv6.
        Dim listener As TcpListener = Nothing, port As Integer
        ' Tries up to 501 ports and keeps the first whose listener starts; a SocketException means
        ' that port is taken.
        For port = 25025 To 25525
            Try
                listener = New TcpListener(IPAddress.IPv6Loopback, port)
                listener.Start()
                Exit For
            Catch ex As SocketException
            End Try
        Next
        Dim received As New Text.StringBuilder
        ' A minimal SMTP server on a pool thread. It sends 220 on connect, 354 after DATA, 250
        ' after the '.' line that ends the message, 221 after QUIT and 250 after anything else,
        ' and it records each line it receives.
        Dim server = Threading.Tasks.Task.Run(
            Sub()
                Using client = listener.AcceptTcpClient(), stream = client.GetStream(),
                      reader As New StreamReader(stream), writer As New StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    writer.WriteLine("220 bereit")
                    Dim inData = False
                    Do
                        Dim line = reader.ReadLine()
                        ' Nothing means the client closed the connection.
                        If line Is Nothing Then Exit Do
                        received.AppendLine(line)
                        If inData Then
                            If line = "." Then inData = False : writer.WriteLine("250 angenommen")
                        ElseIf line = "DATA" Then
                            inData = True : writer.WriteLine("354 weiter")
                        ElseIf line = "QUIT" Then
                            writer.WriteLine("221 tschuess") : Exit Do
                        Else
                            writer.WriteLine("250 ok")
                        End If
                    Loop
                End Using
            End Sub)
        Dim smtp As New NET.POP3.SMTPClient("::1", "", "", CShort(port))
        Assert.True(smtp.Connect())
        Dim mail As New NET.POP3.EMail With {.From = "anna@example.org", .To = "bert@example.org;carl@example.org", .Subject = "Hallo", .Body = "Der Text der Nachricht"}
        ' The result must be 1 for this one mail, which has two recipients separated by ';'.
        Assert.Equal(1, smtp.SendMail(mail))
        Assert.True(smtp.Quit())
        ' The server may still be reading after QUIT, so the test waits up to 5 seconds before
        ' stopping the listener.
        server.Wait(5000)
        listener.Stop()
        Dim text = received.ToString()
        Assert.Contains("MAIL FROM:anna@example.org", text)
        ' Only the second recipient is checked, so splitting at ';' must reach it.
        Assert.Contains("RCPT TO:carl@example.org", text)
        Dim lines = text.Split({vbLf}, StringSplitOptions.None).Select(Function(l) l.TrimEnd(ControlChars.Cr)).ToList()
        ' The body is the first line after the blank line that ends the headers following DATA. It
        ' holds the UTF-8 text encoded as Base64.
        Dim body = lines(lines.IndexOf("", lines.IndexOf("DATA")) + 1)
        Assert.Equal("Der Text der Nachricht", System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(body)))
    End Sub

    <Fact>
    Public Sub LogHandlerWritesThroughLog4netAndRaisesLog()
        Dim messages As New List(Of String)
        Dim raised As New List(Of Tuple(Of LogHandler.LogLevel, Exception))
        ' Records, in order, the message and also the level and exception of each Log event.
        Dim handler As LogHandler.LogEventHandler = Sub(level, action, src, msg, title, ex)
                                                        messages.Add(msg)
                                                        raised.Add(Tuple.Create(level, ex))
                                                    End Sub
        AddHandler LogHandler.Log, handler
        Dim memory As New log4net.Appender.MemoryAppender
        ' A MemoryAppender on log4net's root logger captures what LogHandler writes.
        DirectCast(log4net.LogManager.GetRepository(), log4net.Repository.Hierarchy.Hierarchy).Root.AddAppender(memory)
        Dim failure As New IOException("Platte")
        ' Closes any message box when the application is idle, so a call that shows one does not
        ' block the test.
        Dim closeBox As EventHandler = Sub(s, e) Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList().ForEach(Sub(f) f.Close())
        AddHandler Application.Idle, closeBox
        Try
            LogHandler.LogWarn(GetType(HelperTests), "Platte fast voll")
            LogHandler.ShowInfo(GetType(HelperTests), "Gesichert")
            LogHandler.LogDebug(GetType(HelperTests), "Lesefehler", failure)
            Assert.Equal({"Platte fast voll", "Gesichert", "Lesefehler"}, messages)
            Assert.Contains(memory.GetEvents(), Function(e) e.RenderedMessage = "Platte fast voll")
            Assert.Equal(New LogHandler.LogLevel() {LogHandler.LogLevel.Warning, LogHandler.LogLevel.Info, LogHandler.LogLevel.Debug}, raised.Select(Function(r) r.Item1).ToArray())
            ' The exception passed to LogDebug reaches the event as the very same instance.
            Assert.Same(failure, raised(2).Item2)
        Finally
            RemoveHandler Application.Idle, closeBox
            RemoveHandler LogHandler.Log, handler
        End Try

        ' Written lines are in the file at once, also those that reach a TORTERIOTraceListener through Trace.
        Dim traceFile = Path.Combine(NewTempFolder(), "trace.log")
        TORTERIOTrace.InitListener(traceFile)
        TORTERIOTrace.WriteLine("Spur 1")
        Dim listener As New TORTERIOTraceListener
        ' The new listener writes into the same file that InitListener set. It is removed in
        ' Finally so later Trace output does not reach it.
        Diagnostics.Trace.Listeners.Add(listener)
        Try
            Diagnostics.Trace.WriteLine("Spur 2")
        Finally
            Diagnostics.Trace.Listeners.Remove(listener)
        End Try
        ' Opened with FileShare.ReadWrite because the trace file can still be open for writing.
        Using reader As New FileStream(traceFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Assert.Equal("Spur 1" & Environment.NewLine & "Spur 2" & Environment.NewLine, New StreamReader(reader).ReadToEnd())
        End Using
    End Sub

    <Fact>
    Public Sub UtilitiesCheckStringMyValAndObjectCopy()
        ' 'a1' passes, while 'a', 'ab cd' and '_abc' each fail.
        Assert.True(M_Utilities.CheckString("a1"))
        Assert.False(M_Utilities.CheckString("a"))
        Assert.False(M_Utilities.CheckString("ab cd"))
        Assert.False(M_Utilities.CheckString("_abc"))
        ' MyVal takes a number out of the surrounding text. With index 1 it takes the second
        ' number, so 7 rather than 3; text without a number gives 0.
        Assert.Equal(12.5, M_Utilities.MyVal("Preis 12.5 EUR"))
        Assert.Equal(7, M_Utilities.MyVal("a 3 b 7", 1))
        Assert.Equal(0, M_Utilities.MyVal("keine Zahl"))
        Dim original As New List(Of String) From {"x"}
        ' The copy is a new list with equal contents.
        Dim copy = DirectCast(M_Utilities.ObjectCopy(original), List(Of String))
        Assert.NotSame(original, copy)
        Assert.Equal(original, copy)
    End Sub

    <Fact>
    Public Sub PathAnalyserSplitsWindowsPath()
        ' Worked: for 'jahr.tar.gz' the name without extension drops every dotted part and gives
        ' 'jahr', LastExtension keeps only '.gz', and Path keeps the trailing backslash.
        Dim pa As New PathAnalyser With {.PathAFile = "C:\Daten\Berichte\jahr.tar.gz"}
        Assert.Equal("jahr", pa.FileExtLess)
        Assert.Equal(".gz", pa.LastExtension)
        Assert.Equal("C:\Daten\Berichte\", pa.Path)
        Assert.Equal("jahr.tar.gz", pa.File)
        pa.PathAFile = "D:\Archiv\alt.txt"
        Assert.Equal("alt.txt", pa.File)
        ' For a file directly under a drive root, Path is Nothing rather than the drive.
        pa.PathAFile = "E:\neu.doc"
        Assert.Null(pa.Path)
    End Sub

    <Fact>
    Public Sub FileUtilityCombinesAndReadsFolder()
        Dim dir = NewTempFolder()
        ' Combine takes any number of parts, and its result must equal that of Path.Combine.
        Dim file = FileUtility.Combine(dir, "sub", "a.txt")
        Assert.Equal(Path.Combine(dir, "sub", "a.txt"), file)
        ' An empty folder reports no read access; once a file is written into it, read access is
        ' reported.
        Assert.False(FileUtility.FolderReadAccess(dir))
        IO.File.WriteAllText(Path.Combine(dir, "a.txt"), "Inhalt")
        Assert.True(FileUtility.FolderReadAccess(dir))
        Assert.True(FileUtility.FolderReadWriteAccess(dir))
        ' A missing folder reports False rather than throwing.
        Assert.False(FileUtility.FolderReadWriteAccess(Path.Combine(dir, "fehlt")))
        ' Perceived type, owner and kind come from the file; it carries no date taken, artists or album.
        Assert.Equal(";Text;" & Environment.UserName & ";Dokument;;;;", FileUtility.GetFileInfo(Path.Combine(dir, "a.txt")))
        ' A file that does not exist gives an empty string.
        Assert.Equal("", FileUtility.GetFileInfo(Path.Combine(dir, "b.txt")))
    End Sub

    <Fact>
    Public Sub ScriptHostRunsPythonWithVariablesFilesAndOutput()
        ' An IronPython host whose indexer reads and writes script variables.
        Dim host As New ScriptHost(ScriptHost.ScriptLanguage.IronPython)
        host("faktor") = 6
        ' Statements share the host's scope, so ergebnis stays readable afterwards: 6 × 7 = 42.
        host.RunScript("ergebnis = faktor * 7" & vbLf & "print('fertig')", ScriptHost.SourceKind.Statements)
        Assert.Equal(42, host("ergebnis"))
        ' The expression sees the same scope: 42 - 32 = 10.
        Assert.Equal(10, host.EvalExpression("ergebnis - 32"))
        ' Output from print is captured in OutputStream.
        Assert.Contains("fertig", host.OutputStream.OutputText)
        ' The pairs set a and b for this run, giving 2 + 3 = 5.
        Assert.Equal(5, host.RunScript("a + b", ScriptHost.SourceKind.Expression, True, New KeyValuePair(Of String, Object)("a", 2), New KeyValuePair(Of String, Object)("b", 3)))
        Dim script = Path.Combine(NewTempFolder(), "skript.py")
        File.WriteAllText(script, "aus_datei = 'ja'")
        ' A script run from a file shares the scope, so its variable is read through the indexer.
        host.RunScriptFromFile(script, Text.Encoding.UTF8, Microsoft.Scripting.SourceCodeKind.File)
        Assert.Equal("ja", host("aus_datei"))
        ' Incomplete syntax must raise an exception.
        Assert.NotNull(Record.Exception(Sub() host.EvalExpression("1 +")))

        Dim api As New ScriptAPIBase
        ' AddScript is Shared, so a store created afterwards sees the API registered under the
        ' type.
        ScriptStore.AddScript(GetType(HelperTests), api)
        Dim store As New ScriptStore
        Assert.Same(api, store(GetType(HelperTests)).Single())
    End Sub
End Class
