''' <summary>
''' Acknowledges an order to the server: processCommand builds an OrderReceivedStatus command
''' carrying the order id and a status text through PrepareXML, posts it to Config.PostUrl and
''' returns the raw reply.
''' </summary>
Public Class PCLCMD_ReceivedOrder
    Inherits I_PCLCMD

    Public Overrides ReadOnly Property CommandName() As String
        Get
            Return "ReceivedOrder"
        End Get
    End Property

    Public Overrides Sub parseResponse(ByVal cmdXML As String)

    End Sub

    ''' <summary>
    ''' Exceptions from the post are not caught here, so they reach the caller.
    ''' </summary>
    Public Overrides Function processCommand(ByVal iOrderId As Int64, ByVal sNotifyStatus As String) As String
        Dim sXML As String = PrepareXML(iOrderId, sNotifyStatus)

        Return WelmeLia.Transform.PostXML(Config.PostUrl.ToString(), sXML, "text/xml")

    End Function

    Private Function PrepareXML(ByVal iOrderId As Int64, ByVal sNotifyStatus As String) As String
        Dim cmdDS As DataSet = New DataSet()
        Dim cmdDT As DataTable
        Dim cmdDR As DataRow

        cmdDS.DataSetName = "evteRenCommand"
        ' The header uses OrderReceivedStatus rather than CommandName's value.
        cmdDT = I_PCLCMD.GetHeaderInformation("OrderReceivedStatus")
        cmdDS.Tables.Add(cmdDT)
        cmdDS.Tables(0).TableName = "HeaderInformation"

        cmdDS.Tables.Add("Data")
        ' Data holds one typed row, for example OrderId 42 and NotifyStatus "Success".
        cmdDS.Tables(1).Columns.Add(New DataColumn("OrderId", Type.[GetType]("System.Int64")))
        cmdDS.Tables(1).Columns.Add(New DataColumn("NotifyStatus", Type.[GetType]("System.String")))
        cmdDR = cmdDS.Tables(1).NewRow()
        cmdDR("OrderId") = iOrderId
        cmdDR("NotifyStatus") = sNotifyStatus
        cmdDS.Tables(1).Rows.Add(cmdDR)

        cmdDT = I_PCLCMD.GetErrorInformation(0, "")
        cmdDS.Tables.Add(cmdDT)
        cmdDS.Tables(2).TableName = "Error"

        Dim xsdUrl As String = Config.XSDFileURL & "/PCL_ReceivedOrder.xsd"
        ' Adds the schema location Config.XSDFileURL plus "/PCL_ReceivedOrder.xsd"; the Replace
        ' matches only a bare root tag.
        Return cmdDS.GetXml().Replace("<evteRenCommand>", "<evteRenCommand xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:noNamespaceSchemaLocation = """ + xsdUrl + """>")
    End Function

End Class
