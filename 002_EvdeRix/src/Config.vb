Namespace Global.RestAdminBL

    ''' <summary>
    ''' The client's settings, shared by every form. Each field is one column of
    ''' CONFIG\ConfigSettings.xml under the data folder: CommonTasks.ReadConfig loads them and
    ''' SaveConfigSettings / Update write them all back.
    ''' </summary>
    Public Class Config
        ''' <summary>
        ''' Each field must stay a Public Shared String. CreateConfigSettingsDataset turns every
        ''' public shared field into a column, and ReadConfig writes the saved text back with
        ''' SetValue, so a field of another type could not be loaded. Renaming a field renames its
        ''' column, so a file saved earlier no longer fills it and the default stays.
        ''' </summary>
        Public Shared UserId As String = ""
        Public Shared Password As String = ""
        ''' <summary>
        ''' SetVersionDetails posts to PostUrl and appends "/PCL_SetVersionDetails.xsd" to
        ''' XSDFileURL, so both must be loaded by ReadConfig first.
        ''' </summary>
        Public Shared PostUrl As String = ""
        Public Shared XSDFileURL As String = ""
        Public Shared XSLforHTML As String = ""
        Public Shared XSLforPDF As String = ""
        ''' <summary>
        ''' btnConfigDetail_Click re-initialises the connection only when this value, upper-cased,
        ''' is not "UNDEFINED".
        ''' </summary>
        Public Shared ClientLocationId As String = ""
        Public Shared ClientMachineId As String = ""
        Public Shared ClientIP As String = ""
        ''' <summary>
        ''' DefaultPrinter, DisplayConnectivityStatus and JabberNetworkHost have no initializer, so
        ''' they hold Nothing rather than "" until they are set or loaded. DefaultPrinter is made
        ''' the Windows default printer while orders print.
        ''' </summary>
        Public Shared DefaultPrinter As String
        Public Shared DefaultPrinterPort As String = ""
        Public Shared DefaultPrinterDriver As String = ""
        ''' <summary>
        ''' frmConfirmOrders reads this with CInt and caps it at 3, so "1" prints one copy and "5"
        ''' prints three.
        ''' </summary>
        Public Shared NumOfCopies As String = "1"
        ''' <summary>
        ''' DisplayOrderOnUI reads TotalTimeOut and WTO with Convert.ToInt64 as milliseconds. For
        ''' example, "300000" gives an order five minutes to be confirmed.
        ''' </summary>
        Public Shared TotalTimeOut As String = ""
        Public Shared WTO As String = ""
        Public Shared StopReceivingOrders As String = ""
        Public Shared PrinterStatusInterval As String = ""
        Public Shared PollingInterval As String = ""
        Public Shared PendingOrderInterval As String = ""
        Public Shared StatusDisplayInterval As String = ""
        ''' <summary>
        ''' Flags are text compared with the exact lowercase "true", as HiddenMode and
        ''' FlagAlwaysMaximized are, so a saved "True" counts as off.
        ''' </summary>
        Public Shared AutoConfirm As String = "false"
        Public Shared AutoCheckOrders As String = ""
        Public Shared HiddenMode As String = "false"
        Public Shared FlagAlwaysMaximized As String = ""
        Public Shared FlagOpenSettingForm As String = ""
        Public Shared SOUND_ON As String = "false"
        Public Shared SOUND_TYPE As String = "1"
        Public Shared BeepWOConnectivity As String = "false"
        Public Shared PrintWOConnectivity As String = "false"
        Public Shared DisplayConnectivityStatus As String
        ''' <summary>
        ''' DisplayOrderOnUI overwrites this with the restaurant name of an incoming order whenever
        ''' the two differ, and saves it at once through Update.
        ''' </summary>
        Public Shared RestaurantName As String = ""
        Public Shared IMSenderUserName As String = ""
        Public Shared IMServerIP As String = ""
        Public Shared IMRegistrationKey As String = ""
        Public Shared JabberServerName As String = ""
        Public Shared JabberNetworkHost As String
        Public Shared JabberSenderName As String = ""
        Public Shared AdminUsername As String = ""
        Public Shared AdminPassword As String = ""
        Public Shared AdminWebServiceURL As String = ""
        Public Shared AdminTokenId As String = ""
        Public Shared AppName As String = ""
        Public Shared POSCatchURL As String = ""
        Public Shared ServerIP As String = ""
        Public Shared Port As String = ""
        Public Shared EmployeeId As String = "1"
        Public Shared AddOnPLU As String = ""
        Public Shared CommentPLU As String = ""
        Public Shared PickupPLU As String = ""
        Public Shared DeliveryPLU As String = ""
        Public Shared CashPLU As String = ""
        Public Shared CCPLU As String = ""
        Public Shared AddressPLU As String = ""
        Public Shared ChargePLU As String = ""
        Public Shared PhonePLU As String = ""
        Public Shared GroupPLU As String = ""
        Public Shared Customization As String = "false"
        Public Shared SplInstrSizeIncreased As String = "no"
        ''' <summary>
        ''' PCLCMD_GetPosURLs fills MenuXmlUrl and MappingXmlUrl from the server's reply. They reach
        ''' the file only when SaveConfigSettings runs later.
        ''' </summary>
        Public Shared MenuXmlUrl As String = ""
        Public Shared MappingXmlUrl As String = ""
        Public Shared ConfigSavePath As String = ""
        Public Shared FileSavePath As String = ""
        Public Shared UserAgentString As String = ""
        ' Receipt layout read by MyPrintHandler and set in frmRcptPrntrSetup.
        Public Shared ReceiptFormat As String = "HTML"
        Public Shared ReceiptFont As String = "Courier New"
        Public Shared ReceiptLength As String = "0"
        Public Shared Landscape As String = "False"
        Public Shared TopMargin As String = "10"
        Public Shared BottomMargin As String = "10"
        Public Shared LeftMargin As String = "10"
        Public Shared RightMargin As String = "10"
        Public Shared ItemChars As String = "24"
        Public Shared AddOnChars As String = "22"
        Public Shared XValueMenuItemName As String = "40"
        Public Shared XValueAmt As String = "35"
        Public Shared SubTotal As String = "210"
        Public Shared RectangleWidthXValueMenuItemName As String = "170"
        Public Shared TruncateItemNames As String = "false"
        Public Shared NameOfThePerson As String = "Name:"
        Public Shared LineAboveSubTotal As String = "------------------------------"
        Public Shared LineAboveCashTotal As String = "------------------------------"
        Public Shared LineBelowCashTotal As String = "=============================="
        Public Shared CashTotalString As String = " Total"

        ''' <summary>
        ''' WriteXml does not create folders, so the CONFIG folder is made first. The whole file is
        ''' replaced by the current value of every field, not just the changed ones.
        ''' </summary>
        Public Shared Sub SaveConfigSettings()
            IO.Directory.CreateDirectory(CommonTasks.GetDataStartupPath() & "CONFIG")
            ' No schema is written, so ReadConfig reads every column back as text, which matches
            ' the String fields.
            CommonTasks.CreateConfigSettingsDataset().WriteXml(CommonTasks.GetDataStartupPath() & "CONFIG\ConfigSettings.xml")
        End Sub

        Public Shared Sub Update()
            ' Update only delegates to SaveConfigSettings. Callers use it after changing a field
            ' in memory.
            SaveConfigSettings()
        End Sub
    End Class

End Namespace
