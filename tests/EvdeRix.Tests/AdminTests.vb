Imports System.Reflection

''' <summary>
''' The restaurant admin screens against the admin service stand-in: cancelling an old order, the
''' calendar and the weekly schedule.
''' </summary>
Public Class AdminTests

    ''' <summary>The messages (without caption) the answered boxes showed.</summary>
    Private Shared Function Messages(ByVal dialogs As DialogAnswerer) As String()
        ' Each captured text is a caption and a message joined by "|", and everything after the
        ' first bar is kept. With no bar, IndexOf gives -1, so the whole text is kept.
        Return dialogs.Texts.Select(Function(t) t.Substring(t.IndexOf("|") + 1)).ToArray()
    End Function

    ''' <summary>Reloads the Old Orders grid as selecting its tab does; returns the order's status there.</summary>
    Private Shared Function OldOrderStatus(ByVal form As frmConfirmOrders, ByVal orderNumber As String) As String
        ' DataSource is cleared first, so the wait loop can tell when the tab handler has bound a
        ' new table.
        Dim grid = Ctl(Of DataGridView)(form, "grdOldOrders")
        grid.DataSource = Nothing
        Handle(form, "tbOrder_SelectedIndexChanged")
        ' Messages are pumped for up to ten seconds so the reload can finish. If nothing is bound
        ' by then, the grid has no rows and OrderRow fails the test.
        Dim until = Now.AddSeconds(10)
        While grid.DataSource Is Nothing AndAlso Now < until
            Application.DoEvents()
        End While
        Return OrderRow(grid, orderNumber).Cells("Status").Value
    End Function

    Private Shared Function OrderRow(ByVal grid As DataGridView, ByVal orderNumber As String) As DataGridViewRow
        ' First throws when no row carries the order number, which fails the test instead of
        ' returning a wrong row.
        Return grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("OrderNumber").Value) = orderNumber)
    End Function

    ''' <summary>Clicks the order's Cancel button in the Old Orders grid.</summary>
    Private Shared Function ClickCancel(ByVal form As frmConfirmOrders, ByVal orderNumber As String) As String()
        Dim grid = Ctl(Of DataGridView)(form, "grdOldOrders")
        ' Every box shown during the click is answered Yes, so the cancel confirmation goes ahead,
        ' and all box texts are collected.
        Using dialogs = Answer(DialogResult.Yes)
            ' OnCellContentClick is protected, so it is called through reflection with the Cancel
            ' column and the order's row index, as a click on that cell would be.
            GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
                .Invoke(grid, {New DataGridViewCellEventArgs(grid.Columns("btnCancel").Index, OrderRow(grid, orderNumber).Index)})
            Return Messages(dialogs)
        End Using
    End Function

    <Fact>
    Public Sub CancellingAnOldOrderAtTheServiceMarksItCancelled()
        FreshConfig()
        ' An order the order server has served, saved and archived as the program does.
        Dim orderId = (DateTime.Now.Ticks Mod 1000000000L).ToString()
        Dim orderNumber = "ADM_" & orderId.Substring(orderId.Length - 3)
        Send("feed?OrderId=" & orderId & "&OrderNumber=" & orderNumber)
        Dim served = ""
        ' The fed order may not be in the first reply, so the request is repeated up to twenty
        ' times until this id appears. The last reply is saved either way.
        For i = 1 To 20
            served = Send("order/", "<evteRenCommand><HeaderInformation><CommandName>GetPendingOrders</CommandName><UserId>" & Config.UserId & "</UserId><Password>" & Config.Password &
                          "</Password><ClientMachineId>T" & Config.ClientLocationId & "</ClientMachineId></HeaderInformation></evteRenCommand>")
            If served.Contains("<OrderId>" & orderId & "</OrderId>") Then Exit For
        Next
        FileIO.SaveFileOnDisk(orderNumber, ".xml", served)
        Dim index As New DataTable()
        index.Columns.Add("OrderNumber") : index.Columns.Add("Status") : index.Columns.Add("QueueTime", GetType(DateTime))
        ' A throwaway table supplies the row shape that UpdateOldOrdersXML takes, with the order
        ' marked Confirmed and queued a minute ago.
        OrderQ.UpdateOldOrdersXML(index.Rows.Add(orderNumber, "Confirmed", Now.AddMinutes(-1)), "Confirmed")

        Using form As New frmConfirmOrders()
            Assert.Equal("Confirmed", OldOrderStatus(form, orderNumber))

            Dim password = Config.AdminPassword
            ' With the admin password set to "UNDEFINED", cancelling stops at a single message and
            ' the status stays Confirmed.
            Config.AdminPassword = "UNDEFINED"
            Assert.Equal({"Admin user details are not saved."}, ClickCancel(form, orderNumber))
            Assert.Equal("Confirmed", OldOrderStatus(form, orderNumber))

            ' Once the password is restored, cancelling asks for confirmation and then reports
            ' success, and the grid then shows Cancelled.
            Config.AdminPassword = password
            Assert.Equal({"Are you sure to cancel order # " & orderNumber & "?", "Order # " & orderNumber & " has been cancelled."}, ClickCancel(form, orderNumber))
            Assert.Equal("Cancelled", OldOrderStatus(form, orderNumber))
        End Using
        Dim order As New DataSet()
        order.ReadXml(FileIO.RetrieveFile(orderNumber, ".xml"))
        Assert.Equal("Cancelled", order.Tables("Order").Rows(0)("Status"))
        Assert.Contains("paCancelOrder" & vbTab & "RestId=180" & vbTab & "AdminUsername=zendarexadmin" & vbTab & "OrderId=" & orderId & vbTab & "Result=0", Log())
    End Sub

    <Fact>
    Public Sub CalendarSavedThroughTheFormComesBackOnTheNextLoad()
        FreshConfig()
        ' A new GUID makes the masks unique to this run, so the reload cannot pass on values left
        ' behind by an earlier run.
        Dim mask = Guid.NewGuid().ToString("N")
        Dim boxes = {"txtPrevYearMask", "txtThisYearMask", "txtNextYearMask"}
        Using form As New frmManageCalendar(), dialogs = Answer(DialogResult.OK)
            form.Show()
            For i = 0 To 2
                ' Each box gets its own index as a prefix, so masks swapped between years would
                ' fail the comparison on reload.
                Ctl(Of TextBox)(form, boxes(i)).Text = i & mask
            Next
            Handle(form, "btnSave_Click")
            Assert.Equal({"Code: 0" & vbNewLine & "Message: Calendar saved."}, Messages(dialogs))
        End Using
        ' The second form is new and loads from the service, so matching values show that the save
        ' reached the service.
        Using form As New frmManageCalendar()
            form.Show()
            Assert.Equal({"0" & mask, "1" & mask, "2" & mask}, boxes.Select(Function(n) Text(form, n)))
        End Using
    End Sub

    <Fact>
    Public Sub WeeklyScheduleSavedThroughTheFormComesBackOnTheNextLoad()
        FreshConfig()
        Dim name = "Dinner " & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' A known start: the service holds a schedule, as after any first save. On an empty list Mono's
        ' grid commits a blank row of its own, which Save Schedules would send as well.
        Call New RestSchedule().SaveRestSchedule(Config.AdminUsername, Config.AdminPassword, Config.ClientLocationId, Config.AdminWebServiceURL, "", "Lunch", "11:00", "14:00", "", "", "11:30", "13:30", "11:00", "13:30", "0", "1")
        Using form As New frmManageSchedule(), dialogs = Answer(DialogResult.OK)
            form.Show()
            ' The Sunday cell is edited through the grid, and btnSaveDays_Click ends the edit
            ' before it reads the row.
            Ctl(Of DataGridView)(form, "grdDays").Rows(0).Cells("SunSchedule").Value = name
            ' A row added to the bound table is in the Added state with an empty id, so Save
            ' Schedules sends it. The values follow that table's column order.
            CType(Ctl(Of DataGridView)(form, "grdSchedules").DataSource, DataTable).Rows.Add(Nothing, name, "17:00", "22:00", "", "", "17:30", "21:30", "17:00", "21:00", "0", "1")
            Handle(form, "btnSaveDays_Click")
            Handle(form, "btnSaveSchedules_Click")
            Dim shown = Messages(dialogs)
            ' One box is expected per service reply: the days save, then the single added
            ' schedule. A third box would mean another row was counted as changed.
            Assert.Equal(2, shown.Length)
            Assert.Equal("Code: 0" & vbNewLine & "Message: Weekly schedule saved.", shown(0))
            Assert.Matches("^Code: 0" & vbNewLine & "Message: Schedule [0-9]+ saved\.$", shown(1))
        End Using
        ' The EVRAVEX screen is the same screen.
        Using form As New frmManageScheduleEVRAVEX()
            form.Show()
            ' The reloaded Sunday value, and the added row's times and closed and active flags,
            ' must equal what was entered.
            Assert.Equal(name, CType(form.Controls("grdDays"), DataGridView).Rows(0).Cells("SunSchedule").Value)
            Dim row = CType(CType(form.Controls("grdSchedules"), DataGridView).DataSource, DataTable).Select("Name = '" & name & "'").Single()
            Assert.Equal({"17:00", "22:00", "0", "1"}, {CStr(row("OT1")), CStr(row("CT1")), CStr(row("IsClosed")), CStr(row("Active"))})
        End Using
    End Sub
End Class
