Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports WelmeLia

''' <summary>
''' Base for server commands. Both processCommand overloads return an empty string unless a subclass
''' overrides them.
''' </summary>
Public MustInherit Class I_PCLCMD
    Public MustOverride ReadOnly Property CommandName() As String
    Public MustOverride Sub parseResponse(ByVal cmdXML As String)

    ''' <summary>
    ''' Process command to check for new orders
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function processCommand() As String
        Return ""
    End Function

    ''' <summary>
    ''' Process command to confirm or reject order
    ''' </summary>
    ''' <param name="iOrderId"></param>
    ''' <param name="sStatus"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function processCommand(ByVal iOrderId As Long, ByVal sStatus As String) As String
        Return ""
    End Function
    ''' <summary>
    ''' Header Information consistes of command name, IP address, machine Id, username and password
    ''' </summary>
    ''' <param name="sCommandName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetHeaderInformation(ByVal sCommandName As String) As DataTable

        ' Returns one row. The command name is whatever the caller passes, not CommandName.
        ' ClientMachineId joins the C drive serial and the location id; for example, "ABC1" and
        ' "7" give "ABC17".
        Dim dtHead As New DataTable
        dtHead.Columns.Add(New DataColumn("CommandName", Type.GetType("System.String")))
        dtHead.Columns.Add(New DataColumn("IPAddress", Type.GetType("System.String")))
        dtHead.Columns.Add(New DataColumn("ClientMachineId", Type.GetType("System.String")))
        dtHead.Columns.Add(New DataColumn("UserId", Type.GetType("System.String")))
        dtHead.Columns.Add(New DataColumn("Password", Type.GetType("System.String")))

        Dim drHead As DataRow = dtHead.NewRow()
        drHead("CommandName") = sCommandName
        drHead("IPAddress") = Config.ClientIP
        drHead("ClientMachineId") = CommonClass.GetHardDiskSerialNo("C") & Config.ClientLocationId
        drHead("UserId") = Config.UserId
        drHead("Password") = Config.Password
        dtHead.Rows.Add(drHead)

        Return dtHead

    End Function


    ''' <summary>
    ''' Error information consists of number and message
    ''' </summary>
    ''' <param name="iErrorNumber"></param>
    ''' <param name="sErrorDescription"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetErrorInformation(ByVal iErrorNumber As Integer, ByVal sErrorDescription As String) As DataTable

        ' ErrorNumber is an Int64 column fed from an Integer. Callers here always pass 0 and "" as
        ' an empty error block.
        Dim dtError As New DataTable
        dtError.Columns.Add(New DataColumn("ErrorNumber", Type.GetType("System.Int64")))
        dtError.Columns.Add(New DataColumn("ErrorDescription", Type.GetType("System.String")))

        Dim drError As DataRow = dtError.NewRow()
        drError("ErrorNumber") = iErrorNumber
        drError("ErrorDescription") = sErrorDescription
        dtError.Rows.Add(drError)

        Return dtError
    End Function

End Class


''' <summary>
''' This command class is used for client to check for new orders through service
''' </summary>
''' <remarks></remarks>
Public Class PCLCMD_CheckIM
    Inherits I_PCLCMD

    ''' <summary>
    ''' The command name that is sent to the server during the service call
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property CommandName() As String
        Get
            Return "CheckIM"
        End Get
    End Property

    Public Overrides Sub parseResponse(ByVal cmdXML As String)

    End Sub

    ''' <summary>
    ''' Posts XML to the server to check for new orders
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function processCommand() As String
        ' Returns the XML that was sent, not the server's reply; the result of PostXML is dropped.
        ' SecurityProtocol is a process-wide setting. ConfirmOrder does not set it before its own
        ' post.
        Dim sXMLData As String = String.Empty

        sXMLData = PrepareXML()
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        Transform.PostXML(Config.PostUrl.ToString, sXMLData, "text/xml")
        Return sXMLData
    End Function
    ''' <summary>
    ''' Prepare xml based on DataTable consisting of command name, machine Id, username, password, version no of the client
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrepareXML() As String
        Dim sXMLData As String = String.Empty
        Dim sXSDURL As String = String.Empty
        Dim cmdDS As New DataSet

        ' Table names will be - 1. HeaderInformation 2. Data 3. Error
        Dim oHeaderInformationDT As DataTable
        Dim oErrorDT As DataTable

        Dim oDataDR As DataRow

        cmdDS.DataSetName = "pAppCommand"

        'Creating a datatable for populating the header information
        oHeaderInformationDT = GetHeaderInformation("CheckIM")
        cmdDS.Tables.Add(oHeaderInformationDT)
        cmdDS.Tables(0).TableName = "HeaderInformation"

        ' Data gets no columns for this command, only one empty row.
        cmdDS.Tables.Add("Data")
        oDataDR = cmdDS.Tables(1).NewRow
        cmdDS.Tables(1).Rows.Add(oDataDR)

        oErrorDT = I_PCLCMD.GetErrorInformation(0, "")
        cmdDS.Tables.Add(oErrorDT)
        cmdDS.Tables(2).TableName = "Error"

        sXMLData = cmdDS.GetXml

        sXSDURL = Config.XSDFileURL
        sXSDURL &= "/PCL_GetPendingOrders.xsd"
        ' The Replace only matches the bare <pAppCommand> root that GetXml produces, adding the
        ' xsi namespace and schema location. A trailing slash on XSDFileURL would give a double
        ' slash before the file name.
        Return sXMLData.Replace("<pAppCommand>", "<pAppCommand xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:noNamespaceSchemaLocation = """ & sXSDURL & """>")
    End Function

End Class

''' <summary>
''' This is class used to return the data for the specific order id provided (when confirming orders)
''' </summary>
''' <remarks></remarks>
Public Class PCLCMD_ConfirmOrder
    Inherits I_PCLCMD
    ''' <summary>
    ''' has to be defined in every class as they are mandatory,sends command name to the remote sevrer
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property CommandName() As String
        Get
            Return "ConfirmOrder"
        End Get
    End Property

    ''' <summary>
    ''' Posts XML for the order associated with orderid to the server
    ''' </summary>
    ''' <param name="iOrderId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function processCommand(ByVal iOrderId As Long, ByVal sConfirmStatus As String, Optional ByVal sConfirmationCode As String = "") As String

        Dim sXMLData As String = String.Empty

        Try
            sXMLData = PrepareXML(iOrderId, sConfirmStatus, sConfirmationCode)
            Transform.PostXML(Config.PostUrl.ToString, sXMLData, "text/xml")
            Return sXMLData
        Catch Ex As Exception
            Throw Ex
        End Try

    End Function
    Public Overrides Function processCommand(ByVal iOrderId As Long, ByVal sConfirmStatus As String) As String
        Return processCommand(iOrderId, sConfirmStatus, "")
    End Function
    ''' <summary>
    ''' Prepares XML based on data table consisting of command: confirmorder,security information, and information like OrderId, ConfirmStatus, ConfirmationCode
    ''' </summary>
    ''' <param name="iOrderId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrepareXML(ByVal iOrderId As Long, ByVal sConfirmStatus As String, Optional ByVal sConfirmationCode As String = "") As String
        Dim sXMLData As String = String.Empty
        Dim cmdDS As New DataSet
        Dim oErrorDT As DataTable
        Dim oHeaderInformationDT As DataTable
        Dim oDataDR As DataRow
        Dim sXSDURL As String = String.Empty

        cmdDS.DataSetName = "pAppCommand"

        ' The header carries "setConfirmation", not the CommandName value "ConfirmOrder". This
        ' string is the only command name in the posted XML.
        oHeaderInformationDT = GetHeaderInformation("setConfirmation")
        cmdDS.Tables.Add(oHeaderInformationDT)
        cmdDS.Tables(0).TableName = "HeaderInformation"


        cmdDS.Tables.Add("Data")


        ' GetXml writes these elements in column order.
        cmdDS.Tables(1).Columns.Add(New DataColumn("OrderId", Type.GetType("System.Int64")))
        cmdDS.Tables(1).Columns.Add(New DataColumn("ConfirmStatus", Type.GetType("System.String")))
        cmdDS.Tables(1).Columns.Add(New DataColumn("ConfirmationCode", Type.GetType("System.String")))


        oDataDR = cmdDS.Tables(1).NewRow
        oDataDR("OrderId") = iOrderId
        oDataDR("ConfirmStatus") = sConfirmStatus
        ' An empty code is an empty string, not DBNull, so the ConfirmationCode element is still
        ' written.
        oDataDR("ConfirmationCode") = sConfirmationCode
        cmdDS.Tables(1).Rows.Add(oDataDR)


        oErrorDT = I_PCLCMD.GetErrorInformation(0, "")
        cmdDS.Tables.Add(oErrorDT)
        cmdDS.Tables(2).TableName = "Error"

        sXMLData = cmdDS.GetXml

        sXSDURL = Config.XSDFileURL
        sXSDURL &= "/PCL_ConfirmOrder.xsd"
        Return sXMLData.Replace("<pAppCommand>", "<pAppCommand xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:noNamespaceSchemaLocation = """ & sXSDURL & """>")
    End Function

    Public Overrides Sub parseResponse(ByVal cmdXML As String)

    End Sub
End Class
