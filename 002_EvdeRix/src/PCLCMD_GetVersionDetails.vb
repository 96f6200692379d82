Imports System.Net

Public Class PCLCMD_GetVersionDetails
    Inherits I_PCLCMD


#Region "Public Methods"
    Public Overrides ReadOnly Property CommandName() As String
        Get
            Return "GetVersionDetails"
        End Get
    End Property

    Public Shadows Function processCommand() As String

        Dim sXML As String = PrepareXML()
        'ignore when server is sending 100-Continue in response header. It Waits for client to send Request body.
        'Client already sent the Request body with Request Header. Just ignore client will wait for 100-continue
        System.Net.ServicePointManager.Expect100Continue = False
        Return WelmeLia.Transform.PostXML(Config.PostUrl.ToString(), sXML, "text/xml")

    End Function

    Private Function PrepareXML() As String
        Dim cmdDS As DataSet = New DataSet()
        Dim cmdDT As DataTable
        Dim cmdDR As DataRow

        cmdDS.DataSetName = "evteRenCommand"
        cmdDT = I_PCLCMD.GetHeaderInformation(CommandName())
        cmdDS.Tables.Add(cmdDT)
        cmdDS.Tables(0).TableName = "HeaderInformation"

        cmdDS.Tables.Add("Data")
        cmdDR = cmdDS.Tables(1).NewRow()
        cmdDS.Tables(1).Rows.Add(cmdDR)

        cmdDT = I_PCLCMD.GetErrorInformation(0, "")
        cmdDS.Tables.Add(cmdDT)
        cmdDS.Tables(2).TableName = "Error"

        Dim xsdUrl As String = Config.XSDFileURL & "/PCL_GetVersionDetails.xsd"
        Return cmdDS.GetXml().Replace("<evteRenCommand>", "<evteRenCommand xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:noNamespaceSchemaLocation = """ + xsdUrl + """>")

    End Function

    Public Overrides Sub parseResponse(ByVal cmdXML As String)

    End Sub
#End Region

End Class
