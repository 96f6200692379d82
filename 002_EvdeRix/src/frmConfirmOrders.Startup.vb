Imports System.IO
Imports System.Xml
Imports System.Threading

Partial Public Class frmConfirmOrders
    Inherits System.Windows.Forms.Form

#Region "Subroutines"

    ''' <summary>
    ''' Loads OrderMaster.xml into a DataSet, overwrites Date and OrderCount on the last row of the
    ''' first table, and writes that table back to the same path. Every path, including failures,
    ''' returns 0, so callers learn nothing from the return value.
    ''' </summary>
    Public Shared Function UpdateOrderCountXML(ByVal strDate As String, ByVal intCount As Integer)
        Dim ds As New DataSet
        Dim strPath As String
        strPath = GetDataStartupPath() & "DATA\CountMaster\OrderMaster.xml"

        Try
            ' If the file is absent, the DataSet keeps no tables, so the Tables(0) access below
            ' throws. The general handler only logs that, and nothing is written.
            If File.Exists(strPath) Then
                ds.ReadXml(strPath)
            End If
            ' Only the newest row changes: with three rows, index 2 gets the new date and count
            ' while rows 0 and 1 keep theirs. An empty table gives -1 here, and the row indexer
            ' throws into the logging handler.
            Dim intRowCnt = ds.Tables(0).Rows.Count - 1
            ds.Tables(0).Rows(intRowCnt)("Date") = strDate
            ds.Tables(0).Rows(intRowCnt)("OrderCount") = intCount

            ' Marks the edits as committed at row, table and DataSet level before the renames and
            ' the write.
            ds.Tables(0).Rows(intRowCnt).AcceptChanges()
            ds.Tables(0).AcceptChanges()
            ds.AcceptChanges()

            ds.DataSetName = "OrderMast"
            ds.Tables(0).TableName = "OrderDetails"
            ' ToTable copies the table through its default view, which has no filter or sort set
            ' here, so every row is written. WriteSchema embeds the column schema in the file.
            ds.Tables(0).DefaultView.ToTable.WriteXml(strPath, System.Data.XmlWriteMode.WriteSchema)
        Catch ex As UnauthorizedAccessException
            MessageBox.Show("Application does not have write permission. Please enable write permission to c:/alroNex folder, its sub-folders and files.", "Permission Issue", MessageBoxButtons.OK)
        Catch ex As Exception
            CreateErrorLog(ex)
        End Try

        Return 0
    End Function


    ''' <summary>
    ''' Rebuilds shared counters from OrderMaster.xml. intNoOfOrdersinLast7days becomes the sum of
    ''' OrderCount over all rows, and strCurDate and intCurOrderCnt take the last row's values. For
    ''' counts 4, 0 and 7 the total is 11 and the current count is 7. Returns 0 in every case.
    ''' </summary>
    Public Shared Function ReadOrderCountXML()
        Dim ds As New DataSet
        Dim strPath As String
        strPath = GetDataStartupPath() & "DATA\CountMaster\OrderMaster.xml"
        Dim xmlDoc As New Xml.XmlDocument

        Dim x As Integer
        Try
            ' Load throws on a missing or malformed file before the counters are reset. The
            ' handler only logs it, so the shared fields keep whatever a previous call left in
            ' them.
            xmlDoc.Load(strPath)
            ds.ReadXml(strPath)
            Dim intRowCnt = ds.Tables(0).Rows.Count - 1

            ' The total is zeroed before summing so repeated calls do not add onto an earlier
            ' run's total.
            intNoOfOrdersinLast7days = 0

            For x = 0 To ds.Tables(0).Rows.Count - 1
                ' Convert.ToInt32 throws on a DBNull or non-numeric OrderCount. The loop then
                ' stops with a partial total, and the exception is only logged.
                intNoOfOrdersinLast7days = intNoOfOrdersinLast7days + Convert.ToInt32(ds.Tables(0).Rows(x)("OrderCount"))
                ' The current date and count are captured on the final pass only. With no rows the
                ' loop never runs, so the total stays 0 and the current values stay as they were.
                If x = intRowCnt Then
                    strCurDate = Convert.ToString(ds.Tables(0).Rows(intRowCnt)("Date"))
                    intCurOrderCnt = Convert.ToInt32(ds.Tables(0).Rows(intRowCnt)("OrderCount"))
                End If

            Next

        Catch ex As Exception
            CreateErrorLog(ex)
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Serialises a freshly built config DataSet to CONFIG\ConfigSettings.xml, the same file whose
    ''' existence the Load handler uses to decide between downloading and reading settings.
    ''' </summary>
    Private Sub CreateConfigSettingsXmlFiles()
        Dim configsettingsdataset As DataSet = CreateConfigSettingsDataset()
        configsettingsdataset.WriteXml(GetDataStartupPath() & "\CONFIG\ConfigSettings.xml")
    End Sub

    Private Sub CreateDirectoryForOrders()
        ' Creates the ORDER folder under the data-files path only when it is missing. Any failure
        ' here propagates to the caller's handler.
        If Not System.IO.Directory.Exists(GetStartupPathForDataFiles() & "ORDER") Then
            System.IO.Directory.CreateDirectory(GetStartupPathForDataFiles() & "ORDER")
        End If
    End Sub

    Private Sub CreateDataDirectory()
        If Not System.IO.Directory.Exists(GetDataStartupPath() & "DATA") Then
            System.IO.Directory.CreateDirectory(GetDataStartupPath() & "DATA")
        End If
    End Sub

    ''' <summary>
    ''' Creates the CONFIG folder under the data startup path. An IOException is shown and logged
    ''' and does not reach the caller, while other exceptions propagate to Load's handler.
    ''' </summary>
    Private Sub CreateFolderForConfigSettings()
        Dim dirInfo As System.IO.DirectoryInfo

        Try
            dirInfo = New DirectoryInfo(GetDataStartupPath() & "CONFIG")
            If dirInfo.Exists = False Then
                dirInfo.Create()
            End If
        Catch ex As System.IO.IOException
            MessageBox.Show("Unable to create directory for Config data...", "Online Orders", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CreateErrorLog(ex)
        Finally
            dirInfo = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Copies the first row of the first table of a config DataSet into the shared Config fields,
    ''' assigning each cell straight from its Object value. Columns without a Contains check must
    ''' exist; a missing one throws, lands in the general handler, and leaves every later field
    ''' unassigned.
    ''' </summary>
    Private Sub InitConfig(ByVal configsettingsdataset As DataSet)
        Try
            ' FileSavePath comes from the local startup path, not from the settings row.
            Config.FileSavePath = GetDataStartupPath()
            Config.UserId = configsettingsdataset.Tables(0).Rows(0)("UserId")
            Config.Password = configsettingsdataset.Tables(0).Rows(0)("Password")
            Config.StopReceivingOrders = configsettingsdataset.Tables(0).Rows(0)("StopReceivingOrders")
            Config.WTO = configsettingsdataset.Tables(0).Rows(0)("WTO")
            Config.TotalTimeOut = configsettingsdataset.Tables(0).Rows(0)("TotalTimeOut")
            Config.PrinterStatusInterval = configsettingsdataset.Tables(0).Rows(0)("PrinterStatusInterval")
            Config.PollingInterval = configsettingsdataset.Tables(0).Rows(0)("PollingInterval")
            Config.PendingOrderInterval = configsettingsdataset.Tables(0).Rows(0)("PendingOrderInterval")
            Config.StatusDisplayInterval = configsettingsdataset.Tables(0).Rows(0)("StatusDisplayInterval")
            Config.FlagOpenSettingForm = configsettingsdataset.Tables(0).Rows(0)("FlagOpenSettingForm")
            Config.FlagAlwaysMaximized = configsettingsdataset.Tables(0).Rows(0)("FlagAlwaysMaximized")
            Config.PostUrl = configsettingsdataset.Tables(0).Rows(0)("PostUrl")
            Config.XSLforPDF = configsettingsdataset.Tables(0).Rows(0)("XSLforPDF")
            Config.XSLforHTML = configsettingsdataset.Tables(0).Rows(0)("XSLforHTML")
            Config.XSDFileURL = configsettingsdataset.Tables(0).Rows(0)("XSDFileURL")
            Config.AutoConfirm = configsettingsdataset.Tables(0).Rows(0)("AUTO_CONFIRM")
            Config.AutoCheckOrders = configsettingsdataset.Tables(0).Rows(0)("AUTO_CHECK_ORDERS")
            Config.HiddenMode = configsettingsdataset.Tables(0).Rows(0)("HIDDEN_MODE")
            Config.RestaurantName = configsettingsdataset.Tables(0).Rows(0)("RestaurantName")
            Config.NumOfCopies = configsettingsdataset.Tables(0).Rows(0)("NumOfCopies")
            ' The field is read from a column named IMSendeUserName, so the XML must use exactly
            ' that spelling.
            Config.IMSenderUserName = configsettingsdataset.Tables(0).Rows(0)("IMSendeUserName")
            Config.IMServerIP = configsettingsdataset.Tables(0).Rows(0)("IMServerIP")
            Config.IMRegistrationKey = configsettingsdataset.Tables(0).Rows(0)("IMRegistrationKey")
            Config.JabberServerName = configsettingsdataset.Tables(0).Rows(0)("JabberServerName")

            Config.JabberNetworkHost = configsettingsdataset.Tables(0).Rows(0)("JabberNetworkHost")
            Config.JabberSenderName = configsettingsdataset.Tables(0).Rows(0)("JabberSenderName")

            Config.SOUND_ON = configsettingsdataset.Tables(0).Rows(0)("SOUND_ON")
            Config.SOUND_TYPE = configsettingsdataset.Tables(0).Rows(0)("SOUND_TYPE")

            Config.AdminUsername = configsettingsdataset.Tables(0).Rows(0)("AdminUsername")

            Config.AdminPassword = configsettingsdataset.Tables(0).Rows(0)("AdminPassword")

            Config.AdminWebServiceURL = configsettingsdataset.Tables(0).Rows(0)("AdminWebServiceURL")

            Config.AppName = configsettingsdataset.Tables(0).Rows(0)("AppName")

            Config.POSCatchURL = configsettingsdataset.Tables(0).Rows(0)("POSCatchURL")

            Config.AdminTokenId = configsettingsdataset.Tables(0).Rows(0)("AdminTokenId")
            Config.ServerIP = configsettingsdataset.Tables(0).Rows(0)("ServerIP")
            Config.Port = configsettingsdataset.Tables(0).Rows(0)("Port")
            ' A settings table without an EmployeeId column gets the string "1".
            If configsettingsdataset.Tables(0).Columns.Contains("EmployeeId") Then
                Config.EmployeeId = configsettingsdataset.Tables(0).Rows(0)("EmployeeId")
            Else
                Config.EmployeeId = "1"
            End If

            ' The PLU fields are always blanked here, whatever the settings row holds.
            Config.AddOnPLU = ""
            Config.CommentPLU = ""
            Config.PickupPLU = ""
            Config.DeliveryPLU = ""
            Config.CashPLU = ""
            Config.CCPLU = ""
            Config.AddressPLU = ""
            Config.ChargePLU = ""
            Config.PhonePLU = ""
            Config.GroupPLU = ""

            ' ConfigSavePath points at the same CONFIG\ConfigSettings.xml location that Load
            ' checks at startup.
            Config.ConfigSavePath = GetDataStartupPath() & "CONFIG" & "\" & "ConfigSettings.xml"
            Config.ClientLocationId = configsettingsdataset.Tables(0).Rows(0)("ClientLocationId")
            ' The machine id comes from the C drive serial. In VB, "= Nothing" on a string is also
            ' true for an empty string, so both cases are logged and loading continues.
            Config.ClientMachineId = GetHardDiskSerialNo("C")
            If Config.ClientMachineId = Nothing Then
                UpdateErrorLog("Failed to get the Client Machine Id: InitConfig")
            End If
            ' These two columns are optional. When a column is absent, the Config field keeps
            ' whatever value it already had.
            If configsettingsdataset.Tables(0).Columns.Contains("DisplayConnectivityStatus") Then
                Config.DisplayConnectivityStatus = configsettingsdataset.Tables(0).Rows(0)("DisplayConnectivityStatus")
            End If
            If configsettingsdataset.Tables(0).Columns.Contains("UserAgentString") Then
                Config.UserAgentString = configsettingsdataset.Tables(0).Rows(0)("UserAgentString")
            End If

        Catch ex As System.Xml.XmlException
            CreateErrorLog(ex)
            MessageBox.Show("Exception occured in loading config settings XML file", "Online Orders", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.IOException
            MessageBox.Show("Unable to save Config file...", "Online Orders", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CreateErrorLog(ex)
        Catch ex As System.Security.SecurityException
            MessageBox.Show("Security Exception occured in saving config settings", "Online Orders", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CreateErrorLog(ex)
        Catch ex As Exception
            MessageBox.Show("Exception occured in saving config settings", "Online Orders", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CreateErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Downloads the config settings XML and parses it into a DataSet. The URL is the base plus
    ''' NCC/, then XMLVersion, then /ConfigSettings.xml. It is logged and posted with content type
    ''' text/xml. The status label reads "Connected to Staging Printer Server" unless the app
    ''' setting ConnectToPrinterServer equals 1, in which case it is cleared.
    ''' </summary>
    Private Function RetrieveConfigSettingsXML() As System.Data.DataSet
        Dim ConfigSettingsXMLResult As String
        Dim sURL As String = "http://printer.selraro.com/xml/"
        UcStatusBar1.lblPrinterServer.Text = "Connected to Staging Printer Server"

        ' Convert.ToInt32 of a missing app setting (Nothing) gives 0, which keeps the staging
        ' label. A non-numeric value throws FormatException to the caller.
        If Convert.ToInt32(System.Configuration.ConfigurationManager.AppSettings("ConnectToPrinterServer")) = 1 Then
            sURL = "http://printer.selraro.com/xml/"
            UcStatusBar1.lblPrinterServer.Text = ""
        End If
        sURL = sURL & "NCC" & "/" & XMLVersion & "/ConfigSettings.xml"
        ' This sets the TLS protocol for the whole process, not just this request.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        UpdateErrorLog(sURL)
        ConfigSettingsXMLResult = WelmeLia.Transform.Post(sURL, "text/xml")

        Dim strReader As StringReader = New StringReader(ConfigSettingsXMLResult)
        Dim dsConfigSettings As New DataSet
        Dim readerSettings As New XmlReaderSettings
        ' Prohibiting DTDs and clearing the resolver means no external document is fetched while
        ' parsing. A response containing a DTD throws XmlException, which reaches Load's
        ' XmlException handler.
        readerSettings.DtdProcessing = DtdProcessing.Prohibit
        readerSettings.XmlResolver = Nothing
        ' The method either returns a populated DataSet or throws, so the IsNot Nothing test in
        ' Load passes whenever no exception occurred.
        dsConfigSettings.ReadXml(XmlReader.Create(strReader, readerSettings))
        Return dsConfigSettings
    End Function

    ''' <summary>
    ''' Startup order matters. Settings are loaded first, downloaded when no local
    ''' ConfigSettings.xml exists and read locally otherwise, before the count file, timers, order
    ''' queue and Jabber setup, because those read Config and the shared counters.
    ''' </summary>
    Private Sub frmConfirmOrders_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ColorForm()

        Dim sampleOrderXml = "<OrderXMLDS>  <Order>    <OrderId>3205929</OrderId>    <OrderNumber>ETB_923</OrderNumber>    <RestLocationId>180</RestLocationId>    <CustId>10783889</CustId>    <CreatedOn>2014-10-15T07:52:37.877-05:00</CreatedOn>    <Status>1</Status>    <PreTaxAmt>1.2500</PreTaxAmt>    <TaxAmt>0.1100</TaxAmt>    <RestSrvcFee>0.0000</RestSrvcFee>    <TotalAmt>1.3600</TotalAmt>    <LookupPaymentTypeId>3</LookupPaymentTypeId>    <PaymentType>$$</PaymentType>    <CCExpDate>2014-10-15T00:00:00-05:00</CCExpDate>    <LookupRestServiceId>1</LookupRestServiceId>    <RestService>Pickup</RestService>    <DeliveryName>Jane Sample</DeliveryName>    <OrderTimeSelection>1</OrderTimeSelection>    <OrderDueOn>2014-10-15T11:30:00-05:00</OrderDueOn>    <SpecialInstructions>*** Test order please do not process ***</SpecialInstructions>    <LookupPartnerId>4</LookupPartnerId>    <CallCenter>false</CallCenter>    <LastChange>2014-10-15T07:52:37.877-05:00</LastChange>    <SessionId>1299345</SessionId>    <ChangeType>1</ChangeType>    <DeliveryTelephone>111-111-1111</DeliveryTelephone>    <IsFirstOrder>true</IsFirstOrder>    <ArchiveStatus>NEW</ArchiveStatus>    <orderTimeStamp>2014-10-15T07:56:49.463-05:00</orderTimeStamp>    <IPAddress>203.0.113.15</IPAddress>    <OrderSequence>2</OrderSequence>    <BrowserInfo>Mozilla/5.0 (Windows NT 6.1) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/37.0.2062.124 Safari/537.36</BrowserInfo>    <RestaurantName>Zendarex Sushi</RestaurantName>    <Addr1>100 Sample Street</Addr1>    <Addr2 />    <City>Sampletown</City>    <State>IL</State>    <ZIP>60000</ZIP>    <Fax>555-555-0101</Fax>    <email1>orders@restaurant.example</email1>    <Header>images/restimages/ab/zendarexSushi/header.jpg</Header>    <RestTelephone>555-555-0102</RestTelephone>    <Country>USA</Country>    <eMail>jane.sample@mail.example</eMail>    <FName>Jane</FName>    <LName>Sample</LName>    <Telephone>111-111-1111</Telephone>    <PaymentName>$$</PaymentName>    <PaymentDescription>Cash</PaymentDescription>    <due>Later Today</due>    <SendType>Send</SendType>    <LPEarned>0</LPEarned>    <CurrBalance>0</CurrBalance>    <BestNextCouponLPs>0</BestNextCouponLPs>    <isCouponDistributed>False</isCouponDistributed>    <BlackListFlag>0</BlackListFlag>    <ConfirmationCode>78</ConfirmationCode>    <CreatedOnDateforCust>Wednesday, October 15, 2014</CreatedOnDateforCust>    <CreatedOnTimeforCust>7:52:37 AM</CreatedOnTimeforCust>    <DueOnDateforCust>Wednesday, October 15, 2014</DueOnDateforCust>    <DueOnTimeforCust>11:30 AM</DueOnTimeforCust>    <CreatedOnDateforRest>10/15/2014</CreatedOnDateforRest>    <CreatedOnTimeforRest>7:52 AM</CreatedOnTimeforRest>    <DueOnDateforRest>10/15/2014</DueOnDateforRest>    <DueOnTimeforRest>11:30 AM</DueOnTimeforRest>    <TimeOutAt>10/15/2014 8:06:49 AM</TimeOutAt>    <OrderItem>      <OrderItemId>9753095</OrderItemId>      <OrderId>3205929</OrderId>      <MenuItemId>16361</MenuItemId>      <MenuCategoryId>2006</MenuCategoryId>      <MenuItemName>Sodas</MenuItemName>      <OrderItemType>0</OrderItemType>      <LookupPortionId>26</LookupPortionId>      <OrderItemDescription />      <OrderCategoryName>Beverages</OrderCategoryName>      <OrderQty>1</OrderQty>      <UnitPrice>1.2500</UnitPrice>      <Amt>1.2500</Amt>      <ItemMnemonic>NA</ItemMnemonic>      <PortionName />      <OrderItemAddOn>        <AddonName>Soda Choice</AddonName>        <OrderItemId>9753095</OrderItemId>        <MenuItemAddOnId>8869</MenuItemAddOnId>        <AddOnMnemonic>NA</AddOnMnemonic>        <MenuAddOnOption>          <OrderItemAddOnId>12791806</OrderItemAddOnId>          <OrderItemId>9753095</OrderItemId>          <MenuItemAddOnId>8869</MenuItemAddOnId>          <MenuAddOnOptionId>9346</MenuAddOnOptionId>          <OrderDetailType>0</OrderDetailType>          <AddOnName>Soda Choice</AddOnName>          <AddOnOptionName>Sprite</AddOnOptionName>          <AddOnOptionPortion>26</AddOnOptionPortion>          <AddOnOptionUnitPrice>0.0000</AddOnOptionUnitPrice>          <AddOnOptionQty>1</AddOnOptionQty>          <AddOnOptionAmt>0.0000</AddOnOptionAmt>          <AddOnOptionQualifier>0</AddOnOptionQualifier>          <AddOnOptionDefault>false</AddOnOptionDefault>          <AddOnOptionMnemonic>NA</AddOnOptionMnemonic>        </MenuAddOnOption>      </OrderItemAddOn>    </OrderItem>  </Order>  <WLCSettings>    <WLCID>8</WLCID>    <WLCName>CLOUD</WLCName>    <OrderingURL>www.selraro.us</OrderingURL>    <AdminURL>http://cloud.admin.selraro.com</AdminURL>    <PoweredBy>selraRo.com</PoweredBy>    <URLFeedBack>http://feedback.selraro.com/</URLFeedBack>    <PoweredByURL>http://www.selraRo.com</PoweredByURL>  </WLCSettings>  <eMailLink>    <ConfirmationURL>http://ping.selraro.com//CatcherPages/eMailLinkConfirmOrder.aspx?id=3205929&amp;code=78&amp;ctype=3</ConfirmationURL>    <NotificationType>3</NotificationType>    <FeedbackURL />  </eMailLink>  <MobileLink>    <Resend>http://ping.selraro.com//wap/MResend.aspx?id=3205929</Resend>    <ConfirmOrder>http://ping.selraro.com//wap/MConfirmOrder.aspx?id=3205929&amp;code=78</ConfirmOrder>  </MobileLink>  <iPhone>    <Resend>http://ping.selraro.com/wap/iResend.aspx?id=3205929</Resend>    <ConfirmOrder>http://ping.selraro.com/wap/iConfirmOrder.aspx?id=3205929&amp;code=78</ConfirmOrder>  </iPhone>  <Table7>    <Code>100</Code>    <Name>8.5X11 Printer</Name>    <Version>1.0</Version>    <Make>SYNSOFT</Make>    <ModelNumber>SYN01</ModelNumber>  </Table7></OrderXMLDS>"
        ' A built-in sample order document is passed to GetOrderXML before any settings are
        ' loaded.
        GetOrderXML(sampleOrderXml)
        Dim NextOrderDataRow As System.Data.DataRow

        Try
            Call IsAlreadyRunning()
            ' The local config file's absence marks a first run. The CONFIG, DATA and ORDER
            ' folders are created before the download, so later writes have somewhere to go.
            If Not File.Exists(GetDataStartupPath() & "\CONFIG\ConfigSettings.xml") Then
                CreateFolderForConfigSettings()
                CreateDataDirectory()
                CreateDirectoryForOrders()
                Dim ConfigSettingsDataSet As DataSet = RetrieveConfigSettingsXML()
                If ConfigSettingsDataSet IsNot Nothing Then
                    InitConfig(ConfigSettingsDataSet)
                End If
            Else
                ReadConfig()
            End If

            If Not File.Exists(GetDataStartupPath() & "DATA\IMMESSAGES\IMmessages.xml") Then
                CreateIMMessageXML()

            End If
            ' On first run the count file is created, given a row, then read. Otherwise it is only
            ' read. Either way, ReadOrderCountXML fills the order totals.
            If Not File.Exists(GetDataStartupPath() & "DATA\CountMaster\OrderMaster.xml") Then
                CreateOrderCountXML()
                AddOrderCountXML()
                ReadOrderCountXML()
            Else
                ReadOrderCountXML()
            End If

            SetDefaultPrinter()
        Catch ex As Net.WebException
            MessageBox.Show("Internet connection failed or Configuration Setup File not found.", "Online Orders", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CreateErrorLog(ex)
            MyBase.Dispose()
            Process.GetCurrentProcess.Kill()
        Catch ex As System.Xml.XmlException
            MessageBox.Show("Exception occured in loading config settings XML file", "Online Orders", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CreateErrorLog(ex)
        Catch ex As Exception
            CreateErrorLog(ex)
        End Try


        ' The pending-order timer stays off and strLastPolled is stamped with the current time.
        ' The internet heartbeat timer takes its interval from the CheckInternetHeartBeat app
        ' setting, converted from string at runtime.
        tmrGetPendingOrder.Enabled = False
        tmrGetPendingOrder.Stop()
        strLastPolled = Now()

        tmrInternetConn.Enabled = True
        tmrInternetConn.Interval = System.Configuration.ConfigurationManager.AppSettings("CheckInternetHeartBeat").ToString()
        tmrInternetConn.Start()

        tmrPollOrderQ.Enabled = False
        tmrPollOrderQ.Stop()
        tmrTest.Enabled = False
        tmrTest.Stop()
        frmUpdateSettings.TopMost = True
        ' The machine id is read again here into a form-level field. The location id is copied
        ' from Config, so it reflects whichever config path ran above.
        sClientMachineId = GetHardDiskSerialNo("C")
        If sClientMachineId = Nothing Then
            UpdateErrorLog("Failed to get client Machine Id: FormLoad")
        End If
        sClientLocationId = Config.ClientLocationId
        If sClientLocationId = Nothing Then
            UpdateErrorLog("Failed to get client Location Id: FormLoad")
        End If

        ' The order queue is filled from XML before the timer intervals are applied and before the
        ' first poll.
        Call OrderQ.fillQByXML()
        SetTimersInterval()

        ' Jabber is initialised only when the location id, compared in upper case, is not
        ' UNDEFINED.
        If sClientLocationId.ToUpper <> ("UNDEFINED") Then
            InitJabberNet()
        End If
        ' One poll runs immediately instead of waiting for the first tick. Then the next order is
        ' displayed; DisplayOrderOnUI is called even when NextOrder returns Nothing, and the
        ' status text is then set.
        tmrPollOrderQ.Enabled = True
        tmrPollOrderQ.Start()
        PollOrderQ()
        NextOrderDataRow = NextOrder()

        DisplayOrderOnUI(NextOrderDataRow)
        If IsNothing(NextOrderDataRow) Then
            lblStatus.Text = "No Order To Confirm"
        End If

        TrayMenu.Items(0).Enabled = False
        TrayMenu.Items(1).Enabled = True

        Refresh()
        tmrShowStatus.Start()
        tmrPrinterStatus.Start()
        tmrShowDateTime.Start()

        ' A form starting minimized is hidden unless FlagAlwaysMaximized is exactly "true". The
        ' comparison is case-sensitive, so "True" does not match. HiddenMode "true" always
        ' minimizes and hides the form.
        If FormWindowState.Minimized = WindowState Then
            If Config.FlagAlwaysMaximized <> "true" Then
                Me.Hide()
            End If
        End If
        If Config.HiddenMode = "true" Then
            WindowState = FormWindowState.Minimized
            Me.Hide()
        End If
        lblRestName.Text = Config.RestaurantName


        ' The same ConnectToPrinterServer rule as RetrieveConfigSettingsXML is applied again, so
        ' the label is set even when settings were read locally.
        UcStatusBar1.lblPrinterServer.Text = "Connected to Staging Printer Server"
        If Convert.ToInt32(System.Configuration.ConfigurationManager.AppSettings("ConnectToPrinterServer")) = 1 Then
            UcStatusBar1.lblPrinterServer.Text = ""
        End If

        Try
            UcMarquee1.Visible = False
            ' The version check runs only when the machine id, user id and password all differ
            ' from UNDEFINED. And evaluates all three, so a Nothing value throws into the empty
            ' handler.
            If Config.ClientMachineId.ToUpper <> ("UNDEFINED") And Config.UserId.ToUpper <> ("UNDEFINED") And Config.Password.ToUpper <> ("UNDEFINED") Then
                Dim GetVersionObj As New PCLCMD_GetVersionDetails()
                Dim strXML As String = GetVersionObj.processCommand()


                ' A reply containing GetPendingOrders_Response is skipped. Any other reply is
                ' parsed as a version DataSet.
                If Not strXML.Contains("GetPendingOrders_Response") Then
                    ' ASCIIEncoding replaces every non-ASCII character with '?' before the bytes
                    ' are read as XML.
                    Dim ascii As New System.Text.ASCIIEncoding
                    Dim versionStream As New MemoryStream(ascii.GetBytes(strXML))

                    Dim dsGetVersion As New DataSet
                    dsGetVersion.ReadXml(versionStream)

                    ' Both version cells are converted from strings to Double. A non-numeric value
                    ' throws, and the empty handler below absorbs it, as it does every other
                    ' failure in this block.
                    If dsGetVersion.Tables.Contains("Table") And dsGetVersion.Tables("Table").Rows.Count > 0 Then
                        Dim fCurrentVersion As Double = dsGetVersion.Tables("Table").Rows(0)("CurrentVersion").ToString()
                        Dim fNewVersion As Double = dsGetVersion.Tables("Table").Rows(0)("NewVersion").ToString()


                    End If
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
