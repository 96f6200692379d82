' Runs the order-confirmation screen: background workers poll for pending orders and printer
' status off the UI thread, and their completion handlers print received order HTML and push
' status text onto StatusStack. Printing temporarily rewrites the browser's page-setup registry
' values and the Windows default printer. PrintHTML restores both once the last requested copy has
' printed. Orders are taken from OrderQ one at a time through NextOrder and shown with a progress
' countdown. An order is confirmed when the digits keyed into lblStatus match the code from its
' XML. A timer rebuilds the queue, refreshing each row's status and counting the orders still
' waiting.
Option Strict Off
Option Explicit On
Imports System.Xml
Imports RestAdminBL.Config
Imports System.Management
Imports System.Data.SqlClient
Imports RestAdminBL
Imports Microsoft.Win32

Partial Public Class frmConfirmOrders
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so one flag covers every instance of the form; while it is true, the pending-order
    ''' timer starts no new fetch.
    ''' </summary>
    Private Shared blnIMRunning As Boolean

    Private Sub ColorForm()

        ' Applies fixed RGB colours: white backgrounds behind the restaurant-name and order-number
        ' labels, and white text on the status bar and the two action buttons.
        lblRestName.ForeColor = System.Drawing.Color.FromArgb(0, 160, 75)
        lblRestName.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)

        UcStatusBar1.lblStatus.ForeColor = System.Drawing.Color.FromArgb(255, 255, 255)

        lblOrderNo.ForeColor = System.Drawing.Color.FromArgb(255, 74, 0)
        lblOrderNo.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)

        btnShowOrder.BackColor = System.Drawing.Color.FromArgb(255, 74, 0)
        btnShowOrder.ForeColor = System.Drawing.Color.FromArgb(255, 255, 255)

        btnPrintOrder.BackColor = System.Drawing.Color.FromArgb(255, 74, 0)
        btnPrintOrder.ForeColor = System.Drawing.Color.FromArgb(255, 255, 255)

    End Sub

    ''' <summary>
    ''' Takes the first matching node for each field under /OrderXMLDS/Order, builds a one-row
    ''' OrderData table with Status set to "Pending", and saves its XML to disk under the order
    ''' number with an .xml extension. If any node is missing, Item(0) is Nothing and reading
    ''' InnerText throws. The same happens if a number or date fails to parse. In either case the
    ''' error is logged and no file is written.
    ''' </summary>
    Private Sub GetOrderXML(ByVal sXML As String)
        Dim xmlDoc As New XmlDocument
        Dim ds As DataSet = New DataSet

        Try
            xmlDoc.LoadXml(sXML)
            Dim root As XmlElement = xmlDoc.DocumentElement

            Dim orderRow As DataRow

            Dim OrderNumber As String = root.SelectNodes("/OrderXMLDS/Order/OrderNumber").Item(0).InnerText
            Dim OrderId As Int64 = Convert.ToInt64(root.SelectNodes("/OrderXMLDS/Order/OrderId").Item(0).InnerText)
            Dim RestName As String = root.SelectNodes("/OrderXMLDS/Order/RestaurantName").Item(0).InnerText
            Dim ServiceType As String = root.SelectNodes("/OrderXMLDS/Order/RestService").Item(0).InnerText
            Dim OrderTotal As Decimal = Convert.ToDecimal(root.SelectNodes("/OrderXMLDS/Order/TotalAmt").Item(0).InnerText)
            Dim ModeOfPayment As String = root.SelectNodes("/OrderXMLDS/Order/PaymentType").Item(0).InnerText
            Dim DueOnDateforRest As String = root.SelectNodes("/OrderXMLDS/Order/DueOnDateforRest").Item(0).InnerText.Trim
            Dim DueOnTimeforRest As String = root.SelectNodes("/OrderXMLDS/Order/DueOnTimeforRest").Item(0).InnerText.Trim
            Dim OrderTimeSelection As Int16 = Convert.ToInt16(root.SelectNodes("/OrderXMLDS/Order/OrderTimeSelection").Item(0).InnerText.Trim)
            Dim ConfirmationCode As String = root.SelectNodes("/OrderXMLDS/Order/ConfirmationCode").Item(0).InnerText.Trim
            ' The timeout must match the exact US-culture pattern month/day/year with 12-hour time
            ' and an AM/PM designator, or ParseExact throws and the order is not saved.
            Dim TimeOutAt As DateTime = DateTime.ParseExact(root.SelectNodes("/OrderXMLDS/Order/TimeOutAt").Item(0).InnerText.Trim, "M/d/yyyy h:mm:ss tt", New System.Globalization.CultureInfo("en-us"))
            Dim SendType As String = root.SelectNodes("/OrderXMLDS/Order/SendType").Item(0).InnerText.Trim

            ds.DataSetName = "OrderXML"
            ds.Tables.Add("OrderData")
            ds.Tables(0).Columns.Add(New DataColumn("OrderId", Type.GetType("System.Int64")))
            ds.Tables(0).Columns.Add(New DataColumn("OrderNumber", Type.GetType("System.String")))
            ds.Tables(0).Columns.Add(New DataColumn("RestName", Type.GetType("System.String")))
            ds.Tables(0).Columns.Add(New DataColumn("ServiceType", Type.GetType("System.String")))
            ds.Tables(0).Columns.Add(New DataColumn("OrderTotal", Type.GetType("System.Decimal")))
            ds.Tables(0).Columns.Add(New DataColumn("ModeOfPayment", Type.GetType("System.String")))
            ds.Tables(0).Columns.Add(New DataColumn("DueOnDateforRest", Type.GetType("System.String")))
            ds.Tables(0).Columns.Add(New DataColumn("DueOnTimeforRest", Type.GetType("System.String")))
            ds.Tables(0).Columns.Add(New DataColumn("OrderTimeSelection", Type.GetType("System.Int16")))
            ds.Tables(0).Columns.Add(New DataColumn("ConfirmationCode", Type.GetType("System.String")))
            ds.Tables(0).Columns.Add(New DataColumn("TimeOutAt", Type.GetType("System.DateTime")))
            ds.Tables(0).Columns.Add(New DataColumn("Status", Type.GetType("System.String")))
            ds.Tables(0).Columns.Add(New DataColumn("SendType", Type.GetType("System.String")))

            orderRow = ds.Tables(0).NewRow()
            orderRow.Item("OrderId") = OrderId
            orderRow.Item("OrderNumber") = OrderNumber
            orderRow.Item("RestName") = RestName
            orderRow.Item("ServiceType") = ServiceType
            orderRow.Item("OrderTotal") = OrderTotal
            orderRow.Item("ModeOfPayment") = ModeOfPayment
            orderRow.Item("DueOnDateforRest") = DueOnDateforRest
            orderRow.Item("DueOnTimeforRest") = DueOnTimeforRest
            orderRow.Item("OrderTimeSelection") = OrderTimeSelection
            orderRow.Item("ConfirmationCode") = ConfirmationCode
            orderRow.Item("TimeOutAt") = TimeOutAt
            orderRow.Item("Status") = "Pending"
            orderRow.Item("SendType") = SendType
            ds.Tables(0).Rows.Add(orderRow)

            ' sXML is ByVal, so reusing it for the rebuilt XML does not change the caller's
            ' string.
            sXML = ds.GetXml
            FileIO.SaveFileOnDisk(OrderNumber, ".xml", sXML)

        Catch ex As Exception
            CreateErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The IsBusy check keeps ticks from starting a second run while the previous status query is
    ''' still working, since RunWorkerAsync throws on a busy worker.
    ''' </summary>
    Private Sub tmrPrinterStatus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPrinterStatus.Tick
        If Not bgwPrinterStatus.IsBusy Then
            bgwPrinterStatus.RunWorkerAsync()
        End If
    End Sub

    Private Sub bgwPrinterStatus_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwPrinterStatus.DoWork
        ' Runs on a worker thread, so the possibly slow printer query does not block the form; the
        ' text it returns becomes e.Result.
        e.Result = Printer.GetPrinterStatus(PrinterStateCode)
    End Sub


    Private Sub bgwPrinterStatus_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwPrinterStatus.RunWorkerCompleted
        ' Only non-empty status text is pushed, so an empty result leaves the status bar
        ' unchanged.
        If e.Result.ToString.Length > 0 Then
            StatusStack.Push(e.Result.ToString)
        End If
    End Sub

    Private Sub btnConfigDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigDetail.Click
        Dim frm As New frmUpdateSettings
        frm.ShowDialog()
        ' The comparison is case-insensitive through ToUpper; any location other than "UNDEFINED"
        ' re-runs InitJabberNet with the settings just saved.
        If Config.ClientLocationId.ToUpper <> "UNDEFINED" Then
            InitJabberNet()
        End If

    End Sub


    Private Sub lblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClose.Click
        ' HiddenMode is compared to the exact string "true"; any other value minimizes the window
        ' but keeps it visible.
        If Config.HiddenMode = "true" Then
            Me.Hide()
        Else
            Me.WindowState = FormWindowState.Minimized
            Me.Visible = True
        End If
    End Sub

    Private Sub btnChangePrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePrinter.Click
        Dim frmPrinterDiag As New PrintDialog
        ' ShowNetwork lists network printers as well as local ones; only an OK result changes the
        ' default, and SetDefaultPrinter's Boolean result picks the message.
        frmPrinterDiag.ShowNetwork = True
        frmPrinterDiag.UseEXDialog = True

        If frmPrinterDiag.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim prtr As Printer = New Printer
            If prtr.SetDefaultPrinter(frmPrinterDiag.PrinterSettings.PrinterName) Then
                MessageBox.Show("Printer Changed.", "Online Orders", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("An error occured while changing the printer." & vbCrLf & "Please try again.", "Online Orders-Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub


    Private Sub ConfirmationCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click, btn9.Click, btn8.Click, btn7.Click, btn6.Click, btn5.Click, btn4.Click, btn3.Click, btn2.Click, btn1.Click
        If lblStatus.Text.Trim <> "No Order To Confirm" Then
            ' Any text longer than one character is wiped before the digit is appended. This
            ' replaces prompts such as "Please Confirm Order" or "Wrong Code !". It also means
            ' pressing 4, 7, 2 leaves "4", then "47", then "2".
            If lblStatus.Text.Trim.Length > 1 Then
                lblStatus.Text = ""
            End If

            lblStatus.Text &= CType(sender, Button).Text
        End If
    End Sub


    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Only a numeric entry is cleared, so status messages shown in the same label survive a
        ' press of Clear.
        If IsNumeric(lblStatus.Text.Trim) Then
            lblStatus.Text = ""
        End If

    End Sub


    Private Sub tmrGetPendingOrder_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrGetPendingOrder.Tick
        If blnIMRunning Then
            Exit Sub
        End If

        If Not bgwGetPendingOrder.IsBusy Then
            bgwGetPendingOrder.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Fetches pending orders on a worker thread and packs strHTML as its length in decimal digits,
    ''' then strHTML, then copyHTML. For example, a 1200-character strHTML gives "1200&lt;html...".
    ''' An empty strHTML yields an empty result, which the completion handler ignores.
    ''' </summary>
    Private Sub bgwGetPendingOrder_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwGetPendingOrder.DoWork
        Dim getOrderCMD As New PCLCMD_GetPendingOrders
        Dim result As String = String.Empty

        result = getOrderCMD.processCommand
        If strHTML.Length > 0 Then
            e.Result = strHTML.Length.ToString + strHTML + copyHTML
        Else
            e.Result = strHTML
        End If

        ' An empty result or "Success" shows nothing; the three known client errors get a message
        ' box, and any other text goes to StatusStack.
        If result <> "Success" And result.Length > 0 Then
            If result = "Client not registered" Then
                MessageBox.Show("Please register your printer application. Call 800-555-0199.", "Online Orders", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf result = "Client Inactive" Then
                MessageBox.Show("This application is inactive. Please UnInstall.", "Online Orders", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf result = "Client not authenticated" Then
                MessageBox.Show("Incorrect userid and password.", "Online Orders", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                StatusStack.Push(result)
            End If
        End If

    End Sub

    Private Sub bgwGetPendingOrder_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGetPendingOrder.RunWorkerCompleted
        ' Runs back on the UI thread, so the WebBrowser controls below are created there; nothing
        ' is printed when the fetch produced no HTML.
        If Not IsNothing(e.Result) AndAlso e.Result.ToString.Length > 0 Then
            Try
                Try
                    IERegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup", True)
                    IEMainKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\Main", True)

                    ' Existing page-setup values are saved into fields for PrintHTML to restore
                    ' later. When the key is absent, it is created and the fixed defaults below
                    ' become the values to restore.
                    If Not (IERegKey Is Nothing) Then
                        footer = CStr(IERegKey.GetValue("footer", 0))
                        header = CStr(IERegKey.GetValue("header", 0))
                        margin_bottom = CStr(IERegKey.GetValue("margin_bottom", 0))
                        margin_left = CStr(IERegKey.GetValue("margin_left", 0))
                        margin_right = CStr(IERegKey.GetValue("margin_right", 0))
                        margin_top = CStr(IERegKey.GetValue("margin_top", 0))
                    Else
                        Dim IERegValue As RegistryKey
                        IERegValue = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer", True)

                        IERegKey = IERegValue.CreateSubKey("PageSetup")
                        footer = "&u&b&d"
                        header = "&w&bPage &p of &P"
                        margin_bottom = "0.750000"
                        margin_left = "0.750000"
                        margin_right = "0.750000"
                        margin_top = "0.750000"
                    End If

                    ' Print settings are forced to an empty header and footer, 0.10 margins and
                    ' background printing, and the current default printer is saved in
                    ' strOldPrinter before switching to Config.DefaultPrinter.
                    print_background = CStr(IEMainKey.GetValue("Print_Background"))
                    IERegKey.SetValue("footer", "")
                    IERegKey.SetValue("header", "")
                    IERegKey.SetValue("margin_bottom", "0.10")
                    IERegKey.SetValue("margin_left", "0.10")
                    IERegKey.SetValue("margin_right", "0.10")
                    IERegKey.SetValue("margin_top", "0.10")
                    IEMainKey.SetValue("Print_Background", "yes")

                    strOldPrinter = Printer.GetWindowsDefaultPrinter()
                    Dim prtr As Printer = New Printer
                    prtr.ChangeWindowsPrinter(Config.DefaultPrinter)

                Catch ex As Exception
                    CreateErrorLog(ex)
                End Try

                ' numOfCopies counts the PrintHTML completions still to come. PrintHTML takes one
                ' off each time, and the page setup and default printer are put back only when it
                ' falls below 1. At most three copies are made below, as the settings screen allows.
                numOfCopies = Math.Min(CInt(Config.NumOfCopies), 3)

                Dim indexHTML As Integer
                Dim mainHtmlLength As Integer

                ' Parsing relies on strHTML starting with "<html". With "1200<html...", indexHTML
                ' is 4, mainHtmlLength is 1200, the main page is Substring(4, 1200), and the copy
                ' text is everything from position 1204 on.
                indexHTML = e.Result.ToString.IndexOf("<html")
                mainHtmlLength = Convert.ToInt32(e.Result.ToString().Substring(0, indexHTML))

                Dim webBrowser As New WebBrowser

                AddHandler webBrowser.DocumentCompleted, AddressOf PrintHTML
                ' Setting DocumentText loads the page asynchronously; PrintHTML runs when
                ' DocumentCompleted fires, once per browser. The main page is loaded even when
                ' numOfCopies is 0 or less.
                webBrowser.DocumentText = e.Result.ToString().Substring(indexHTML, mainHtmlLength)


                ' Each extra copy gets its own browser and a "Copy-1" or "Copy-2" heading over the
                ' copy HTML, so NumOfCopies of 3 fires PrintHTML three times.
                If numOfCopies > 1 Then
                    Dim oneMoreWebBrowser As New WebBrowser
                    AddHandler oneMoreWebBrowser.DocumentCompleted, AddressOf PrintHTML
                    oneMoreWebBrowser.DocumentText = "Copy-1<br>" + e.Result.ToString().Substring(indexHTML + mainHtmlLength)
                End If
                If numOfCopies > 2 Then
                    Dim oneMoreWebBrowser As New WebBrowser
                    AddHandler oneMoreWebBrowser.DocumentCompleted, AddressOf PrintHTML
                    oneMoreWebBrowser.DocumentText = "Copy-2<br>" + e.Result.ToString().Substring(indexHTML + mainHtmlLength)
                End If

            Catch ex As Exception
                CreateErrorLog(ex)
            End Try
        End If
        ' Clearing strHTML stops the next completed fetch from reprinting this HTML when no new
        ' order arrives.
        strHTML = ""
        ' OrderFormFlag is true while an order is on screen; only when none is shown does a
        ' completed fetch pull the next order from the queue.
        If Not OrderFormFlag Then
            DisplayOrderOnUI(NextOrder())
        End If

    End Sub

    ''' <summary>
    ''' Handles DocumentCompleted for each browser created in the pending-order completion handler,
    ''' printing that page and disposing its browser.
    ''' </summary>
    Private Sub PrintHTML(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)

        Dim webBrowser As WebBrowser = CType(sender, WebBrowser)

        Dim prtr As Printer = New Printer
        ' The default printer name is read here and again after each change. While it differs
        ' from Config.DefaultPrinter, a pass calls ChangeWindowsPrinter after a 1-second sleep;
        ' after three such passes printing happens after the loop.
        Dim strWindowsDefaultPrinter As String = Printer.GetWindowsDefaultPrinter()
        Dim i As Integer = 0
        Dim blnPrinted As Boolean = False

        Try

            For i = 0 To 2
                If strWindowsDefaultPrinter <> Config.DefaultPrinter Then
                    System.Threading.Thread.Sleep(1000)
                    prtr.ChangeWindowsPrinter(Config.DefaultPrinter)
                    strWindowsDefaultPrinter = Printer.GetWindowsDefaultPrinter()
                Else
                    webBrowser.Print()
                    blnPrinted = True
                    Exit For
                End If
            Next

            ' If the default printer still differs after the last pass, the page is printed to
            ' whatever printer is current and the failure is logged.
            If Not blnPrinted Then
                webBrowser.Print()
                UpdateErrorLog("Windows failed to change the default printer in 3 tries")
            End If

            ' This shows the form's default instance modally, so the browser is disposed only
            ' after that dialog closes. A copy that completes while it is already showing skips it.
            If Not frmPrintingMessage.Visible Then frmPrintingMessage.ShowDialog() 'call the form by reference. Dont create a new instance of the form
            webBrowser.Dispose()
        Catch ex As Exception
            ' The exception is rethrown, but the Finally block below still runs first, so the copy
            ' is counted and the settings can be restored.
            Throw ex

        Finally
            Me.Focus()
            ' Decrementing in Finally counts failed copies too, so the last completion of the
            ' batch restores the saved page setup and default printer.
            numOfCopies = numOfCopies - 1
            If numOfCopies < 1 Then
                IERegKey.SetValue("footer", footer)
                IERegKey.SetValue("header", header)
                IERegKey.SetValue("margin_bottom", margin_bottom)
                IERegKey.SetValue("margin_left", margin_left)
                IERegKey.SetValue("margin_right", margin_right)
                IERegKey.SetValue("margin_top", margin_top)
                IEMainKey.SetValue("Print_Background", print_background)
                Try
                    ' Restoring the old printer has its own Try, so a failure there is logged
                    ' instead of escaping the event handler.
                    prtr.ChangeWindowsPrinter(strOldPrinter)
                Catch ex As Exception
                    CreateErrorLog(ex)
                End Try

            End If
        End Try


    End Sub

    ''' <summary>
    ''' Reloads the full order through Order.GetOrderFromXML using the queued row's OrderNumber; a
    ''' null row or a failed lookup leaves the screen unchanged.
    ''' </summary>
    Private Sub DisplayOrderOnUI(ByVal dr As DataRow)
        Try
            Dim odr As DataRow = Nothing
            If Not dr Is Nothing Then
                odr = Order.GetOrderFromXML(dr("OrderNumber"))
            End If

            If Not odr Is Nothing Then
                Refresh()

                lblOrderNo.Text = odr("OrderNumber")
                lblOrderNo1.Text = odr("OrderNumber")
                lblRestSer.Text = odr("ServiceType")

                Dim ots As Integer
                ots = odr("OrderTimeSelection")

                ' OrderTimeSelection 0 shows "ASAP" and "Today", 1 shows the due time and "Today",
                ' and any other value shows both the due time and the due date.
                If ots = 0 Then
                    lblOrderTime.Text = "ASAP"
                Else
                    lblOrderTime.Text = odr("DueOnTimeforRest")
                End If


                If ots = 0 Or ots = 1 Then
                    lblOrderDt.Text = "Today"
                Else
                    lblOrderDt.Text = odr("DueOnDateforRest")

                End If

                ' The total is formatted with a dollar sign and two decimals, so 12.5 becomes
                ' "$12.50".
                lblOrderAmt.Text = Format(CDec(odr("OrderTotal")), "$###0.00")
                lblMOP.Text = odr("ModeOfPayment")
                lblRestName.Text = odr("RestName")

                'update db if rest name is different from db
                If Config.RestaurantName.Equals(odr("RestName").ToString) = False Then
                    lblRestName.Text = odr("RestName")
                    Config.RestaurantName = lblRestName.Text.ToString
                    Config.Update()
                End If

                ' The stored code is what btnConfirm_Click compares the keyed digits against.
                m_ConfirmationCodeFromXML = odr("ConfirmationCode")


                ' The remaining time is TotalTimeOut minus the milliseconds since QueueTime,
                ' floored at 0. With TotalTimeOut 300000 and a row queued 120 seconds ago, this
                ' gives 180000 ms for tmrTest.
                Dim timeDifference As TimeSpan = Date.Now.Subtract(Convert.ToDateTime(dr("QueueTime")))
                Dim timerValue As Long = IIf(Convert.ToInt64(Config.TotalTimeOut) - timeDifference.TotalMilliseconds < 0, 0, Convert.ToInt64(Config.TotalTimeOut) - timeDifference.TotalMilliseconds)

                UcProgressBar1.Visible = True
                UcProgressBar1.TotalTime = Convert.ToInt64(Config.TotalTimeOut)
                UcProgressBar1.WTO = Convert.ToInt64(Config.WTO)
                UcProgressBar1.CurrentTime = timerValue
                UcProgressBar1.InitializeControl()
                ' An order already past its timeout still shows but does not start tmrTest.
                If timerValue > 0 Then
                    tmrTest.Interval = timerValue
                    tmrTest.Enabled = True
                End If


                lblStatus.Text = "Please Confirm Order"
                lblStatus.BackColor = Color.FromArgb(0, 255, 255, 204)
                pnlStatus.BackColor = Color.FromArgb(0, 255, 255, 204)
                lblStatus.ForeColor = Color.Gray

                Refresh()
                ' SendType is trimmed and upper-cased: SEND shows "New", RESEND shows "Copy", and
                ' any other value shows "Reminder".
                If odr("SendType").ToString.Trim.ToUpper = "SEND" Then
                    lblReminder.Text = "New"
                ElseIf odr("SendType").ToString.Trim.ToUpper = "RESEND" Then
                    lblReminder.Text = "Copy"
                Else
                    lblReminder.Text = "Reminder"
                End If

                Refresh()
                pnlReminder.Visible = True

                tbOrder.SelectedIndex = 0
                ' In hidden mode the order is filled in without bringing the window forward.
                If Config.HiddenMode <> "true" Then
                    MaximizeMe() 'Maximize form
                    tbOrder.Focus()
                End If
            End If
        Catch ex As Exception
            CreateErrorLog(ex)
        End Try

    End Sub


    Private Sub btnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        ' Nothing happens while no order is shown. An empty stored code never matches, so
        ' confirming is impossible until DisplayOrderOnUI has set one.
        If lblStatus.Text.Trim <> "No Order To Confirm" Then
            If m_ConfirmationCodeFromXML = lblStatus.Text AndAlso m_ConfirmationCodeFromXML <> "" Then

                'change the status of the order to confirm.
                UcProgressBar1.StopTimerProgress()

                ' The progress timer is stopped before the status change, then the screen is
                ' cleared and the next queued order, if any, is shown.
                confirmCurrentOrder("Confirmed")

                ClearLabels()
                lblStatus.Text = "No Order To Confirm"
                DisplayOrderOnUI(NextOrder())

            Else
                ' A mismatch leaves the order on screen; the next digit press wipes "Wrong Code !"
                ' because it is longer than one character.
                lblStatus.Text = "Wrong Code !"
                lblStatus.BackColor = Color.FromArgb(254, 93, 27)
                pnlStatus.BackColor = Color.FromArgb(254, 93, 27)
                lblStatus.ForeColor = Color.Black

            End If
        End If

    End Sub

    Private Sub ShowLabels(ByVal bShow As Boolean)
        Me.lblOrderNo.Visible = bShow
        ' lblOrderNo1 is hidden whatever bShow is.
        lblOrderNo1.Visible = False
        Me.lblRestSer.Visible = bShow
        Me.lblOrderDt.Visible = bShow
        Me.lblOrderTime.Visible = bShow
        Me.lblOrderAmt.Visible = bShow
        Me.lblMOP.Visible = bShow
        Me.lblRestName.Visible = bShow

    End Sub

    Private Sub ClearLabels()

        Me.lblReminder.Text = ""
        pnlReminder.Visible = False
        Me.lblOrderNo.Text = ""
        lblOrderNo1.Text = ""
        Me.lblRestSer.Text = ""
        Me.lblOrderDt.Text = ""
        Me.lblOrderTime.Text = ""
        Me.lblOrderAmt.Text = ""
        Me.lblMOP.Text = ""

        ' Clearing the stored code also makes btnConfirm_Click reject every entry until another
        ' order is displayed.
        m_ConfirmationCodeFromXML = ""

    End Sub

    ''' <summary>
    ''' Reads rows from OrderQ until it finds one not marked TimedOut. Each timed-out row is cleared
    ''' from the screen and passed to timeOutOrder, then the method calls itself for the next row.
    ''' OrderFormFlag ends true only when a row is returned.
    ''' </summary>
    Private Function WaitUntilNextOrder() As DataRow
        Try

            Dim dr As DataRow = OrderQ.readNextOrder()

            If dr Is Nothing Then
                OrderFormFlag = False
                Return Nothing
            Else

                If dr("Status") = PCL_EnumData.eStatus.TimedOut.ToString() Then
                    ClearLabels()
                    timeOutOrder()
                    Return WaitUntilNextOrder()
                End If

                OrderFormFlag = True
                Return dr

            End If
        Catch ex As Exception
            ' On an exception the flag keeps its previous value and Nothing is returned.
            CreateErrorLog(ex)
            Return Nothing
        End Try

    End Function


    Private Sub MinimizeMe()
        ' Only acts while the first tab is selected. It resets the status to "No Order To Confirm"
        ' and clears the order. It hides the window unless FlagAlwaysMaximized is "true".
        If Me.tbOrder.SelectedIndex = 0 Then
            lblStatus.Text = "No Order To Confirm"
            lblStatus.BackColor = Color.White
            lblStatus.ForeColor = Color.Gray
            pnlStatus.BackColor = Color.White
            pnlReminder.Visible = False
            ClearLabels()
            UcProgressBar1.Visible = False
            If Config.FlagAlwaysMaximized <> "true" Then
                Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
                Me.Hide()
            End If
        End If
    End Sub


    Private Sub MaximizeMe()
        ' A backspace keystroke is sent to the focused window before the form is shown, restored
        ' to normal size and activated.
        SendKeys.SendWait("{BACKSPACE}")
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.Activate()
        tbOrder.Focus()
    End Sub

    ''' <summary>
    ''' Wraps WaitUntilNextOrder so any exception reaching it becomes a message box and a Nothing
    ''' result.
    ''' </summary>
    Private Function NextOrder() As DataRow
        Try
            Return WaitUntilNextOrder()
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function


#Region "Poll Order Q"
    Private Sub tmrPollOrderQ_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPollOrderQ.Tick
        Try
            ' Exceptions from the rebuild are logged, so a failed pass does not stop the timer.
            PollOrderQ()
        Catch ex As Exception
            CreateErrorLog(ex)
        End Try
    End Sub

    Private Sub PollOrderQ()

        ' Queue.Clone is shallow, so the DataRows here are the same objects as in OrderDataQ, and
        ' the status written below applies to them. The rebuilt queue then replaces OrderDataQ.
        Dim snapshotQ As Queue = OrderQ.OrderDataQ.Clone

        Dim NewOrderQ As New Queue

        OrderCounter = 0
        While snapshotQ.Count > 0
            Try

                Dim dr As DataRow = snapshotQ.Dequeue
                Dim dtQueueTime As DateTime = Convert.ToDateTime(dr("QueueTime"))
                ' HandleStatus recomputes each row's status. A row whose QueueTime conversion or
                ' status update throws is logged and left out of the rebuilt queue.
                dr("Status") = HandleStatus(dr)
                NewOrderQ.Enqueue(dr)
                If Not dr("Status") = "TimedOut" Then
                    OrderCounter += 1
                End If

            Catch ex As Exception
                CreateErrorLog(ex)
            End Try
        End While

        ' One is subtracted so the count covers orders beyond one. For example, three rows not
        ' timed out push "2 more order(s) to confirm..", while one or none pushes nothing.
        OrderCounter -= 1
        If OrderCounter > 0 Then
            StatusStack.Push(OrderCounter.ToString & " more order(s) to confirm..")
        End If

        OrderQ.OrderDataQ = NewOrderQ

    End Sub


#End Region

End Class
