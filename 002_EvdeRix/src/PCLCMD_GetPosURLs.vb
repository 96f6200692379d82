Imports System.Net

''' <summary>
''' Asks the server for one point-of-sale setting: "RestaurantLocationId" returns the id;
''' "MenuURL" and "MappingURL" are kept in Config.MenuXmlUrl / Config.MappingXmlUrl and give
''' "Success". Otherwise the server's error text is returned.
''' </summary>
Public Class PCLCMD_GetPosURLs
    Inherits I_PCLCMD

#Region "Public Methods"
    Public Overrides ReadOnly Property CommandName() As String
        Get
            Return "GetPosURLs"
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base member instead of overriding it, so this version runs only when
    ''' called through a PCLCMD_GetPosURLs reference. The credentials and machine id come from the
    ''' parameters, not from Config.
    ''' </summary>
    Public Shadows Function processCommand(ByVal xsdUrl As String, ByVal postUrl As String, ByVal userId As String, ByVal password As String,
                                           ByVal urlType As String, ByVal configVersion As String, ByVal machineId As String) As String
        Dim cmdDS As DataSet = New DataSet()
        cmdDS.DataSetName = "evteRenCommand"
        cmdDS.Tables.Add(I_PCLCMD.GetHeaderInformation(CommandName()))
        cmdDS.Tables(0).TableName = "HeaderInformation"
        ' Assigning these three cells needs the header table from GetHeaderInformation to already
        ' have those columns and at least one row; otherwise it throws.
        cmdDS.Tables(0).Rows(0)("ClientMachineId") = machineId
        cmdDS.Tables(0).Rows(0)("UserId") = userId
        cmdDS.Tables(0).Rows(0)("Password") = password

        cmdDS.Tables.Add("Data")
        cmdDS.Tables(1).Columns.Add("URLType")
        cmdDS.Tables(1).Columns.Add("ConfigVersion")
        cmdDS.Tables(1).Rows.Add(urlType, configVersion)

        cmdDS.Tables.Add(I_PCLCMD.GetErrorInformation(0, ""))
        cmdDS.Tables(2).TableName = "Error"

        Dim cmdXML As String = cmdDS.GetXml().Replace("<evteRenCommand>", "<evteRenCommand xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:noNamespaceSchemaLocation = """ + xsdUrl + "/PCL_GetPosURLs.xsd" + """>")
        ' This process-wide setting makes the POST send its body at once, without waiting for an
        ' HTTP 100-Continue reply.
        System.Net.ServicePointManager.Expect100Continue = False
        Dim response As New DataSet()
        response.ReadXml(New IO.StringReader(WelmeLia.Transform.PostXML(postUrl, cmdXML, "text/xml")))

        ' The reply counts as success only if its Data table has a column named exactly as urlType
        ' and the first row's value there is non-empty.
        If response.Tables.Contains("Data") AndAlso response.Tables("Data").Columns.Contains(urlType) AndAlso response.Tables("Data").Rows(0)(urlType).ToString() <> "" Then
            Dim value As String = response.Tables("Data").Rows(0)(urlType).ToString()
            Select Case urlType
                Case "MenuURL"
                    Config.MenuXmlUrl = value
                Case "MappingURL"
                    Config.MappingXmlUrl = value
                ' For any other type, such as "RestaurantLocationId", the value itself is returned
                ' and Config is left unchanged.
                Case Else
                    Return value
            End Select
            Return "Success"
        End If
        ' If the reply has no Error table, the EventDescription of its last table is used instead.
        ' A reply with neither throws to the caller.
        If response.Tables.Contains("Error") Then Return response.Tables("Error").Rows(0)("ErrorDescription").ToString()
        Return response.Tables(response.Tables.Count - 1).Rows(0)("EventDescription").ToString()
    End Function

    Public Overrides Sub parseResponse(ByVal cmdXML As String)

    End Sub
#End Region

End Class
