Imports System.Xml
Imports EvdeRix.XMLtoPDFConvert
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Globalization
Imports System.Web.Services
Imports System.Web.Services.Protocols

''' <summary>
''' Requests pending orders from Config.PostUrl, then prints, saves and queues the first order in
''' the reply. processCommand builds the request with PrepareCommandXML and posts it. If the reply
''' contains GetPendingOrders_Response, it returns that reply's event description; otherwise it
''' loads the reply into a DataSet. GetOrderXML then fills the private order properties and writes a
''' summary XML file. A background thread renders PDF HTML with GetPdfHTML, saves it through savePDF
''' and sends the DataSet through NCC_POS, while the calling thread builds print HTML with
''' GetOrderHTML and prints. Because savePDF, AddOrderToQ and the acknowledgement through
''' PCLCMD_ReceivedOrder read OrderNumber and OrderId, GetOrderXML must run before them.
''' </summary>
Public Class PCLCMD_GetPendingOrders
    Inherits I_PCLCMD

    ''' <summary>
    ''' Set only by GetOrderXML from the reply's OrderNumber element. It names the saved .xml and
    ''' .pdf files and is passed to AddOrderToQ.
    ''' </summary>
    Dim m_OrderNumber As String
    Private Property OrderNumber() As String
        Get
            Return m_OrderNumber
        End Get
        Set(ByVal value As String)
            m_OrderNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Stays 0 until GetOrderXML parses it. Every acknowledgement in processCommand, including
    ''' those in the error handlers, is sent only when it is non-zero, so a failure before parsing
    ''' sends none.
    ''' </summary>
    Dim m_OrderId As Int64
    Private Property OrderId() As Int64
        Get
            Return m_OrderId
        End Get
        Set(ByVal value As Int64)
            m_OrderId = value
        End Set
    End Property

    Dim m_NotifyStatus As String
    Private Property NotifyStatus() As String
        Get
            Return m_NotifyStatus
        End Get
        Set(ByVal value As String)
            m_NotifyStatus = value
        End Set
    End Property

    Dim m_RestName As String
    Private Property RestName() As String
        Get
            Return m_RestName
        End Get
        Set(ByVal value As String)
            m_RestName = value
        End Set
    End Property

    Dim m_ServiceType As String
    Private Property ServiceType() As String
        Get
            Return m_ServiceType
        End Get
        Set(ByVal value As String)
            m_ServiceType = value
        End Set
    End Property

    Dim m_DueOnDateforRest As String
    Private Property DueOnDateforRest() As String
        Get
            Return m_DueOnDateforRest
        End Get
        Set(ByVal value As String)
            m_DueOnDateforRest = value
        End Set
    End Property

    Dim m_DueOnTimeforRest As String
    Private Property DueOnTimeforRest() As String
        Get
            Return m_DueOnTimeforRest
        End Get
        Set(ByVal value As String)
            m_DueOnTimeforRest = value
        End Set
    End Property

    Dim m_OrderTimeSelection As Int16
    Private Property OrderTimeSelection() As Integer
        Get
            Return m_OrderTimeSelection
        End Get
        Set(ByVal value As Integer)
            m_OrderTimeSelection = value
        End Set
    End Property

    Dim m_OrderTotal As Decimal
    Private Property OrderTotal() As Decimal
        Get
            Return m_OrderTotal
        End Get
        Set(ByVal value As Decimal)
            m_OrderTotal = value
        End Set
    End Property

    Dim m_MOP As String
    Private Property ModeOfPayment() As String
        Get
            Return m_MOP
        End Get
        Set(ByVal value As String)
            m_MOP = value
        End Set
    End Property

    Dim m_ConfirmationCode As String
    Private Property ConfirmationCode() As String
        Get
            Return m_ConfirmationCode
        End Get
        Set(ByVal value As String)
            m_ConfirmationCode = value
        End Set
    End Property

    ''' <summary>
    ''' Filled by an exact-format parse in GetOrderXML, so a reply with a differently formatted
    ''' TimeOutAt fails the whole order.
    ''' </summary>
    Dim m_TimeOutAt As DateTime
    Private Property TimeOutAt() As DateTime
        Get
            Return m_TimeOutAt
        End Get
        Set(ByVal value As DateTime)
            m_TimeOutAt = value
        End Set
    End Property

    Dim m_Status As DateTime
    Private Property Status() As String
        Get
            Return m_Status
        End Get
        Set(ByVal value As String)
            m_Status = value
        End Set
    End Property

    Dim m_SendType As String

    Private Property SendType() As String

        Get
            Return m_SendType
        End Get

        Set(ByVal value As String)
            m_SendType = value
        End Set
    End Property

#Region "Public Methods"
    ''' <summary>
    ''' PrepareCommandXML passes this to GetHeaderInformation, so the request header names this
    ''' command.
    ''' </summary>
    Public Overrides ReadOnly Property CommandName() As String
        Get
            Return "GetPendingOrders"
        End Get
    End Property

    ''' <summary>
    ''' Returns "" when the post fails or returns nothing, or when the reply has no Order rows.
    ''' Returns the event description for a GetPendingOrders_Response reply, "Success" once the
    ''' order is queued, and "Error in Config", "XML Error" or "Error" for SOAP, XML and other
    ''' exceptions.
    ''' </summary>
    Public Overrides Function processCommand() As String
        Dim cmdXML As String = String.Empty
        Dim cmdResponseXML As String = String.Empty
        Dim pclcmdRO As PCLCMD_ReceivedOrder = New PCLCMD_ReceivedOrder()
        Dim objDS As New DataSet()
        Dim strHTML As String = String.Empty
        ' Placed between copies so each extra copy starts on a new printed page headed COPY.
        Dim strCopyHTML As String = "<h2 style=""page-break-before: always;"">COPY</h2>"

        ''Create new instance of merge printer class here.
        Dim objMergedPrinter As New MyPrintHandler()
        Dim printer As New Printer()

        ' Replaced from Config.NumOfCopies before printing; a value of zero or less skips printing
        ' but still queues and acknowledges the order.
        Dim storeNumOfCopies As Integer = 1

        Try
            CommonClass.CreateNCCErrorLog("Log0 processCommand")

            ' Sets the TLS 1.2 protocol process-wide before any HTTPS post or XSL fetch;
            ' GetOrderHTML and GetPdfHTML set it again because they also run on their own.
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            cmdXML = PrepareCommandXML()
            ' A failed post is only logged; cmdResponseXML then stays empty and the check below
            ' returns "".
            Try
                'ignore when server is sending 100-Continue in response header. It Waits for client to send Request body.
                'Client already sent the Request body with Request Header. Just ignore client will wait for 100-continue
                System.Net.ServicePointManager.Expect100Continue = False
                CommonClass.CreateNCCErrorLog("Log0 processCommand before " + Config.PostUrl.ToString())
                cmdResponseXML = WelmeLia.Transform.PostXML(Config.PostUrl.ToString(), cmdXML, "text/xml")
            Catch ex As Exception
                CommonClass.CreateNCCErrorLog("Log0 processCommand error 1 " + ex.Message)
            End Try


            If cmdResponseXML = "" Then
                Return ""
            ElseIf cmdResponseXML.Contains("GetPendingOrders_Response") Then
                Return GetEventDescription(cmdResponseXML)
            End If

            ' The reply string is turned into UTF-8 bytes so DataSet.ReadXml can read it from a
            ' stream; each repeated element becomes a table such as Order, Table7 or EvdeRixType.
            Dim encoding As UTF8Encoding = New UTF8Encoding()

            Dim byteOrderContent() As Byte = encoding.GetBytes(cmdResponseXML)
            Dim memstream As MemoryStream = New MemoryStream(byteOrderContent)
            objDS.ReadXml(memstream)

            ' Only replies with at least one Order row are processed, and the printing decisions
            ' read only row 0.
            If objDS.Tables("Order").Rows.Count > 0 Then

                ' Any code other than "200" selects the default XSL files and the 0.50 margin, so
                ' this fallback behaves like every non-"200" code.
                Dim printerTypeCode As String = "100"

                ' The code comes from row 0's Code column of the EvdeRixType table when that table
                ' exists, otherwise from Table7. For example, Code "200" selects the POS_80mm XSL
                ' files, the 0.10 margin and the fixed-margin PDF path.
                Dim ClientTable As String = "Table7"
                If objDS.Tables.Contains("EvdeRixType") Then
                    ClientTable = "EvdeRixType"
                End If
                If objDS.Tables(ClientTable).Rows.Count > 0 Then

                    printerTypeCode = objDS.Tables(ClientTable).Rows(0)("Code").ToString()

                End If

                If objDS.Tables("Order").Rows(0)("PaymentType").ToString().ToUpper() = "CC" _
                     AndAlso Not IsNothing(objDS.Tables("Order").Rows(0)("ValidationAtSite")) _
                    AndAlso objDS.Tables("Order").Rows(0)("ValidationAtSite").ToString().ToLower() = "false" Then

                End If


                ' GetOrderXML must run before the thread starts because it sets OrderNumber, which
                ' savePDF uses for the file name. It rethrows on a missing element, so the outer
                ' handlers report the failure.
                If cmdResponseXML IsNot Nothing Then
                    GetOrderXML(cmdResponseXML)
                End If

                Try

                    ' Integer.Parse throws on a non-numeric setting. The inner Catch logs it and
                    ' skips the thread and printing, but queueing and acknowledgement still run.
                    storeNumOfCopies = Integer.Parse(Config.NumOfCopies.ToString())

                    ' PDF creation and the NCC_POS send run alongside printing. Each step has its
                    ' own Try, so a failed render or save does not stop the send. The lambda
                    ' writes the shared local strHTML, which the printing code reads later.
                    Dim thrdPdf As Thread = New Thread(New ThreadStart(Sub()

                                                                           Try
                                                                               CommonClass.CreateNCCErrorLog("Log1 before GetPdfHTML")
                                                                               strHTML = GetPdfHTML(objDS, printerTypeCode)
                                                                               CommonClass.CreateNCCErrorLog("Log2 after GetPdfHTML" + strHTML.Length.ToString())
                                                                           Catch ex As Exception
                                                                               CommonClass.CreateNCCErrorLog("Log3 GetPdfHTML error " + ex.Message)
                                                                           End Try

                                                                           Try

                                                                               CommonClass.CreateNCCErrorLog("Log4 before savePDF")
                                                                               ' An empty or Nothing result from GetPdfHTML,
                                                                               ' including after a logged render error, skips
                                                                               ' savePDF but still sends the order.
                                                                               If Not String.IsNullOrEmpty(strHTML) Then
                                                                                   savePDF(strHTML, printerTypeCode)
                                                                                   CommonClass.CreateNCCErrorLog("Log5 after savePDF")
                                                                               Else
                                                                                   CommonClass.CreateNCCErrorLog("Log6 after savePDF blank pdf data")
                                                                               End If
                                                                           Catch ex As Exception
                                                                               CommonClass.CreateNCCErrorLog("Log7 savePDF error " + ex.Message)
                                                                           End Try


                                                                           Try

                                                                               CommonClass.CreateNCCErrorLog("Log8 before SendOrder to NCC")
                                                                               ' Receives the whole reply DataSet, not just the
                                                                               ' fields GetOrderXML extracted.
                                                                               Dim objNccPos As New NCC_POS()
                                                                               objNccPos.SendOrder(objDS)
                                                                               CommonClass.CreateNCCErrorLog("Log9 after SendOrder to NCC")
                                                                           Catch ex As Exception
                                                                               CommonClass.CreateNCCErrorLog("Log10 SendOrder error" + ex.Message)
                                                                           End Try


                                                                       End Sub))
                    thrdPdf.Start()


                    If storeNumOfCopies > 0 Then
                        ' Code "200" with ReceiptFormat "TEXT" prints text receipts straight from
                        ' the raw reply with the configured copy count. Every other combination
                        ' renders HTML through GetOrderHTML.
                        If printerTypeCode = "200" And Config.ReceiptFormat = "TEXT" Then
                            'For POS Client Merge and Print New Receipts as Text.
                            objMergedPrinter.PrintReceipt(False, cmdResponseXML, storeNumOfCopies)
                        Else
                            Dim printMargin
                            ' The print HTML is kept in shared fields on frmConfirmOrders, so
                            ' other code sees the last printed order.
                            frmConfirmOrders.strHTML = GetOrderHTML(cmdResponseXML, printerTypeCode)
                            printMargin = getMargin(printerTypeCode)
                            ' Only multi-copy prints need the PDF HTML, so only they wait for the
                            ' thread; a single copy prints without waiting.
                            If storeNumOfCopies > 1 Then
                                thrdPdf.Join() ' the copies are strHTML, which thrdPdf makes
                                frmConfirmOrders.copyHTML = strHTML
                            Else
                                frmConfirmOrders.copyHTML = ""
                            End If
                            ' Only counts 1 to 3 print. For 2 the page is the print HTML, a COPY
                            ' header and the PDF HTML; for 3 that header and PDF HTML pair is
                            ' appended twice. A count above 3 matches no case and prints nothing.
                            Select Case storeNumOfCopies
                                Case 1
                                    printer.PrintHtmlString(frmConfirmOrders.strHTML, printMargin)
                                Case 2
                                    printer.PrintHtmlString(frmConfirmOrders.strHTML + strCopyHTML + strHTML, printMargin)
                                Case 3
                                    printer.PrintHtmlString(frmConfirmOrders.strHTML + strCopyHTML + strHTML + strCopyHTML + strHTML, printMargin)
                            End Select
                        End If
                    End If

                Catch ex As Exception
                    CommonClass.CreateErrorLog(ex)
                End Try

                'add order to Queue
                AddOrderToQ(OrderNumber, PCL_EnumData.eStatus.Pending.ToString(), Now)

                ' Tells the server the order was received; a PostXML exception here reaches the
                ' outer handler, which then sends "Error" for the same order.
                If OrderId <> 0 Then
                    pclcmdRO.processCommand(OrderId, "Success")
                End If

                ' If the stored current date is earlier than today, AddOrderCountXML and
                ' ReadOrderCountXML run before the increment. The date string is parsed with the
                ' current culture.
                If Convert.ToDateTime(frmConfirmOrders.strCurDate).Date < Now.Date Then
                    frmConfirmOrders.AddOrderCountXML()
                    frmConfirmOrders.ReadOrderCountXML()
                End If

                ' The count is bumped and written back for strCurDate on every processed order,
                ' whether or not printing succeeded.
                frmConfirmOrders.intCurOrderCnt += 1
                frmConfirmOrders.UpdateOrderCountXML(frmConfirmOrders.strCurDate, frmConfirmOrders.intCurOrderCnt)

                Return "Success"
            Else
                Return ""
            End If

        Catch ex As System.Web.Services.Protocols.SoapException
            ' Each failure path sends a distinct NotifyStatus for a parsed OrderId and returns a
            ' matching short message to the caller.
            If OrderId <> 0 Then
                pclcmdRO.processCommand(OrderId, "Error in xsl url")
            End If
            CommonClass.CreateErrorLog(ex)
            Return "Error in Config"
        Catch ex As System.Xml.XmlException
            If OrderId <> 0 Then
                pclcmdRO.processCommand(OrderId, "Error in XML")
            End If
            CommonClass.CreateErrorLog(ex)
            Return "XML Error"
        Catch ex As Exception
            If OrderId <> 0 Then
                pclcmdRO.processCommand(OrderId, "Error")
            End If
            CommonClass.CreateErrorLog(ex)
            Return "Error"
        End Try

    End Function

    ''' <summary>
    ''' Re-parses the reply into a fresh DataSet and transforms it with an XSL under
    ''' Config.XSLforHTML. Code "200" picks POS_80mm_HTMLOrder.xsl; any other code picks
    ''' EvteRenRestaurantOrder_forHTML.xsl. Returns Nothing for a Nothing input or for a reply that
    ''' yields no tables.
    ''' </summary>
    Private Function GetOrderHTML(ByVal stResponseXML As Object, ByVal PrinterTypeCode As String) As String

        Dim dsOrderData As New DataSet()
        ''Prepare data for the HTML file 
        Dim xslBaseUrl As String = Convert.ToString(Config.XSLforHTML)


        Dim strHTML As String = "Error"

        If Not IsNothing(stResponseXML) Then

            Dim encoding As UTF8Encoding = New UTF8Encoding()

            Dim byteOrderContent() As Byte = encoding.GetBytes(CStr(stResponseXML))
            Dim memstream As MemoryStream = New MemoryStream(byteOrderContent)

            dsOrderData.ReadXml(memstream)

            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            If dsOrderData.Tables.Count > 0 Then
                Select Case PrinterTypeCode
                    Case "200"
                        strHTML = WelmeLia.Transform.GenerateHTML(xslBaseUrl + "/POS_80mm_HTMLOrder.xsl", dsOrderData)
                    Case Else
                        strHTML = WelmeLia.Transform.GenerateHTML(xslBaseUrl + "/EvteRenRestaurantOrder_forHTML.xsl", dsOrderData)

                End Select

                Return strHTML
            Else
                Return Nothing
            End If

        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Transforms the already-parsed DataSet with the PDF XSL for the printer code, and turns a
    ''' Nothing transform result into "". On an exception it logs and falls through, and the caller
    ''' treats that result as empty.
    ''' </summary>
    Private Function GetPdfHTML(ByVal dsOrderData As DataSet, ByVal PrinterTypeCode As String) As String

        ''Prepare data for the HTML file 
        Dim strHTML As String
        Dim strXslPath As String

        strXslPath = Convert.ToString(Config.XSLforPDF) + "/RestOrderError.xsl" 'default to Error XSl
        Try

            CommonClass.CreateNCCErrorLog("Log0 GetPdfHTML before 1 ")
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Select Case PrinterTypeCode
                Case "200"
                    strXslPath = Convert.ToString(Config.XSLforPDF) + "/POS_80mm_PDFOrder.xsl"
                Case Else
                    strXslPath = Convert.ToString(Config.XSLforPDF) + "/EvteRenRestaurantOrder_forPDF.xsl"
            End Select

            strHTML = WelmeLia.Transform.GenerateHTML(strXslPath, dsOrderData)

            If IsNothing(strHTML) Then
                Return ""
            Else
                Return strHTML
            End If
        Catch ex As Exception
            ''Error occurred while creating HTML file
            CommonClass.CreateNCCErrorLog("Log0 GetPdfHTML error 1 " + ex.Message)
        End Try
        Return strHTML

    End Function


    ''' <summary>
    ''' Margin string passed to PrintHtmlString: "0.10" for code "200" and "0.50" for every other
    ''' code, including the default "100".
    ''' </summary>
    Private Function getMargin(ByVal printerTypeCode As String) As String

        Select Case printerTypeCode
            Case "200"
                Return "0.10"
            Case Else
                Return "0.50"
        End Select

    End Function

    ''' <summary>
    ''' Converts the HTML to PDF bytes with ConverterService and saves them as OrderNumber plus
    ''' ".pdf" through FileIO.SaveFileOnDisk. Nothing is written when the HTML or the converter
    ''' result is Nothing.
    ''' </summary>
    Private Sub savePDF(ByVal strHTML As String, ByVal PrinterTypeCode As String)
        Dim pdfData As Byte()
        Dim xslBaseUrl As String = Convert.ToString(Config.XSLforPDF)
        Dim sPdfHtmlPath As String = xslBaseUrl + "/RestOrderError.xsl" 'default to Error XSl

        ' These one-unit margins reach the converter only on the "200" path; other codes use the
        ' one-argument GeneratePDF overload with its own settings.
        Dim Top As Integer = 1
        Dim Right As Integer = 1
        Dim Bottom As Integer = 1
        Dim Left As Integer = 1

        Dim paperWidth As Integer
        Dim paperHeight As Integer

        If Not IsNothing(strHTML) Then

            Dim converter As New EvdeRix.XMLtoPDFConvert.ConverterService()
            Select Case PrinterTypeCode
                Case "200"
                    paperWidth = 0
                    paperHeight = 0
                    Dim pdfStaticHeight As Integer = -1 'long, Using dynamic Height set it to -1
                    pdfData = converter.GeneratePDF(strHTML, paperWidth, paperHeight, Top, Right, Bottom, Left, pdfStaticHeight)
                Case Else
                    pdfData = converter.GeneratePDF(strHTML)
            End Select

            If Not IsNothing(pdfData) Then
                FileIO.SaveFileOnDisk(OrderNumber, ".pdf", pdfData)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Looks up the order's saved .pdf through FileIO.RetrieveFile and prints it as a PDF file.
    ''' </summary>
    Private Sub PrintPDF(ByVal sOrderNumber As Object)

        Dim PrintObj As EvdeRix.Printer = New EvdeRix.Printer()
        Dim fullFileName As String = String.Empty

        fullFileName = FileIO.RetrieveFile(sOrderNumber.ToString(), ".pdf")

        PrintObj.PrintDocument(fullFileName, Printer.PrintFileType.PDFFile)
    End Sub

    ''' <summary>
    ''' Wraps the order number, status and time in an Order and adds its OrderRow to OrderQ;
    ''' processCommand passes Pending and the current time.
    ''' </summary>
    Private Sub AddOrderToQ(ByVal sOrderNumber As String, ByVal sStatus As String, ByVal dQTime As DateTime)
        Dim order As Order = New Order()
        order.setOrder(sOrderNumber, sStatus, dQTime)
        OrderQ.addOrder(order.OrderRow)

    End Sub

    ''' <summary>
    ''' Builds an evteRenCommand document whose tables must be added in this order, because each
    ''' rename targets index 0, 1 or 2. The tables are HeaderInformation, Data with one empty row,
    ''' and an Error table built from code 0.
    ''' </summary>
    Private Function PrepareCommandXML() As String
        Dim cmdDS As DataSet = New DataSet()
        Dim cmdDT As DataTable
        Dim cmdDR As DataRow
        Dim xmlText As String = String.Empty

        cmdDS.DataSetName = "evteRenCommand"
        cmdDT = I_PCLCMD.GetHeaderInformation(CommandName())
        cmdDS.Tables.Add(cmdDT)
        cmdDS.Tables(0).TableName = "HeaderInformation"

        ' The request carries no parameters: Data gets one row and no columns.
        cmdDS.Tables.Add("Data")
        cmdDR = cmdDS.Tables(1).NewRow()
        cmdDS.Tables(1).Rows.Add(cmdDR)

        cmdDT = I_PCLCMD.GetErrorInformation(0, "")
        cmdDS.Tables.Add(cmdDT)
        cmdDS.Tables(2).TableName = "Error"

        ' GetXml writes the DataSetName as the root element, which is what the Replace below looks
        ' for.
        xmlText = cmdDS.GetXml()

        Dim xsdUrl As String = String.Empty
        xsdUrl = Config.XSDFileURL
        xsdUrl += "/PCL_GetPendingOrders.xsd"

        ' Adds the XML Schema instance namespace and a schema location of Config.XSDFileURL plus
        ' "/PCL_GetPendingOrders.xsd". The Replace matches only a bare root tag; if the tag
        ' differs, the text is sent unchanged.
        xmlText = xmlText.Replace("<evteRenCommand>", "<evteRenCommand xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:noNamespaceSchemaLocation = """ + xsdUrl + """>")

        Return xmlText

    End Function

    ''' <summary>
    ''' Reads fixed /OrderXMLDS/Order/... elements into the private properties, then writes a
    ''' one-row OrderXML document with Status Pending to a file named from OrderNumber with
    ''' extension .xml. A missing element makes Item(0) Nothing and throws. Properties already set
    ''' before that point keep their values, so an OrderId read earlier still gets an error
    ''' acknowledgement.
    ''' </summary>
    Private Sub GetOrderXML(ByVal sXML As String)

        Dim xOrderXML As XmlDocument = New XmlDocument()
        Dim xmlNodeList As XmlNodeList
        Dim dsOrderData As DataSet = New DataSet()

        Try
            xOrderXML.LoadXml(sXML)
            Dim xOrderElem As XmlElement = xOrderXML.DocumentElement

            ''Reading the data from XML file and settingh variables
            xmlNodeList = xOrderElem.SelectNodes("/OrderXMLDS/Order/OrderNumber")
            OrderNumber = xmlNodeList.Item(0).InnerText

            xmlNodeList = xOrderElem.SelectNodes("/OrderXMLDS/Order/OrderId")
            ' Once this succeeds, a later failure sends an error NotifyStatus for this id.
            OrderId = Convert.ToInt64(xmlNodeList.Item(0).InnerText)

            xmlNodeList = xOrderElem.SelectNodes("/OrderXMLDS/Order/RestaurantName")
            RestName = xmlNodeList.Item(0).InnerText

            xmlNodeList = xOrderElem.SelectNodes("/OrderXMLDS/Order/RestService")
            ServiceType = xmlNodeList.Item(0).InnerText

            xmlNodeList = xOrderElem.SelectNodes("/OrderXMLDS/Order/TotalAmt")
            OrderTotal = Convert.ToDecimal(xmlNodeList.Item(0).InnerText)

            xmlNodeList = xOrderElem.SelectNodes("/OrderXMLDS/Order/PaymentType")
            ModeOfPayment = xmlNodeList.Item(0).InnerText

            xmlNodeList = xOrderElem.SelectNodes("/OrderXMLDS/Order/DueOnDateforRest")
            DueOnDateforRest = xmlNodeList.Item(0).InnerText.Trim()

            xmlNodeList = xOrderElem.SelectNodes("/OrderXMLDS/Order/DueOnTimeforRest")
            DueOnTimeforRest = xmlNodeList.Item(0).InnerText.Trim()

            xmlNodeList = xOrderElem.SelectNodes("/OrderXMLDS/Order/OrderTimeSelection")
            ' Convert.ToInt16 throws on values outside the Int16 range or on non-numeric text,
            ' which fails the whole order.
            OrderTimeSelection = Convert.ToInt16(xmlNodeList.Item(0).InnerText.Trim())

            xmlNodeList = xOrderElem.SelectNodes("/OrderXMLDS/Order/ConfirmationCode")
            ConfirmationCode = xmlNodeList.Item(0).InnerText.Trim()

            xmlNodeList = xOrderElem.SelectNodes("/OrderXMLDS/Order/TimeOutAt")
            ' Parsed with the en-US culture; the text must be a month/day/year date with a 12-hour
            ' time and AM/PM. Any other layout throws FormatException.
            TimeOutAt = DateTime.ParseExact(xmlNodeList.Item(0).InnerText.Trim(), "M/d/yyyy h:mm:ss tt", New CultureInfo("en-us"))

            xmlNodeList = xOrderElem.SelectNodes("/OrderXMLDS/Order/SendType")
            SendType = xmlNodeList.Item(0).InnerText.Trim()

            ''Create XML document using DataSet object.
            dsOrderData.DataSetName = "OrderXML"
            dsOrderData.Tables.Add("OrderData")

            ' The columns are typed, so each value keeps its parsed type in the saved XML;
            ' TimeOutAt, for example, is written as a DateTime.
            dsOrderData.Tables(0).Columns.Add(New DataColumn("OrderId", Type.[GetType]("System.Int64")))
            dsOrderData.Tables(0).Columns.Add(New DataColumn("OrderNumber", Type.[GetType]("System.String")))
            dsOrderData.Tables(0).Columns.Add(New DataColumn("RestName", Type.[GetType]("System.String")))
            dsOrderData.Tables(0).Columns.Add(New DataColumn("ServiceType", Type.[GetType]("System.String")))
            dsOrderData.Tables(0).Columns.Add(New DataColumn("OrderTotal", Type.[GetType]("System.Decimal")))
            dsOrderData.Tables(0).Columns.Add(New DataColumn("ModeOfPayment", Type.[GetType]("System.String")))
            dsOrderData.Tables(0).Columns.Add(New DataColumn("DueOnDateforRest", Type.[GetType]("System.String")))
            dsOrderData.Tables(0).Columns.Add(New DataColumn("DueOnTimeforRest", Type.[GetType]("System.String")))
            dsOrderData.Tables(0).Columns.Add(New DataColumn("OrderTimeSelection", Type.[GetType]("System.Int16")))
            dsOrderData.Tables(0).Columns.Add(New DataColumn("ConfirmationCode", Type.[GetType]("System.String")))
            dsOrderData.Tables(0).Columns.Add(New DataColumn("TimeOutAt", Type.[GetType]("System.DateTime")))
            dsOrderData.Tables(0).Columns.Add(New DataColumn("Status", Type.[GetType]("System.String")))
            dsOrderData.Tables(0).Columns.Add(New DataColumn("SendType", Type.[GetType]("System.String")))

            Dim drEach As DataRow = dsOrderData.Tables(0).NewRow()
            drEach.Item("OrderId") = OrderId
            drEach.Item("OrderNumber") = OrderNumber
            drEach.Item("RestName") = RestName
            drEach.Item("ServiceType") = ServiceType
            drEach.Item("OrderTotal") = OrderTotal
            drEach.Item("ModeOfPayment") = ModeOfPayment
            drEach.Item("DueOnDateforRest") = DueOnDateforRest
            drEach.Item("DueOnTimeforRest") = DueOnTimeforRest
            drEach.Item("OrderTimeSelection") = OrderTimeSelection
            drEach.Item("ConfirmationCode") = ConfirmationCode
            drEach.Item("TimeOutAt") = TimeOutAt
            ' Status is always written as "Pending", matching the status AddOrderToQ receives.
            drEach.Item("Status") = "Pending"
            drEach.Item("SendType") = SendType

            dsOrderData.Tables(0).Rows.Add(drEach)

            ' sXML is ByVal, so reusing it for the summary XML leaves the caller's reply string
            ' unchanged.
            sXML = dsOrderData.GetXml()

            FileIO.SaveFileOnDisk(OrderNumber, ".xml", sXML)
        Catch ex As Exception
            CommonClass.CreateErrorLog(ex)
            ' Rethrows after logging so processCommand's typed handlers still choose the return
            ' value and NotifyStatus.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Left empty; this command handles its reply inside processCommand.
    ''' </summary>
    Public Overrides Sub parseResponse(ByVal cmdXML As String)

    End Sub

#End Region

    ''' <summary>
    ''' Reads Data/EventId and Data/EventDescription under an evteRenCommand root and returns only
    ''' the description. A non-numeric EventId or a missing element throws, which processCommand's
    ''' handlers report.
    ''' </summary>
    Private Function GetEventDescription(ByVal sXML As String) As String
        Dim xClientXML As XmlDocument = New XmlDocument()
        Dim xmlNodeList As XmlNodeList

        Dim eventId As Int16

        Dim description As String = String.Empty

        xClientXML.LoadXml(sXML)

        Dim xElem As XmlElement = xClientXML.DocumentElement

        xmlNodeList = xElem.SelectNodes("/evteRenCommand/Data/EventId")
        eventId = CType(xmlNodeList.Item(0).InnerText, Short)
        xmlNodeList = xElem.SelectNodes("/evteRenCommand/Data/EventDescription")
        description = xmlNodeList.Item(0).InnerText

        Return description

    End Function

End Class
