Imports jabber
Imports jabber.client
Imports jabber.protocol.client

''' <summary>
''' The IM channel against prosody (stubs/prosody/start.sh): the main window's client as a machine
''' of its own (a new account each test, so no other window gets these messages) and the sender.
''' </summary>
Public Class ImTests

    ''' <summary>Starts the main window, then moves its client to a machine id never seen before.</summary>
    Private Shared Function Started(ByRef client As JabberClient) As EvdeRix.frmConfirmOrders
        Dim form = MainWindowTests.FirstRun()
        Dim jc = Ctl(Of JabberClient)(form, "jabberClient1")
        client = jc
        Assert.True(WaitFor(Function() jc.IsAuthenticated), "first login")
        WaitFor(Function() False, 1) ' its presence goes out before the switch
        Config.ClientMachineId = "imt" & Now.Ticks
        Handle(form, "tmrIMMsgStatus_Tick")
        Assert.True(WaitFor(Function() jc.IsAuthenticated AndAlso jc.User = Config.ClientMachineId & Config.ClientLocationId), "login as a new machine")
        Return form
    End Function

    ''' <summary>Sends one message as the sender account to the client's account.</summary>
    Private Shared Sub SendIM(ByVal toUser As String, ByVal command As String, ByVal orderId As String)
        Using sender As New JabberClient With {.NetworkHost = Config.JabberNetworkHost, .Port = 5223, .SSL = True,
                                               .Server = Config.JabberServerName, .User = Config.JabberSenderName, .Password = "ordersender"}
            Dim sent As New Threading.ManualResetEvent(False)
            AddHandler sender.OnAuthenticate, Sub(s)
                                                  sender.Write(New Message(sender.Document) With {.To = New JID(toUser, Config.JabberServerName, Nothing),
                                                      .Body = "<IMXmlds><IMXmlTable><OrderId>" & orderId & "</OrderId><BroadCast/><Command>" & command & "</Command></IMXmlTable></IMXmlds>"})
                                                  sent.Set()
                                              End Sub
            sender.Connect()
            Assert.True(sent.WaitOne(15000), "sent")
            sender.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Start_RegistersLogsInAndKeepsPollingOff()
        Dim client As JabberClient = Nothing
        Using form = Started(client)
            Assert.False(form.tmrGetPendingOrder.Enabled)
            Assert.True(Ctl(Of Timer)(form, "tmrIMMsgStatus").Enabled)
            client.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Disconnect_ShowsConnectivityAndTheTimerReconnects()
        Dim client As JabberClient = Nothing
        Using form = Started(client)
            ' A top-level element of no known kind: prosody ends the stream.
            client.Write(client.Document.CreateElement("junk", "urn:evderix:test"))
            Assert.True(WaitFor(Function() StatusBarText(form).StartsWith("No Internet Connectivity!")))
            Assert.False(client.IsAuthenticated)
            Handle(form, "tmrIMMsgStatus_Tick")
            Assert.True(WaitFor(Function() client.IsAuthenticated))
            client.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Poll_FetchesTheWaitingOrderAndLogsTheMessage()
        Dim client As JabberClient = Nothing
        Using form = Started(client)
            Dim number = "IMT_701"
            StandIn.Send("feed?OrderId=701&OrderNumber=" & number & "&ConfirmationCode=70")
            Dim arrived As Func(Of Boolean) = Function() File.Exists(EvdeRix.FileIO.RetrieveFile(number, ".xml"))
            Assert.False(WaitFor(arrived, 3))
            ' Others' orders may wait before it: each poll takes one.
            Dim polls = 0
            Do
                SendIM(client.User, "poll", "")
                polls += 1
            Loop Until WaitFor(arrived, 5) OrElse polls = 5
            Assert.True(WaitFor(arrived, 30))
            Dim log As New DataSet()
            log.ReadXml(CommonTasks.GetStartupPathForDataFiles() & "IMMESSAGES/IMmessages.xml")
            Assert.Equal(Enumerable.Repeat("poll", polls), log.Tables("Message").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Command"))))
            client.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Msg_ShowsItsText()
        Dim client As JabberClient = Nothing
        Using form = Started(client), dialogs = Answer(DialogResult.OK)
            SendIM(client.User, "msg", "Kitchen closes at ten")
            Assert.True(WaitFor(Function() dialogs.Texts.Any(Function(t) t.Contains("Kitchen closes at ten"))))
            client.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Poll_AnEmptyLogThatCannotBeRebuiltIsReported()
        StandIn.FreshConfig()
        Dim log = CommonTasks.GetStartupPathForDataFiles() & "IMMESSAGES/IMmessages.xml"
        Directory.CreateDirectory(Path.GetDirectoryName(log))
        File.WriteAllText(log, "")
        ' Another program keeps the empty log open for reading: it reads, but cannot be rewritten.
        Using form As New EvdeRix.frmConfirmOrders(), dialogs = Answer(DialogResult.OK),
              held As New FileStream(log, FileMode.Open, FileAccess.Read, FileShare.Read)
            form.addIMMessageXML()
            Assert.Contains(dialogs.Texts, Function(t) t.ToLower().Contains("root element is missing"))
        End Using
    End Sub
End Class
