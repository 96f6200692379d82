Imports System.Net
Imports System.Threading
Imports System.Xml.Linq

Public Class NccPosTests

    ''' <summary>Waits up to a minute for the order thread to log that it handed the order to the terminal.</summary>
    Private Shared Sub WaitForTheHandOff()
        ' The order thread writes NCCErrorLog.txt in the data LOG folder, and the marker "after
        ' SendOrder to NCC" is the sign that the order has gone out.
        Dim nccLog As String = CommonTasks.GetDataStartupPath() & "LOG" & Path.DirectorySeparatorChar & "NCCErrorLog.txt"
        ' Each of the 120 tries sleeps 500 ms, so the wait lasts about a minute. If the marker
        ' never shows up, the loop simply ends and the assertions that follow report the failure.
        For i As Integer = 1 To 120
            If File.Exists(nccLog) AndAlso File.ReadAllText(nccLog).Contains("after SendOrder to NCC") Then Exit For
            Thread.Sleep(500)
        Next
    End Sub

    <Fact>
    Public Sub ReceivedOrderReachesTheTerminalWithTheEmployeeAndItsItems()
        Using form = MainWindowTests.FirstRun()
            ' A random four-digit id from 1000 to 9999 means the LOGIN_CODE checks below only
            ' match the order sent by this run.
            Config.EmployeeId = New Random().Next(1000, 10000).ToString()
            OrderTests.ReceiveOrder(form, 909)
        End Using
        ' The order goes to the terminal from another thread after the form has gone, so the test
        ' waits for the log marker before it reads anything.
        WaitForTheHandOff()

        Dim received As XElement
        Using client As New WebClient()
            ' With no proxy, this request goes straight to StandIn.Url and does not use the
            ' WebRequest.DefaultWebProxy that FirstRun set.
            client.Proxy = Nothing
            received = XDocument.Parse(client.DownloadString(StandIn.Url & "ncc/last")).Root
        End Using
        Assert.Equal("SUBMIT_ORDER", received.Element("COMMAND").Value)
        Assert.Equal(Config.EmployeeId, received.Element("LOGIN_CODE").Value)
        ' The ?. gives Nothing for a LINE_ITEM that has no ITEM_DESC, so a missing description
        ' does not throw here.
        Dim items = received.Element("ITEMS").Elements("LINE_ITEM").Select(Function(e) e.Element("ITEM_DESC")?.Value).ToList()
        Assert.Contains("Sodas", items)
        Assert.Contains("Sprite", items)
        Assert.Contains("California Roll", items)

        Dim errorLog As String = File.ReadAllText(CommonTasks.GetDataStartupPath() & "LOG" & Path.DirectorySeparatorChar & "ErrorLog.txt")
        Assert.Contains("Request : <?xml", errorLog)
        Assert.Contains("<LOGIN_CODE>" & Config.EmployeeId & "</LOGIN_CODE>", errorLog)
        Assert.Contains("Response : <?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<RESPONSE><COMMAND>SUBMIT_ORDER</COMMAND><STATUS>OK</STATUS>", errorLog)
        ' The terminal closes its side after answering; a connection the client kept open would wait in CLOSE-WAIT.
        Using ss = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("ss", "-tnpH state close-wait dport = :" & Config.Port) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Assert.DoesNotContain("pid=" & Diagnostics.Process.GetCurrentProcess().Id & ",", ss.StandardOutput.ReadToEnd())
        End Using
    End Sub

    <Fact>
    Public Sub UnreachableTerminal_IsLoggedAsAnErrorAndNotAsAResponse()
        Using form = MainWindowTests.FirstRun()
            Dim port = Config.Port
            ' Connecting to port 1 fails, so the send ends with a SocketException in ErrorLog.txt.
            Config.Port = "1" ' nothing listens there
            Try
                OrderTests.ReceiveOrder(form, 910)
                ' The wait ends after a minute whether or not the marker appears, and ErrorLog.txt
                ' is read only after that.
                WaitForTheHandOff()
            Finally
                ' A config saved later must not keep the unreachable port for the next test.
                Config.Port = port
            End Try
        End Using

        Dim errorLog As String = File.ReadAllText(CommonTasks.GetDataStartupPath() & "LOG" & Path.DirectorySeparatorChar & "ErrorLog.txt")
        Assert.Contains("SocketException", errorLog)
        Assert.DoesNotContain("Response : ", errorLog)
    End Sub

End Class
