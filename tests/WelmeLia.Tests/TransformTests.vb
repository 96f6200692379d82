Imports System.Net
Imports System.Text
Imports System.Xml.Schema

''' <summary>
''' Exercises the schema validation, HTTP posting and XSLT-to-HTML helpers of WelmeLia.Transform as
''' xUnit facts. ServeOnce opens a one-shot loopback listener that echoes the request method,
''' content type and body, so the returned string shows exactly what the client sent; the tests that
''' use it then wait on its task so the exchange has finished. The error and connection tests
''' instead target the server on port 18080, or port 1, where no server is expected. The validation
''' tests share one inline schema, and the HTML tests write a small stylesheet to a temp file and
''' transform a DataSet through it.
''' </summary>
Public Class TransformTests

    ''' <summary>
    ''' An Order must hold exactly one Qty of type xs:int, so "2" passes and "two" fails.
    ''' </summary>
    Private Const Xsd As String = "<xs:schema xmlns:xs='http://www.w3.org/2001/XMLSchema'><xs:element name='Order'><xs:complexType><xs:sequence><xs:element name='Qty' type='xs:int'/></xs:sequence></xs:complexType></xs:element></xs:schema>"

    ''' <summary>Answers one request on 127.0.0.1 with "ok:" + method + content type + body.</summary>
    Private Shared Function ServeOnce(ByRef url As String) As Threading.Tasks.Task
        ' Port 0 lets the system pick a free port, read back from LocalEndpoint; the url leaves
        ' through ByRef because the function already returns the server task.
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        url = "http://127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port & "/t/"
        Return Threading.Tasks.Task.Run(Sub()
                                            Using client = listener.AcceptTcpClient(), stream = client.GetStream()
                                                Dim head As New StringBuilder
                                                ' Reading one byte at a time up to the blank line
                                                ' keeps every body byte in the stream for the body
                                                ' loop below.
                                                Do Until head.ToString().EndsWith(vbCrLf & vbCrLf)
                                                    head.Append(ChrW(stream.ReadByte()))
                                                Loop
                                                Dim lines = head.ToString().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                                                Dim type = "", length = 0
                                                For Each line In lines
                                                    ' Substring(13) skips the 13 characters of
                                                    ' "Content-Type:", and Substring(15) skips the 15 of
                                                    ' "Content-Length:".
                                                    If line.StartsWith("Content-Type:", StringComparison.OrdinalIgnoreCase) Then type = line.Substring(13).Trim()
                                                    If line.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then length = CInt(line.Substring(15))
                                                Next
                                                ' A GET has no Content-Length, so length stays 0,
                                                ' body(-1) is an empty array and the answer ends in
                                                ' ":", giving "ok:GET:text/xml:".
                                                Dim body(length - 1) As Byte
                                                Dim read = 0
                                                Do While read < length
                                                    ' A single Read may return fewer bytes than asked,
                                                    ' so the offset advances until the whole body is in.
                                                    read += stream.Read(body, read, length - read)
                                                Loop
                                                ' lines(0) is the request line, such as "POST /t/
                                                ' HTTP/1.1", so its first token is the method.
                                                Dim answer = Encoding.UTF8.GetBytes("ok:" & lines(0).Split(" "c)(0) & ":" & type & ":" & Encoding.UTF8.GetString(body))
                                                ' The length counts bytes, not characters: "café" is
                                                ' 4 characters but 5 UTF-8 bytes.
                                                Dim status = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: " & answer.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                                                stream.Write(status, 0, status.Length)
                                                stream.Write(answer, 0, answer.Length)
                                            End Using
                                            ' Only one exchange is served, so each test needs its
                                            ' own ServeOnce.
                                            listener.Stop()
                                        End Sub)
    End Function

    <Fact>
    Public Sub Validate_AcceptsDocumentMatchingSchemaFiles()
        Dim xsdFile = Path.GetTempFileName(), xmlFile = Path.GetTempFileName()
        File.WriteAllText(xsdFile, Xsd)
        File.WriteAllText(xmlFile, "<Order><Qty>2</Qty></Order>")
        WelmeLia.Transform.Validate(xmlFile, xsdFile)
    End Sub

    <Fact>
    Public Sub Validate_ThrowsTheFirstSchemaErrorOfAStream()
        Dim errors As New ArrayList
        Dim xml As New MemoryStream(Encoding.UTF8.GetBytes("<Order><Qty>two</Qty></Order>"))
        Dim schema As New MemoryStream(Encoding.UTF8.GetBytes(Xsd))
        ' Passes only if the non-integer Qty makes the call throw; the errors list is handed in
        ' but never inspected.
        Assert.Throws(Of XmlSchemaValidationException)(Sub() WelmeLia.Transform.Validate(xml, schema, errors))
    End Sub

    <Fact>
    Public Sub PostXML_PostsTheDocumentAndReturnsTheAnswer()
        Dim url As String = Nothing
        Dim server = ServeOnce(url)
        Assert.Equal("ok:POST:text/xml:<a/>", WelmeLia.Transform.PostXML(url, "<a/>"))
        server.Wait()
    End Sub

    <Fact>
    Public Sub PostXML_WithContentType_SendsThatType()
        Dim url As String = Nothing
        Dim server = ServeOnce(url)
        Assert.Equal("ok:POST:text/json:{}", WelmeLia.Transform.PostXML(url, "{}", "text/json"))
        server.Wait()
    End Sub

    <Fact>
    Public Sub Post_GetsThePage()
        Dim url As String = Nothing
        Dim server = ServeOnce(url)
        ' Post sends a GET with no body, so nothing follows the last colon.
        Assert.Equal("ok:GET:text/xml:", WelmeLia.Transform.Post(url))
        server.Wait()
    End Sub

    <Fact>
    Public Sub AsyncPost_SendsUtf8BodyAndReturnsTheAnswer()
        Dim url As String = Nothing
        Dim server = ServeOnce(url)
        ' The echo decodes the body as UTF-8, so getting "café" back proves the é went out as its
        ' two UTF-8 bytes.
        Assert.Equal("ok:POST:text/xml:café", WelmeLia.Transform.AsyncPost(url, "café", WelmeLia.Transform.WebContentType.XML))
        server.Wait()
    End Sub

    <Fact>
    Public Sub GenerateHTML_TransformsTheDataSetAndCutsAfterHtml()
        Dim xslFile = Path.GetTempFileName()
        File.WriteAllText(xslFile, "<xsl:stylesheet version='1.0' xmlns:xsl='http://www.w3.org/1999/XSL/Transform'><xsl:output method='html'/>" &
                          "<xsl:template match='/'><html><body><xsl:value-of select='//OrderNumber'/>|<xsl:value-of select='//Note'/></body></html></xsl:template></xsl:stylesheet>")
        Dim ds As New DataSet("OrderXMLDS")
        Dim dt = ds.Tables.Add("Order")
        dt.Columns.Add("OrderNumber")
        dt.Columns.Add("Note")
        ' The apostrophe and the é check that quoting and encoding survive the transform.
        dt.Rows.Add("ETB_923", "Chef's café")
        Dim html = WelmeLia.Transform.GenerateHTML(xslFile, ds)
        Assert.Contains("<body>ETB_923|Chef's café</body>", html)
        ' Nothing may follow the closing html tag.
        Assert.EndsWith("</html>", html)
    End Sub

    <Fact>
    Public Sub GetMemoryStream_CopiesTheWholeStream()
        Dim copy = New WelmeLia.Transform().GetMemoryStream(New MemoryStream(New Byte() {1, 2, 3}))
        Assert.Equal(New Byte() {1, 2, 3}, copy.ToArray())
    End Sub

    <Fact>
    Public Sub AsyncPost_ThrowsWhenTheServerAnswersAnError()
        Dim post = Threading.Tasks.Task.Run(Function() WelmeLia.Transform.AsyncPost("http://127.0.0.1:18080/no-such-path", "x"))
        ' Wait wraps the task's failure in an AggregateException; if 30 seconds pass without a
        ' failure, Wait returns False instead and the assertion fails.
        Dim failed = Assert.Throws(Of AggregateException)(Sub() post.Wait(TimeSpan.FromSeconds(30)))
        Assert.Contains("404", failed.InnerException.Message)
    End Sub

    <Fact>
    Public Sub AsyncPost_ThrowsWhenTheServerCannotBeReached()
        ' Nothing listens on port 1, so the refused connection should surface as a WebException.
        Dim post = Threading.Tasks.Task.Run(Function() WelmeLia.Transform.AsyncPost("http://127.0.0.1:1/", "x"))
        Dim failed = Assert.Throws(Of AggregateException)(Sub() post.Wait(TimeSpan.FromSeconds(30)))
        Assert.IsType(Of WebException)(failed.InnerException)
    End Sub

    <Fact>
    Public Sub AsyncPost_ReleasesEachConnectionForTheNext()
        ' The .NET Framework's default limit is two connections per host, so a response left open
        ' by one of three posts would make a later post block until the 30-second wait gives up.
        Dim posts = Threading.Tasks.Task.Run(Sub()
                                                 For i = 1 To 3
                                                     Assert.Contains("<", WelmeLia.Transform.AsyncPost("http://127.0.0.1:18080/xml/NCC/AsyncPost/ConfigSettings.xml", "x"))
                                                 Next
                                             End Sub)
        Assert.True(posts.Wait(TimeSpan.FromSeconds(30)), "a later post waited for a connection")
    End Sub

    <Fact>
    Public Sub GenerateHTML_KeepsOutputWithoutHtmlTagWhole()
        Dim xslFile = Path.GetTempFileName()
        File.WriteAllText(xslFile, "<xsl:stylesheet version='1.0' xmlns:xsl='http://www.w3.org/1999/XSL/Transform'><xsl:output method='text'/>" &
                          "<xsl:template match='/'>Order <xsl:value-of select='//OrderNumber'/></xsl:template></xsl:stylesheet>")
        Dim ds As New DataSet("OrderXMLDS")
        ds.Tables.Add("Order").Columns.Add("OrderNumber")
        ds.Tables("Order").Rows.Add("ETB_923")
        ' With text output there is no html tag to cut after, so the whole result is returned.
        Assert.Equal("Order ETB_923", WelmeLia.Transform.GenerateHTML(xslFile, ds))
    End Sub
End Class
