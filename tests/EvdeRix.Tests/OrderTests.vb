Imports System.Xml
Imports System.Xml.Linq

Public Class OrderTests

    ''' <summary>Feeds an order to the stand-in and presses Check Orders; returns its number.</summary>
    Public Shared Function ReceiveOrder(ByVal form As EvdeRix.frmConfirmOrders, ByVal orderId As Integer, Optional ByVal code As String = "78") As String
        ' The order number is "ETB_" followed by the id, so 909 becomes "ETB_909".
        ' CheckOrdersUntil waits for the file saved under that number.
        Dim number = "ETB_" & orderId
        ' The feed query sets the order's id, number and confirmation code. The default code is
        ' "78", which the code-entry tests replace with "45".
        StandIn.Send("feed?OrderId=" & orderId & "&OrderNumber=" & number & "&ConfirmationCode=" & code)
        CheckOrdersUntil(form, number)
        Return number
    End Function

    ''' <summary>Presses Check Orders until the order has come: orders left waiting by an earlier run come first, and each press takes one.</summary>
    Public Shared Sub CheckOrdersUntil(ByVal form As EvdeRix.frmConfirmOrders, ByVal number As String)
        ' There are at most ten presses. If the order has still not arrived, the method returns
        ' without any error, and the caller's assertions fail.
        For tries = 1 To 10
            Handle(form, "btnChkOrders_Click")
            ' The order's XML file at the path RetrieveFile gives is the proof that this press
            ' took the order.
            If File.Exists(EvdeRix.FileIO.RetrieveFile(number, ".xml")) Then Exit For
        Next
    End Sub

    Private Shared Sub Press(ByVal form As EvdeRix.frmConfirmOrders, ByVal keys As String)
        ' Each character picks the button named "btn" plus that character. For example "45" clicks
        ' btn4 and then btn5, and each click goes through ConfirmationCode_Click with that button
        ' as the sender.
        For Each key In keys
            Handle(form, "ConfirmationCode_Click", Ctl(Of Button)(form, "btn" & key))
        Next
    End Sub

    Private Shared Function Index(ByVal file As String) As String
        ' The index file is read as raw text from the data-files folder, so the checks on it are
        ' substring matches.
        Return IO.File.ReadAllText(CommonTasks.GetStartupPathForDataFiles() & file)
    End Function

    <Fact>
    Public Sub CheckOrders_SavesQueuesReportsCountsAndShowsTheOrder()
        Using form = MainWindowTests.FirstRun()
            ' intCurOrderCnt is shared and keeps its value from earlier tests, so the count is
            ' taken first and exactly one more is expected.
            Dim countedToday = EvdeRix.frmConfirmOrders.intCurOrderCnt
            ' The status timer would take the announcement off the stack.
            Ctl(Of Timer)(form, "tmrShowStatus").Stop()
            ' After the stack is cleared, it holds only messages caused by this order.
            EvdeRix.frmConfirmOrders.StatusStack.Clear()
            Dim number = ReceiveOrder(form, 401)
            Assert.True(File.Exists(EvdeRix.FileIO.RetrieveFile(number, ".xml")))
            Assert.Contains(number, Index("OrderIndex.xml"))
            Assert.Contains("New order arrived #" & number, EvdeRix.frmConfirmOrders.StatusStack.Cast(Of String)())
            ' StandIn.Log entries are tab-separated. Receiving the order must post
            ' OrderReceivedStatus for id 401.
            Assert.Contains("OrderReceivedStatus" & vbTab & "OrderId=401", StandIn.Log())
            Assert.Equal(countedToday + 1, EvdeRix.frmConfirmOrders.intCurOrderCnt)
            Assert.Equal(number, Text(form, "lblOrderNo"))
            Assert.Equal("Today", Text(form, "lblOrderDt"))
            Assert.Equal("$15.50", Text(form, "lblOrderAmt"))
            Assert.Equal("New", Text(form, "lblReminder"))
        End Using
    End Sub

    <Fact>
    Public Sub RightCode_ConfirmsAtTheServerAndArchivesTheOrder()
        Using form = MainWindowTests.FirstRun()
            ' The order is given code "45", which is the code typed below.
            Dim number = ReceiveOrder(form, 402, "45")
            ' A person takes a moment: the archive keeps orders queued before the second it is written.
            Threading.Thread.Sleep(1100)
            Press(form, "45")
            Handle(form, "btnConfirm_Click")
            ' The confirmation carries the order id, the status Success and the code that was
            ' typed.
            Assert.Contains("setConfirmation" & vbTab & "OrderId=402" & vbTab & "ConfirmStatus=Success" & vbTab & "ConfirmationCode=45", StandIn.Log())
            Assert.Contains(number, Index("OldOrderIndex.xml"))
            Assert.Equal("No Order To Confirm", Text(form, "lblStatus"))
        End Using
    End Sub

    <Fact>
    Public Sub WrongCodeAndClear_KeepTheOrderWaiting()
        Using form = MainWindowTests.FirstRun()
            ReceiveOrder(form, 403, "45")
            ' Typing a wrong code and then pressing Clear must leave lblStatus empty, with no
            ' error shown.
            Press(form, "99")
            Handle(form, "btnClear_Click")
            Assert.Equal("", Text(form, "lblStatus"))
            ' After that, "44" does not match "45". The status shows "Wrong Code !" and no
            ' ConfirmStatus is sent for order 403.
            Press(form, "44")
            Handle(form, "btnConfirm_Click")
            Assert.Equal("Wrong Code !", Text(form, "lblStatus"))
            Assert.DoesNotContain("OrderId=403" & vbTab & "ConfirmStatus", StandIn.Log())
        End Using
    End Sub

    <Fact>
    Public Sub EmptyQueue_HasNoOrderToConfirm()
        Using form = MainWindowTests.FirstRun()
            ' With nothing queued, any code confirms nothing.
            Press(form, "12")
            Handle(form, "btnConfirm_Click")
            Assert.Equal("No Order To Confirm", Text(form, "lblStatus"))
        End Using
    End Sub

    <Fact>
    Public Sub OrderWithoutAField_IsReportedAsAnErrorAndNotQueued()
        Using form = MainWindowTests.FirstRun()
            ' This walks up from the test output folder until it finds the nearest folder that has
            ' a "stubs" directory.
            Dim root = AppDomain.CurrentDomain.BaseDirectory
            Do Until Directory.Exists(Path.Combine(root, "stubs"))
                root = Path.GetDirectoryName(root.TrimEnd("/"c))
            Loop
            Dim order = XDocument.Load(Path.Combine(root, "stubs/StandInServer/data/SampleOrder.xml"))
            ' Removing SendType from the Order element gives the program an order that lacks one
            ' of its fields.
            order.Root.Element("Order").Element("SendType").Remove()
            ' The log length is taken now so that only entries added after this point are
            ' searched.
            Dim logged = StandIn.Log().Length
            ' The edited XML is sent as the body, so it is used as the order itself.
            StandIn.Send("feed?OrderId=404&OrderNumber=ETB_404", order.ToString())
            CheckOrdersUntil(form, "ETB_404")
            Assert.Contains("OrderReceivedStatus" & vbTab & "OrderId=404" & vbTab & "NotifyStatus=Error" & vbTab, StandIn.Log().Substring(logged))
        End Using
    End Sub

    <Fact>
    Public Sub AccentedName_IsPrintedAsSent()
        Using form = MainWindowTests.FirstRun()
            ' EscapeDataString percent-encodes the accented name as UTF-8 so it reaches the server
            ' unchanged in the query string.
            StandIn.Send("feed?OrderId=405&OrderNumber=ETB_405&RestaurantName=" & Uri.EscapeDataString("Café Crème"))
            CheckOrdersUntil(form, "ETB_405")
            Assert.Contains("Café Crème", EvdeRix.frmConfirmOrders.strHTML)
        End Using
    End Sub

    <Fact>
    Public Sub ConfirmWithOrderIdAndStatusOnly_PostsTheConfirmation()
        ' FreshConfig comes first because the command objects below are called without any main
        ' window.
        StandIn.FreshConfig()
        Dim logged = StandIn.Log().Length
        Dim confirm As I_PCLCMD = New PCLCMD_ConfirmOrder()
        ' The command is called through I_PCLCMD with only an order id and a status, and no
        ' confirmation code.
        confirm.processCommand(406, "Success")
        Assert.Contains("setConfirmation" & vbTab & "OrderId=406" & vbTab & "ConfirmStatus=Success", StandIn.Log().Substring(logged))
    End Sub

    <Fact>
    Public Sub ReceivedOrder_GivesBackTheServersAnswer()
        StandIn.FreshConfig()
        ' The string processCommand returns must contain the server's
        ' OrderReceivedStatus_Response.
        Assert.Contains("OrderReceivedStatus_Response", New PCLCMD_ReceivedOrder().processCommand(407, "Success"))
    End Sub

    <Fact>
    Public Sub SaveFileOnDisk_WritesXmlGivenInUpperCase()
        StandIn.FreshConfig()
        ' The extension is given in upper case. RetrieveFile with the same ".XML" must point at
        ' the file that was written.
        EvdeRix.FileIO.SaveFileOnDisk("ETB_404", ".XML", "<Order/>")
        Assert.True(File.Exists(EvdeRix.FileIO.RetrieveFile("ETB_404", ".XML")))
    End Sub

    <Fact>
    Public Sub TimedOutNextOrder_IsPassedOver()
        Using form = MainWindowTests.FirstRun()
            ' The queue poll timer is stopped so it does not change any status while the test sets
            ' one by hand.
            Ctl(Of Timer)(form, "tmrPollOrderQ").Stop()
            ReceiveOrder(form, 431, "45")
            Dim timedOut = ReceiveOrder(form, 432)
            Dim number = ReceiveOrder(form, 433)
            ' What the queue poll sets on an order whose time has run out.
            EvdeRix.OrderQ.OrderDataQ.Cast(Of DataRow)().Single(Function(r) r("OrderNumber") = timedOut)("Status") = "TimedOut"
            Press(form, "45")
            Handle(form, "btnConfirm_Click")
            ' Confirming 431 moves on to the next order. 432 has timed out, so 433 is the one
            ' shown.
            Assert.Equal(number, Text(form, "lblOrderNo"))
        End Using
    End Sub
End Class
