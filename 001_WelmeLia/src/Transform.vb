Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports System.Xml
Imports System.Xml.Xsl
Imports System.Xml.XPath
Imports System.Collections
Imports System.Xml.Schema
Imports System.Data
Imports System.Text.RegularExpressions
Imports System.Threading


Public Class Transform

    Private Class AsyncRequest
        Public RequestState As HttpWebRequest = Nothing
        Public RequestData As String
        Public RequestByteData As Byte()
        Public ResponseData As IO.Stream = Nothing
        Public RespState As HttpWebResponse = Nothing
        Public Failure As Exception = Nothing
    End Class
    Public Enum WebContentType
        TEXT
        XML
        PDF
    End Enum
    ''' <summary>
    ''' One event serves every asynchronous post in the process: asyncOperation takes a lock on it,
    ''' so posts run one at a time, resets it and then blocks until the response callback sets it.
    ''' </summary>
    Private Shared allDone As New ManualResetEvent(False)
    ''' <summary>
    ''' Reads the whole document so every node is checked against the schema. No
    ''' ValidationEventHandler is attached, so the first validation error is thrown as an exception
    ''' and stops the read.
    ''' </summary>
    Public Shared Sub Validate(ByVal XML_File_URI As String, ByVal XSD_File_URI As String)
        '   Description		:	If request fails to put appropriate value then XML will not make correct sense

        Dim reader As XmlReader = Nothing
        Dim settings As XmlReaderSettings = New XmlReaderSettings()
        settings.Schemas.Add("", XSD_File_URI)      ' use schema from XSD File
        settings.ValidationType = ValidationType.Schema
        Try
            reader = XmlReader.Create(XML_File_URI, settings)

            Do While (reader.Read())
            Loop
            reader.Close()
        Catch ex As Exception
            Throw ex
        Finally
            If Not reader Is Nothing Then
                reader.Close()
            End If
            reader = Nothing
        End Try

    End Sub
    Public Shared Sub Validate(ByVal XML_File_URI As String)
        '   Description		:	Schema will be infered directly from the XML 

        Dim reader As XmlReader = Nothing
        Dim settings As XmlReaderSettings = New XmlReaderSettings()
        settings.ValidationType = ValidationType.Schema
        ' The schema comes from the xsi:schemaLocation hints inside the document. A document
        ' without them has nothing to validate against, and such warnings are not thrown.
        settings.ValidationFlags = XmlSchemaValidationFlags.ProcessSchemaLocation
        Try
            reader = XmlReader.Create(XML_File_URI, settings)
            Do While (reader.Read())
            Loop
            reader.Close()
        Catch ex As Exception
            Throw ex
        Finally
            If Not reader Is Nothing Then
                reader.Close()
            End If
            reader = Nothing
        End Try
    End Sub
    Public Shared Sub Validate(ByVal XML_data_stream As Stream)
        '   Description		:	Validate function when XML data stream is input

        Dim reader As XmlReader = Nothing
        Dim settings As XmlReaderSettings = New XmlReaderSettings()
        settings.ValidationType = ValidationType.Schema
        settings.ValidationFlags = XmlSchemaValidationFlags.ProcessSchemaLocation
        Try
            reader = XmlReader.Create(XML_data_stream, settings)
            Do While (reader.Read())
            Loop
            reader.Close()
        Catch ex As Exception
            Throw ex
        Finally
            If Not reader Is Nothing Then
                reader.Close()
            End If
            reader = Nothing
        End Try
    End Sub
    Public Shared Sub Validate(ByVal XML_data_stream As Stream, ByVal XSD_File_URI As String, ByRef ExArray As ArrayList)
        '   Description		:	This function is used to validate Xml data with Xsd where Xml data is a stream

        Dim reader As XmlReader = Nothing
        Dim settings As XmlReaderSettings = New XmlReaderSettings()
        settings.Schemas.Add("", XSD_File_URI) ' use schema from XSD File
        settings.ValidationType = ValidationType.Schema
       
        Try
            reader = XmlReader.Create(XML_data_stream, settings)
            Do While (reader.Read())
            Loop
            reader.Close()
        Catch ex As Exception
            Throw ex
        Finally
            If Not reader Is Nothing Then
                reader.Close()
            End If
            reader = Nothing
        End Try
    End Sub

    Public Shared Sub Validate(ByVal XML_data_stream As Stream, ByVal XSD_data_stream As Stream, ByRef ExArray As ArrayList)
        '   Description		:	This function is used to validate Xml data with Xsd data where both Xml and Xsd are stream

        Dim reader As XmlReader = Nothing
        Dim settings As XmlReaderSettings = New XmlReaderSettings()
        Dim txtrdr As New XmlTextReader(XSD_data_stream)
        ' A DTD inside the schema stream raises an error instead of being processed.
        txtrdr.ProhibitDtd = True
        settings.Schemas.Add("", txtrdr) ' use schema from XSD Stream
        settings.ValidationType = ValidationType.Schema
        Try
            reader = XmlReader.Create(XML_data_stream, settings)

            Do While (reader.Read())
            Loop
            reader.Close()
        Catch ex As Exception
            Throw ex
        Finally
            If Not reader Is Nothing Then
                reader.Close()
            End If
            reader = Nothing
        End Try
    End Sub
    Public Shared Function PostXML(ByVal Post_URI_String As String, ByVal XML_data_String As String) As String
        '   Description		:	This function is used to post Xml data to specified uri

        Dim response As String = ""
        Dim myWriter As StreamWriter = Nothing
        Dim myreader As StreamReader = Nothing
        Dim myWebReq As HttpWebRequest = Nothing
        Dim myWebRes As HttpWebResponse = Nothing

        myWebReq = CType(HttpWebRequest.Create(Post_URI_String), HttpWebRequest)
        myWebReq.Method = "POST"
        myWebReq.ContentType = "text/xml"

        Try
            ' StreamWriter encodes as UTF-8 by default, and the content type carries no charset.
            ' Closing the writer closes the request stream, which must happen before GetResponse.
            myWriter = New StreamWriter(myWebReq.GetRequestStream())
            myWriter.Write(XML_data_String)
        Catch ex As Exception
            myWebReq = Nothing
            Throw ex
        Finally
            If Not myWriter Is Nothing Then
                myWriter.Close()
                myWriter = Nothing
            End If
        End Try
        Try
            myWebRes = myWebReq.GetResponse()
            myreader = New StreamReader(myWebRes.GetResponseStream())
            response = myreader.ReadToEnd()
            Return response

        Catch ex As Exception
            Throw ex
        Finally

            If Not myreader Is Nothing Then
                myreader.Close()
                myreader = Nothing
            End If
            If Not myWebRes Is Nothing Then
                myWebRes.Close()
            End If
            myWebReq = Nothing
            myWebRes = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Method is left at its default, GET, so no body is sent. ContentType only labels the request.
    ''' The return type is Object because none is declared.
    ''' </summary>
    Public Shared Function Post(ByVal Post_URI_String As String, Optional ByVal ContentType As String = "text/xml")
        '   Description		:	This function will post data to URL for get transformation. It will be used
        '						when web page need any other web page contents.

        Dim myWebReq As HttpWebRequest = Nothing
        Dim myWebRes As HttpWebResponse = Nothing
        Dim myreader As StreamReader = Nothing
        Dim response As String = ""


        Try
            myWebReq = CType(HttpWebRequest.Create(Post_URI_String), HttpWebRequest)
            myWebReq.ContentType = ContentType
            myWebRes = CType(myWebReq.GetResponse(), HttpWebResponse)
            Dim MyStream As System.IO.Stream = myWebRes.GetResponseStream()
            myreader = New StreamReader(MyStream)
            response = myreader.ReadToEnd()
        Catch ex As Exception
            Throw ex
        Finally
            If Not myWebRes Is Nothing Then
                myWebRes.Close()
            End If
            If Not myreader Is Nothing Then
                myreader.Close()
            End If
        End Try
        Return response
    End Function
    Public Shared Function PostXML(ByVal Post_URI_String As String, ByVal DataToPost As String, ByVal ContentType As String) As String
        '   Description		:	This function is used to post data to the desired URL with the requested ContentType

        Dim response As String = ""
        Dim myWriter As StreamWriter = Nothing
        Dim myreader As StreamReader = Nothing
        Dim myWebReq As HttpWebRequest = Nothing
        Dim myWebRes As HttpWebResponse = Nothing

        myWebReq = CType(HttpWebRequest.Create(Post_URI_String), HttpWebRequest)
        myWebReq.Method = "POST"
        myWebReq.ContentType = ContentType

        Try
            myWriter = New StreamWriter(myWebReq.GetRequestStream())
            myWriter.Write(DataToPost)
        Catch ex As Exception
            myWebReq = Nothing
            Throw ex
        Finally
            If Not myWriter Is Nothing Then
                myWriter.Close()
                myWriter = Nothing
            End If
        End Try
        Try
            myWebRes = CType(myWebReq.GetResponse(), HttpWebResponse)
            myreader = New StreamReader(myWebRes.GetResponseStream())
            response = myreader.ReadToEnd()
            Return response

        Catch ex As Exception
            Throw ex
        Finally

            If Not myreader Is Nothing Then
                myreader.Close()
                myreader = Nothing
            End If
            If Not myWebRes Is Nothing Then
                myWebRes.Close()
            End If
            myWebReq = Nothing
            myWebRes = Nothing
        End Try

    End Function
    Private Shared Function GetString(ByVal inStream As Stream) As String
        Using reader As New StreamReader(inStream)
            Return reader.ReadToEnd()
        End Using
    End Function


    Public Function GetMemoryStream(ByVal inStream As Stream) As MemoryStream
        Dim length As Long = inStream.Length
        ' A VB array bound is the last index, so this holds length + 1 bytes. Only length of them
        ' are read and written. inStream must support Length.
        Dim buffer As Byte() = New Byte(length) {}
        Dim memStream As MemoryStream
        inStream.Read(buffer, 0, length)
        memStream = New MemoryStream
        ' After the write, the stream is positioned at its end, so callers must rewind it before
        ' reading.
        memStream.Write(buffer, 0, length)
        Return memStream
    End Function
    Public Shared Function AsyncPost(ByVal Post_URI_String As String, ByVal data_String As String, Optional ByVal contentType As WebContentType = WebContentType.TEXT) As String
        '   Description		:	This function is used to post string data asynchronously

        Dim myRequest As HttpWebRequest = Nothing
        myRequest = CType(WebRequest.Create(Post_URI_String), HttpWebRequest)
        myRequest.ContentType = Transform.getContentType(contentType)
        ' The length must count UTF-8 bytes, not characters. For example, "é" is 1 character but 2
        ' bytes, so "café" gives 5.
        myRequest.ContentLength = New UTF8Encoding().GetByteCount(data_String)
        myRequest.Method = "POST"
        Dim requestObj As New AsyncRequest()
        requestObj.RequestState = myRequest
        requestObj.RequestByteData = New UTF8Encoding().GetBytes(data_String)
        Return GetString(asyncOperation(myRequest, requestObj))
    End Function
    ''' <summary>
    ''' Any value outside the enum, such as an integer cast to WebContentType, falls back to
    ''' text/plain.
    ''' </summary>
    Private Shared Function getContentType(ByVal contentType As WebContentType) As String
        '   Description		:	This function is used find the content type for http web request

        Dim str As String = ""
        Select Case contentType
            Case WebContentType.TEXT
                str = "text/plain"
            Case WebContentType.XML
                str = "text/xml"
            Case WebContentType.PDF
                str = "application/pdf"
            Case Else
                str = "text/plain"
        End Select
        Return str
    End Function
    Public Shared Function AsyncPost(ByVal Post_URI_String As String, ByVal Buffer() As Byte, Optional ByVal contentType As WebContentType = WebContentType.TEXT) As System.IO.Stream
        '   Description		:	This function is used to Post byte data in the stream asynchronously

        Dim myRequest As HttpWebRequest = Nothing
        Dim requestObj As AsyncRequest
        myRequest = CType(WebRequest.Create(Post_URI_String), HttpWebRequest)
        myRequest.ContentType = Transform.getContentType(contentType)
        ' The request-stream callback writes the whole buffer, so the length must match it
        ' exactly.
        myRequest.ContentLength = Buffer.Length
        myRequest.Method = "POST"
        requestObj = New AsyncRequest()
        requestObj.RequestState = myRequest
        requestObj.RequestByteData = Buffer
        Return asyncOperation(myRequest, requestObj)
    End Function
    Private Shared Function asyncOperation(ByVal objReq As HttpWebRequest, ByVal requestObj As AsyncRequest) As System.IO.Stream
        SyncLock allDone
            ' Resetting first keeps a Set left over from an earlier call from releasing the wait
            ' before this response arrives.
            allDone.Reset()
            ' The body is written in its own callback, which then asks for the response. The wait
            ' below ends when the response callback, or a failed request stream, sets allDone.
            objReq.BeginGetRequestStream(New AsyncCallback(AddressOf CallBack_At_GetRequestByteData), requestObj)
            allDone.WaitOne()
            ' An error status or a failed connection is thrown here, to the caller.
            If Not requestObj.Failure Is Nothing Then Throw requestObj.Failure
            ' The response stream is returned open. The caller must read and close it; the string
            ' overload reads and closes it through GetString.
            requestObj.ResponseData = requestObj.RespState.GetResponseStream()
            Return requestObj.ResponseData
        End SyncLock
    End Function
    Private Shared Sub CallBack_At_GetRequestByteData(ByVal asyn As IAsyncResult)
        Dim req As AsyncRequest = CType(asyn.AsyncState, AsyncRequest)
        Try
            ' End the operation
            Dim postStream As Stream = req.RequestState.EndGetRequestStream(asyn)
            ' Write to the request stream.

            postStream.Write(req.RequestByteData, 0, req.RequestByteData.Length)
            postStream.Close()
            ' The response is asked for only once the whole body is written: asked for earlier,
            ' Mono can send the body twice, and the extra bytes start the next request on the
            ' same connection.
            req.RequestState.BeginGetResponse(New AsyncCallback(AddressOf CallBack_At_GetResponse), req)
        Catch ex As Exception
            req.Failure = ex
            allDone.Set()
        End Try
    End Sub
    Private Shared Sub CallBack_At_GetResponse(ByVal asyn As IAsyncResult)
        Dim req As AsyncRequest = CType(asyn.AsyncState, AsyncRequest)
        ' Keep the response, or the failure, and signal the waiting caller.
        Try
            req.RespState = CType(req.RequestState.EndGetResponse(asyn), HttpWebResponse)
        Catch ex As Exception
            req.Failure = ex
        End Try
        ' Set comes after RespState or Failure is stored, so the waiting thread never reads an
        ' empty response.
        allDone.Set()
    End Sub
    ''' <summary>
    ''' ContentEncoding is the Content-Encoding header (for example gzip), not a charset. Names that
    ''' GetEncoding cannot resolve, including an empty header, fall back to code page 1252.
    ''' </summary>
    Private Function enc(ByVal Response As HttpWebResponse) As Encoding
        Try
            Return Encoding.GetEncoding(Response.ContentEncoding)
        Catch ex As Exception
            Return Encoding.GetEncoding(1252)
        End Try
    End Function
    Public Shared Function GenerateHTML(ByVal xslCompiledTrans As XslCompiledTransform, ByVal xml_Dataset As DataSet) As String
        '   Description		:	This generates html content when XslCompiledTransform and Dataset is passed as an input

        Dim HTMLCode As String = ""
        Dim xmlDataDoc As XmlDataDocument = New XmlDataDocument(xml_Dataset)
        Dim xmlStream As MemoryStream
        ' ------------------------------------------------------------------
        ' Starting the procedure of converting given xml to HTML
        ' ------------------------------------------------------------------
        replaceChar(xmlDataDoc)
        xmlStream = New MemoryStream()
        xmlDataDoc.Save(xmlStream)
        ' Save leaves the stream at its end. Seek returns the new position, 0, so the reader
        ' starts from the first byte.
        xmlStream.Position = xmlStream.Seek(0, SeekOrigin.Begin)
        Dim inputReader As XmlReader = XmlReader.Create(xmlStream)
        Dim htmlStream As New MemoryStream
        Dim outputWriter As System.Xml.XmlWriter
        ' The writer takes the stylesheet's own xsl:output settings (method, encoding,
        ' indentation).
        Dim XslSetting As XmlWriterSettings = xslCompiledTrans.OutputSettings
        outputWriter = XmlWriter.Create(htmlStream, XslSetting)
        Try
            xslCompiledTrans.Transform(inputReader, outputWriter)
        Catch exc As Exception
            Throw exc
        End Try
        ' ToArray returns only the written bytes, without the unused part of the internal buffer.
        Dim tempResult() As Byte = htmlStream.ToArray()
        ' Decoding with the encoding the writer used keeps every character. A byte order mark
        ' becomes the character U+FEFF, which is removed next.
        HTMLCode = XslSetting.Encoding.GetString(tempResult)

        ' ------------------------------------------------------------------
        ' Removing unncessary character and code from result html string
        ' ------------------------------------------------------------------
        Try
            HTMLCode = HTMLCode.Replace(ChrW(&HFEFF), "")
            Dim Counter As Integer
            Counter = HTMLCode.IndexOf("</html>")
            ' For example, a closing tag at index 100 keeps characters 0 to 106. Output without a
            ' closing html tag, such as text or XML, is kept whole. Any error in this block is
            ' ignored, and the untrimmed text is returned.
            If Counter >= 0 Then HTMLCode = HTMLCode.Substring(0, Counter + 7) ' 7 is length of </html> string.
        Catch ex As Exception

        End Try
        xmlDataDoc = Nothing
        htmlStream = Nothing
        inputReader = Nothing
        outputWriter = Nothing
        tempResult = Nothing
        Return HTMLCode
    End Function
    Public Shared Function GenerateHTML(ByVal XSLFile_URI As String, ByVal Dataset_to_load_data_from As DataSet) As String
        '   Description		:	This function will Generate Html from the source URI of XslFile and Dataset

        Dim xslCompiledTrans As New XslCompiledTransform()
        Try
            xslCompiledTrans.Load(XSLFile_URI)
        Catch ex As Exception
            Throw ex
        End Try
        ' Assigning to the function name sets the return value.
        GenerateHTML = GenerateHTML(xslCompiledTrans, Dataset_to_load_data_from)
        xslCompiledTrans = Nothing
    End Function

    ''' <summary>
    ''' ByRef lets the caller's variable receive the rebuilt document. The new XmlDataDocument is
    ''' parsed from text and is not bound to the original DataSet. Straight and curly single quotes
    ''' become &amp;#39;. The four patterns remove hexadecimal character references for code points
    ''' 0x00 to 0x1F: &amp;#x0; to &amp;#x9;, &amp;#xA; to &amp;#xF;, &amp;#x10; to &amp;#x19; and
    ''' &amp;#x1A; to &amp;#x1F;, in either letter case. Tab, line feed and carriage return
    ''' references are among them, so &amp;#x1B; and &amp;#xA; are both dropped.
    ''' </summary>
    Private Shared Sub replaceChar(ByRef xmldoc As XmlDataDocument)
        '   Description		:	This sub is used to replace the unwanted characters from XmlDataDocument

        Dim xmlString As String
        xmlString = xmldoc.InnerXml
        xmlString = xmlString.Replace("’", "&#39;")
        xmlString = xmlString.Replace("‘", "&#39;")
        xmlString = xmlString.Replace("'", "&#39;")
        xmlString = Regex.Replace(xmlString, "(&#x)[0|1|2|3|4|5|6|7|8|9](;)", "")
        xmlString = Regex.Replace(xmlString, "(&#x)(1)[0|1|2|3|4|5|6|7|8|9](;)", "")
        xmlString = Regex.Replace(xmlString, "(&#x)(1)[a-b-c-d-e-f-A-B-C-D-E-F](;)", "")
        xmlString = Regex.Replace(xmlString, "(&#x)[a-b-c-d-e-f-A-B-C-D-E-F](;)", "")
        xmldoc = New XmlDataDocument()
        xmldoc.InnerXml = xmlString
    End Sub
End Class
