Imports System.Net

''' <summary>
''' Tells the server which version the client now runs, after an upgrade.
''' </summary>
Public Class PCLCMD_SetVersionDetails
    Inherits I_PCLCMD

#Region "Public Methods"
    ''' <summary>
    ''' Identifies this command in the header.
    ''' </summary>
    Public Overrides ReadOnly Property CommandName() As String
        Get
            Return "SetVersionDetails"
        End Get
    End Property

    ''' <summary>
    ''' The server's reply text is returned as-is, without parsing. The address comes from
    ''' Config.PostUrl.
    ''' </summary>
    Public Shadows Function processCommand(ByVal dblVersion As Double) As String
        System.Net.ServicePointManager.Expect100Continue = False
        Return WelmeLia.Transform.PostXML(Config.PostUrl.ToString(), PrepareXML(dblVersion), "text/xml")
    End Function

    Private Function PrepareXML(ByVal dblVersion As Double) As String
        Dim cmdDS As DataSet = New DataSet()
        cmdDS.DataSetName = "evteRenCommand"
        cmdDS.Tables.Add(I_PCLCMD.GetHeaderInformation(CommandName()))
        cmdDS.Tables(0).TableName = "HeaderInformation"

        cmdDS.Tables.Add("Data")
        cmdDS.Tables(1).Columns.Add("Version")
        ' The invariant culture writes 2.5 as "2.5", never "2,5", on machines with a comma as the
        ' decimal separator.
        cmdDS.Tables(1).Rows.Add(dblVersion.ToString(Globalization.CultureInfo.InvariantCulture))

        cmdDS.Tables.Add(I_PCLCMD.GetErrorInformation(0, ""))
        cmdDS.Tables(2).TableName = "Error"

        ' No header cells are overwritten here, so the header holds what GetHeaderInformation
        ' returns.
        Dim xsdUrl As String = Config.XSDFileURL & "/PCL_SetVersionDetails.xsd"
        Return cmdDS.GetXml().Replace("<evteRenCommand>", "<evteRenCommand xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:noNamespaceSchemaLocation = """ + xsdUrl + """>")
    End Function

    Public Overrides Sub parseResponse(ByVal cmdXML As String)

    End Sub
#End Region

End Class
