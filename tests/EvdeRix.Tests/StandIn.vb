Imports System.Net

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the stand-in server that stubs/services.sh starts on 127.0.0.1:18080: feeds orders,
''' reads back what the client sent, and gives each test a fresh data folder with the served config.
''' </summary>
Public Module StandIn
    Public Const Url As String = "http://127.0.0.1:18080/"

    Public Function Send(ByVal path As String, Optional ByVal body As String = "") As String
        Using client As New WebClient()
            client.Proxy = Nothing
            Return client.UploadString(Url & path, body)
        End Using
    End Function

    Public Function Log() As String
        Using client As New WebClient()
            client.Proxy = Nothing
            Return client.DownloadString(Url & "log")
        End Using
    End Function

    ''' <summary>Empties the data folder and loads the served ConfigSettings.xml into Config, as a first run does.</summary>
    Public Sub FreshConfig()
        If Directory.Exists(CommonTasks.GetDataStartupPath()) Then Directory.Delete(CommonTasks.GetDataStartupPath(), True)
        Dim ds As New DataSet()
        ds.ReadXml(New StringReader(Send("xml/NCC/1.0/ConfigSettings.xml")))
        For Each column As DataColumn In ds.Tables(0).Columns
            Dim field = GetType(Config).GetField(column.ColumnName)
            If field IsNot Nothing Then field.SetValue(Nothing, ds.Tables(0).Rows(0)(column).ToString())
        Next
    End Sub
End Module
