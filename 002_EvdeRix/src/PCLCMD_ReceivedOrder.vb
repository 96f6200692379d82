Public Class PCLCMD_ReceivedOrder
    Inherits I_PCLCMD

    Public Overrides ReadOnly Property CommandName() As String
        Get
            Return "ReceivedOrder"
        End Get
    End Property

    Public Overrides Sub parseResponse(ByVal cmdXML As String)

    End Sub

    Public Overrides Function processCommand(ByVal iOrderId As Int64, ByVal sNotifyStatus As String) As String
        Dim sXML As String = String.Empty
        Dim cmdXML As String = String.Empty
        Dim cmdResponseXML As String = String.Empty

        sXML = PrepareXML(iOrderId, sNotifyStatus)

        cmdResponseXML = WelmeLia.Transform.PostXML(Config.PostUrl.ToString(), sXML, "text/xml")

        Return cmdResponseXML

    End Function

    Private Function PrepareXML(ByVal iOrderId As Int64, ByVal sNotifyStatus As String) As String
        Dim cmdXML As String = String.Empty
        Dim cmdDS As DataSet = New DataSet()
        Dim cmdDT As DataTable
        Dim cmdDR As DataRow
        Dim xmlText As String = String.Empty

        cmdDS.DataSetName = "evteRenCommand"
        cmdDT = I_PCLCMD.GetHeaderInformation("OrderReceivedStatus")
        cmdDS.Tables.Add(cmdDT)
        cmdDS.Tables(0).TableName = "HeaderInformation"

        cmdDS.Tables.Add("Data")
        cmdDS.Tables(1).Columns.Add(New DataColumn("OrderId", Type.[GetType]("System.Int64")))
        cmdDS.Tables(1).Columns.Add(New DataColumn("NotifyStatus", Type.[GetType]("System.String")))
        cmdDR = cmdDS.Tables(1).NewRow()
        cmdDR("OrderId") = iOrderId
        cmdDR("NotifyStatus") = sNotifyStatus
        cmdDS.Tables(1).Rows.Add(cmdDR)

        cmdDT = I_PCLCMD.GetErrorInformation(0, "")
        cmdDS.Tables.Add(cmdDT)
        cmdDS.Tables(2).TableName = "Error"

        xmlText = cmdDS.GetXml()
        cmdXML = String.Empty

        Dim xsdUrl As String = String.Empty
        xsdUrl = Config.XSDFileURL
        xsdUrl += "/PCL_ReceivedOrder.xsd"
        cmdXML = xmlText.Replace("<evteRenCommand>", "<evteRenCommand xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:noNamespaceSchemaLocation = """ + xsdUrl + """>")

        Return cmdXML
    End Function

End Class
