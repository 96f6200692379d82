''' <summary>
''' Exercises the main window's confirmation countdown through the shared test helpers. The tests
''' cover the status text inside the warning time and the later time-out, auto-confirmation at the
''' server once time runs out, the count of orders still waiting, and the row an older Form1 takes
''' as its next order from the shared queue. Time limits are set in Config as milliseconds. Waits
''' use WaitFor on a condition that never holds, so each wait simply lasts the given seconds.
''' </summary>
Public Class CountdownTests

    ''' <summary>
    ''' One tick of the status timer is run so the status bar shows the current state rather than
    ''' the state at the next scheduled tick.
    ''' </summary>
    Private Shared Function StatusBar(ByVal form As EvdeRix.frmConfirmOrders) As String
        Handle(form, "tmrShowStatus_Tick")
        Return StatusBarText(form)
    End Function

    Private Shared Sub PollOrderQ(ByVal form As EvdeRix.frmConfirmOrders)
        ' PollOrderQ is non-public, so it is called through reflection, which lets the test decide
        ' when the queue is read.
        form.GetType().GetMethod("PollOrderQ", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form, Nothing)
    End Sub

    <Fact>
    Public Sub PendingOrder_WarnsInsideWtoThenTimesOut()
        Using form = MainWindowTests.FirstRun()
            ' With both limits at 3000 ms, the order is inside the warning time from the start,
            ' and the four-second wait outlasts the whole countdown.
            Config.TotalTimeOut = "3000"
            Config.WTO = "3000"
            ' The test polls the queue itself; the form's 15 s poll would show the next state.
            Ctl(Of Timer)(form, "tmrPollOrderQ").Stop()
            Dim number = OrderTests.ReceiveOrder(form, 411)
            PollOrderQ(form)
            Assert.Matches("^Only \d seconds remaining to confirm order # " & number & "$", StatusBar(form))
            WaitFor(Function() False, 4)
            Assert.Equal("Timed Out", Text(form, "lblStatus"))
            Assert.Matches(number & "</OrderNumber>\s*<Status>TimeOut<", IO.File.ReadAllText(CommonTasks.GetStartupPathForDataFiles() & "OldOrderIndex.xml"))
        End Using
    End Sub

    <Fact>
    Public Sub AutoConfirm_ConfirmsAtTheServerWhenTheTimeRunsOut()
        Using form = MainWindowTests.FirstRun()
            ' The two-second limit with AutoConfirm on is outlasted by the three-second wait that
            ' follows.
            Config.TotalTimeOut = "2000"
            Config.AutoConfirm = "true"
            OrderTests.ReceiveOrder(form, 412, "61")
            WaitFor(Function() False, 3)
            Assert.Contains("setConfirmation" & vbTab & "OrderId=412" & vbTab & "ConfirmStatus=Success" & vbTab & "ConfirmationCode=61", StandIn.Log())
        End Using
    End Sub

    <Fact>
    Public Sub SeveralOrders_CountTheOnesStillToConfirm()
        Using form = MainWindowTests.FirstRun()
            For id = 413 To 415
                OrderTests.ReceiveOrder(form, id)
            Next
            PollOrderQ(form)
            ' Of the three orders received, one is being confirmed and the other two are counted.
            Assert.Equal("2 more order(s) to confirm..", StatusBar(form))
        End Using
    End Sub

    <Fact>
    Public Sub OlderWindow_NextOrderPassesOverATimedOutOrder()
        Using form = MainWindowTests.FirstRun(), older As New EvdeRix.Form1
            ' The older window's own countdown timer would time orders out of the shared queue.
            older.tmrTest.Stop()
            OrderTests.ReceiveOrder(form, 416)
            OrderTests.ReceiveOrder(form, 417)
            ' The head of the shared queue is marked TimedOut, and WaitUntilNextOrder must then
            ' return that very same row.
            CType(EvdeRix.OrderQ.OrderDataQ.Peek(), DataRow)("Status") = "TimedOut"
            Dim shown = older.GetType().GetMethod("WaitUntilNextOrder", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(older, Nothing)
            Assert.Same(EvdeRix.OrderQ.OrderDataQ.Peek(), shown)
        End Using
    End Sub
End Class
