' Turns the remaining time of queued orders into status messages and shows those messages and the
' clock. It also confirms or times out the current order and lists archived orders so they can be
' printed or viewed. Status text passes through StatusStack: HandleStatus, the receiving handlers
' and the polling handlers push onto it, and tmrShowStatus_Tick pops from it into the status bar.
' File reads and the clock run on BackgroundWorkers, whose completed handlers update controls on
' the UI thread, and each worker is started only while IsBusy is False. Timers drive the rest:
' tmrTest_Tick confirms or times out the shown order, tmrPollOnRequest_Tick polls a set number of
' times, and tmrInternetConn_Tick tracks connectivity.
Imports WelmeLia
Imports System.IO
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Threading
Imports System.Configuration.ConfigurationManager
Imports Newtonsoft.Json
Imports System.Xml
Imports System.Net
Imports System.Management
Imports System.Runtime.InteropServices


Partial Public Class frmConfirmOrders
    Inherits Form



    ''' <summary>
    ''' Returns the status to show for one queue row and pushes a countdown or timeout message onto
    ''' StatusStack; the row itself is not written. A status other than Pending or Warning comes
    ''' back unchanged. On an exception, the status reached so far is returned after logging.
    ''' </summary>
    Public Function HandleStatus(ByVal dr As DataRow) As String

        Dim orderStatus As String
        orderStatus = Convert.ToString(dr("Status"))
        Dim dtQueued As DateTime
        Dim elapsed As TimeSpan
        Dim remainingMs As Long

        ' QueueTime must convert to a DateTime; a failure here happens before the Try, so this
        ' method does not log it.
        dtQueued = Convert.ToDateTime(dr("QueueTime"))

        elapsed = DateTime.Now.Subtract(dtQueued)

        ' TotalTimeOut and WTO are in milliseconds, because they are compared with
        ' TotalMilliseconds. For example, with a 300000 ms timeout and 150000 ms elapsed,
        ' remainingMs is 150000.
        remainingMs = Convert.ToInt64(Config.TotalTimeOut) - elapsed.TotalMilliseconds

        Try
            If orderStatus = "Pending" Then
                ' A pending order becomes "Warning" when 0 < remainingMs <= WTO, and "TimedOut"
                ' when remainingMs <= 0.
                If remainingMs <= Convert.ToInt64(Config.WTO) And remainingMs > 0 Then
                    orderStatus = "Warning"
                    Dim minutesLeft, tfrac As Decimal
                    ' remainingMs 150000 gives minutesLeft 2.5, shown as "2 minute(s) and 30
                    ' seconds". Below one minute, 45000 gives minutesLeft 0.75, shown as "45
                    ' seconds".
                    minutesLeft = remainingMs / 60000
                    ' Whole minutes plus leftover seconds. For example, 61000 ms gives minutesLeft
                    ' of about 1.0167, which truncates to 1 with a fraction of about 0.0167, and
                    ' that rounds to 1 second.
                    If minutesLeft >= 1 Then
                        tfrac = minutesLeft - Decimal.Truncate(minutesLeft)
                        StatusStack.Push("Only " & Decimal.Truncate(minutesLeft).ToString() & " minute(s) and " & Math.Round(tfrac * 60).ToString() & " seconds remaining to confirm order # " + Convert.ToString(dr("OrderNumber")))
                    Else
                        tfrac = minutesLeft * 60
                        StatusStack.Push("Only " & Math.Round(tfrac).ToString() & " seconds remaining to confirm order # " + Convert.ToString(dr("OrderNumber")))
                    End If

                ElseIf remainingMs <= 0 Then
                    orderStatus = "TimedOut"
                    StatusStack.Push("Order # " + Convert.ToString(dr("OrderNumber")) + " has been timed out")
                End If
            End If

            ' Only a row already in Warning is checked again here; one that just became Warning
            ' has had its message pushed above.
            If orderStatus = "Warning" AndAlso Convert.ToString(dr("Status")) = "Warning" Then
                ' A Warning row that has run out of time moves to TimedOut; otherwise its
                ' countdown message is pushed again on every call, so the status bar keeps a
                ' current figure.
                If remainingMs <= 0 Then
                    orderStatus = "TimedOut"
                    StatusStack.Push("Order # " + Convert.ToString(dr("OrderNumber")) + " has been timed out")
                Else
                    If remainingMs > 0 Then
                        Dim minutesLeft, tfrac As Decimal
                        minutesLeft = remainingMs / 60000
                        If minutesLeft >= 1 Then
                            tfrac = minutesLeft - Decimal.Truncate(minutesLeft)
                            StatusStack.Push("Only " & Decimal.Truncate(minutesLeft).ToString() & " minute(s) and " & Math.Round(tfrac * 60).ToString() & " seconds remaining to confirm order # " + Convert.ToString(dr("OrderNumber")))
                        Else
                            tfrac = minutesLeft * 60
                            StatusStack.Push("Only " & Math.Round(tfrac).ToString() & " seconds remaining to confirm order # " + Convert.ToString(dr("OrderNumber")))
                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            CreateErrorLog(ex)
        End Try
        Return orderStatus

    End Function

    ''' <summary>
    ''' Shows at most one message per tick, popping the newest first because StatusStack is last-in
    ''' first-out; each message popped before the shown one is discarded. A message with no "#" past
    ''' its first character is shown at once, and so is a timeout message. Any other order message
    ''' is shown only if an order number listed in OrderIndex.xml appears after the start of its
    ''' text. If nothing qualifies, the label keeps "Waiting for orders...".
    ''' </summary>
    Private Sub tmrShowStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowStatus.Tick

        Me.UcStatusBar1.lblStatus.Text = "Waiting for orders..."
        Dim msg As String
        msg = String.Empty
        Dim showMessage As Boolean = False
        Try
            Do Until StatusStack.Count = 0
                msg = Convert.ToString(StatusStack.Pop())
                If msg.IndexOf("#") > 0 Then
                    If msg.IndexOf("timed out") > 0 Then
                        showMessage = True
                        Exit Do
                    End If
                    Dim ds As DataSet
                    ds = New DataSet()
                    ' The index file is read again for each order message popped in this tick.
                    ds.ReadXml(GetStartupPathForDataFiles() & "OrderIndex.xml")
                    If ds.Tables.Count > 0 Then
                        For Each dr As DataRow In ds.Tables(0).Rows
                            If (msg.IndexOf(dr("OrderNumber").ToString()) > 0) Then
                                showMessage = True
                                Exit Do
                            End If
                        Next
                    End If
                Else
                    showMessage = True
                    Exit Do
                End If
            Loop
            If showMessage = True Then
                Me.UcStatusBar1.lblStatus.Text = msg
            End If
        Catch ex As Exception
            CreateErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Skips the tick while the previous clock read is still running, because RunWorkerAsync throws
    ''' on a busy worker.
    ''' </summary>
    Private Sub tmrShowDateTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowDateTime.Tick
        If bgwShowDateTime.IsBusy = False Then
            bgwShowDateTime.RunWorkerAsync()
        End If

    End Sub


    Private Sub bgwShowDateTime_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwShowDateTime.DoWork
        e.Result = DateTime.Now
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so the labels can be set here; the date and the time both come from
    ''' the single value captured in DoWork.
    ''' </summary>
    Private Sub bgwShowDateTime_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwShowDateTime.RunWorkerCompleted
        Me.lblDate.Text = Convert.ToDateTime(e.Result).ToShortDateString
        Me.lblTime.Text = Convert.ToDateTime(e.Result).ToLongTimeString
    End Sub

    ''' <summary>
    ''' Marks the current order done in OrderQ, with autoORmanual as the reason, and then reports it
    ''' to the server. OrderId and ConfirmationCode are read from the first row of the order's XML
    ''' file and sent with "Success". If no row comes back or the file is missing, nothing is sent
    ''' and no message is shown.
    ''' </summary>
    Public Sub confirmCurrentOrder(ByVal autoORmanual As String)
        Try
            Me.lblStatus.Text = "Thank You"
            Me.lblStatus.BackColor = Color.FromArgb(30, 196, 108)
            Me.pnlStatus.BackColor = Color.FromArgb(30, 196, 108)
            Me.lblStatus.ForeColor = Color.Black
            ' Refresh paints the green "Thank You" state before the queue work and network work,
            ' which then run on this same thread.
            Me.Refresh()
            Me.tmrDisplayThankU.Start()
            Dim dr As DataRow = Nothing
            Dim dsConfirmation As DataSet
            dsConfirmation = New DataSet ' to input confirmation code in xml
            Dim strOrderPath As String
            strOrderPath = String.Empty
            Dim strConfirmationCode As String
            Dim lngOrderID As Long
            strConfirmationCode = String.Empty
            lngOrderID = 0
            dr = OrderQ.CompleteOrder(autoORmanual)
            If Not dr Is Nothing Then
                strOrderPath = FileIO.RetrieveFile(dr.Item("OrderNumber").ToString().Trim(), ".xml")
                If File.Exists(strOrderPath) = True Then
                    dsConfirmation.ReadXml(strOrderPath)
                    lngOrderID = dsConfirmation.Tables(0).Rows(0)("OrderId")
                    strConfirmationCode = dsConfirmation.Tables(0).Rows(0)("ConfirmationCode")
                    Dim cmdConfirm As New PCLCMD_ConfirmOrder()
                    cmdConfirm.processCommand(lngOrderID, "Success", strConfirmationCode)
                End If
            End If

        Catch ex As System.Net.WebException

            ' If this comes from the confirm call, CompleteOrder has already run, so the order is
            ' no longer current in OrderQ.
            MessageBox.Show("No Internet Connectivity! You can not confirm order. Please contact administrator to confirm order!", "Connection Error", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Sub

    ''' <summary>
    ''' Confirms the shown order automatically, resets the panel and loads the next order. The "No
    ''' Order To Confirm" text is what tbOrder_KeyPress checks for when it ignores keys.
    ''' </summary>
    Public Sub autoConfirmOrder()
        UcProgressBar1.StopTimerProgress()
        confirmCurrentOrder("Auto-Confirm")
        ClearLabels()
        Me.lblStatus.Text = "No Order To Confirm"
        Dim dr As DataRow = NextOrder()
        DisplayOrderOnUI(dr)

    End Sub

    ''' <summary>
    ''' Completes the order in OrderQ with "TimeOut", shows it in orange and reloads the archive
    ''' grid in the background, skipping the reload if one is already running. Unlike
    ''' confirmCurrentOrder, this sends nothing to the server.
    ''' </summary>
    Public Sub timeOutOrder()

        OrderQ.CompleteOrder("TimeOut")
        Me.lblStatus.Text = "Timed Out"
        Me.lblStatus.BackColor = Color.FromArgb(254, 93, 27)
        Me.pnlStatus.BackColor = Color.FromArgb(254, 93, 27)
        Me.lblStatus.ForeColor = Color.Black
        If bgwShowOldOrders.IsBusy = False Then bgwShowOldOrders.RunWorkerAsync()

        Me.Refresh()
        Me.tmrDisplayThankU.Start()

    End Sub

    ''' <summary>
    ''' Acts only while OrderQ holds orders. An AutoConfirm value of exactly "false" times the order
    ''' out; any other text, such as "False", auto-confirms it.
    ''' </summary>
    Private Sub tmrTest_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTest.Tick

        If OrderQ.NofOrders > 0 Then

            If Config.AutoConfirm = "false" Then

                timeOutOrder()

                Dim dr As DataRow = NextOrder()
                DisplayOrderOnUI(dr)
                Me.Refresh()

            Else
                autoConfirmOrder()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stops on its first tick and does no other work.
    ''' </summary>
    Private Sub tmrDisplayThankU_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDisplayThankU.Tick
        Me.tmrDisplayThankU.Stop()
    End Sub

    Private Sub btnCloseWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseWindow.Click
        CloseWindow()

    End Sub

    ''' <summary>
    ''' On Yes, stops tmrGetPendingOrder, tmrPollOrderQ and tmrTest, disposes the form and kills the
    ''' current process, so the application ends without a normal form close. On No, nothing
    ''' changes.
    ''' </summary>
    Private Sub CloseWindow()


        If MessageBox.Show("Are you sure you want to close Online Orders?", "Online Orders", MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
            = Windows.Forms.DialogResult.Yes Then

            Me.tmrGetPendingOrder.Enabled = False
            Me.tmrGetPendingOrder.Stop()
            Me.tmrPollOrderQ.Enabled = False
            Me.tmrPollOrderQ.Stop()

            Me.tmrTest.Enabled = False
            Me.tmrTest.Stop()

            Try

            Finally
                Me.Dispose()
                System.Diagnostics.Process.GetCurrentProcess().Kill()

            End Try
        Else

            Return
        End If

    End Sub

    ''' <summary>
    ''' Minimizing hides the form so that only the tray icon remains, unless FlagAlwaysMaximized is
    ''' exactly "true"; TrayIcon_MouseDoubleClick shows the form again.
    ''' </summary>
    Private Sub frmConfirmOrders_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        If FormWindowState.Minimized = _
        WindowState AndAlso Config.FlagAlwaysMaximized <> "true" Then
            Hide()
        End If
    End Sub

    Private Sub TrayIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrayIcon.MouseDoubleClick
        Me.Show()
        ' Setting WindowState after Show brings a minimized form back to its normal size.
        WindowState = FormWindowState.Normal
    End Sub
    Private Sub SetOrderReceivingFlag(ByVal KeyValue As Boolean)

        ' Saves the current config settings; a failure is logged and not shown.
        Try


            Config.SaveConfigSettings()

        Catch ex As Exception
            CreateErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Starts the order and queue timers and swaps the tray menu so that only the stop item, at
    ''' index 1, can be clicked. The pushed text has no "#", so tmrShowStatus_Tick shows it on its
    ''' next tick unless a newer message is pushed first.
    ''' </summary>
    Private Sub StartReceiving_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartReceiving.Click
        SetOrderReceivingFlag(False)
        Me.tmrNextOrder.Start()
        Me.tmrNextOrder.Enabled = True
        Me.tmrPollOrderQ.Start()
        Me.tmrPollOrderQ.Enabled = True
        StatusStack.Push("Order receiving started..")
        TrayMenu.Items(0).Enabled = False
        TrayMenu.Items(1).Enabled = True
        Me.Refresh()
    End Sub

    Private Sub StopReceiving_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopReceiving.Click
        ' Mirrors StartReceiving_Click but also stops tmrGetPendingOrder, and it enables the start
        ' item at index 0 again.
        SetOrderReceivingFlag(True)
        Me.tmrGetPendingOrder.Stop()
        Me.tmrGetPendingOrder.Enabled = False
        Me.tmrNextOrder.Stop()
        Me.tmrNextOrder.Enabled = False
        Me.tmrPollOrderQ.Stop()
        Me.tmrPollOrderQ.Enabled = False
        StatusStack.Push("Order receiving stopped..")
        TrayMenu.Items(0).Enabled = True
        TrayMenu.Items(1).Enabled = False

        Me.Refresh()
    End Sub

    Private Sub ExitApplication_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitApplication.Click
        CloseWindow()

    End Sub

    Private Sub SetTimersInterval()
        ' A config that Load could not read has been reported there already.
        Try
            ReadConfig()
        Catch ex As Exception
            CreateErrorLog(ex)
        End Try

        ' Intervals are in milliseconds: 20 seconds for printer status, 15 for the queue poll and
        ' 29.5 for pending orders. They are set even when ReadConfig fails.
        Me.tmrPrinterStatus.Interval = 20000
        Me.tmrPollOrderQ.Interval = 15000
        Me.tmrGetPendingOrder.Interval = 29500
        Me.tmrPrinterStatus.Interval = 20000


    End Sub

    Private Sub SetDefaultPrinter()

        ' Runs only when no default printer is configured. The WMI query asks for printers flagged
        ' Default; if several match, the last one read wins, and if none match, an empty name is
        ' passed on.
        If IsNothing(Config.DefaultPrinter) Then
            Dim query As ObjectQuery = New ObjectQuery("SELECT DeviceID FROM Win32_Printer WHERE Default = True")
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher(New ManagementScope(), query)
            Dim printerName As String = ""
            Try
                For Each item As ManagementObject In searcher.Get()
                    printerName = Convert.ToString(item.Properties("DeviceID").Value)
                Next
                Dim PrinterHandler As Printer = New Printer()
                If Not PrinterHandler.SetDefaultPrinter(printerName) Then
                    MessageBox.Show("An error occured while selecting the default printer for the application." + vbCrLf + "Please select the printer manually.", "Online Orders-Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            Catch ex As Exception

                CreateErrorLog(ex)
            End Try
        End If
    End Sub

    Private Sub btnChkConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChkConnection.Click

        ' Any exception is reported as "Connection Test Failed"; a passing test shows nothing from
        ' this handler.
        Try

            Dim cmd As New PCLCMD_CheckIM ' Check IM Server Connectivity
            cmd.processCommand()

        Catch ex As System.Exception
            MsgBox("Connection Test Failed", MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub btnChkOrders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChkOrders.Click
        ' A response other than "Success" is pushed to StatusStack for the status bar, and the
        ' handler stops there. On success, the next queued order is shown, or the first tab is
        ' selected when the queue is empty. This handler catches no exceptions.
        Dim cmd As New PCLCMD_GetPendingOrders ' Check Pending Orders
        Dim strResponse As String
        strResponse = String.Empty
        strResponse = cmd.processCommand()
        If strResponse <> "Success" Then
            StatusStack.Push(strResponse)
            Exit Sub
        End If

        Dim dr As DataRow
        dr = OrderQ.readNextOrder()
        If dr Is Nothing Then
            Me.tbOrder.SelectedIndex = 0
        Else
            DisplayOrderOnUI(dr)
        End If


    End Sub

    Private Sub tbOrder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbOrder.SelectedIndexChanged
        ' Every tab change reloads the archive unless a load is already running.
        If bgwShowOldOrders.IsBusy = False Then bgwShowOldOrders.RunWorkerAsync()
    End Sub

    Private Sub bgwShowOldOrders_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwShowOldOrders.DoWork
        ' Runs on a worker thread and touches no controls. It passes the first table of
        ' OldOrderIndex.xml to RunWorkerCompleted, or Nothing when the file or its table is
        ' missing.
        Dim strOldOrderIndexFile As String
        strOldOrderIndexFile = GetStartupPathForDataFiles() & "OldOrderIndex.xml"
        If File.Exists(strOldOrderIndexFile) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(strOldOrderIndexFile)
            If ds.Tables.Count > 0 Then
                e.Result = ds.Tables(0)
            Else
                e.Result = Nothing
            End If

        Else
            e.Result = Nothing
        End If
    End Sub

    Private Sub bgwShowOldOrders_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwShowOldOrders.RunWorkerCompleted

        ' A read error leaves the grid as it was, since nothing is done when e.Error is set. With
        ' data, the grid is bound newest first by QueueTime and its headers are renamed; with
        ' Nothing, the grid and its buttons are hidden.
        If e.Error Is Nothing Then
            If Not (e.Result Is Nothing) Then
                Me.grdOldOrders.DataSource = CType(e.Result, DataTable)

                Me.lblOrderCounter.Text = CType(e.Result, DataTable).Rows.Count.ToString + " orders in archives."


                Me.grdOldOrders.Sort(grdOldOrders.Columns("QueueTime"), System.ComponentModel.ListSortDirection.Descending)

                grdOldOrders.Columns("OrderNumber").HeaderText = "Order"

                grdOldOrders.Columns("Status").HeaderText = "Status"
                grdOldOrders.Columns("QueueTime").HeaderText = "Arrival Date/Time"

                grdOldOrders.Columns("QueueTime").AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill

                ' The Cancel button column is added only when the grid holds exactly three
                ' columns. On later reloads, the inserted column raises the count above three, so
                ' it is not added a second time.
                If grdOldOrders.Columns.Count = 3 Then
                    Dim btn As New DataGridViewButtonColumn
                    grdOldOrders.Columns.Insert(3, btn)
                    btn.HeaderText = ""
                    btn.Text = "Cancel"
                    btn.Name = "btnCancel"
                    btn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
                    btn.DefaultCellStyle.ForeColor = Color.FromArgb(255, 255, 255)
                    btn.DefaultCellStyle.BackColor = Color.FromArgb(153, 153, 153)
                    btn.UseColumnTextForButtonValue = True

                End If
                grdOldOrders.Visible = True
                btnPrintOrder.Visible = True
                btnShowOrder.Visible = True
                tbOldOrders.Refresh()
            Else

                grdOldOrders.Visible = False
                btnPrintOrder.Visible = False
                btnShowOrder.Visible = False
                tbOldOrders.Refresh()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Acts on the first selected row only. The PDF path is the order-files root, then the
    ''' OrderNumber text before its first "_" as a folder, then the full trimmed OrderNumber plus
    ''' ".pdf". For example, "1234_5" maps to root &amp; "1234" &amp; separator &amp; "1234_5.pdf".
    ''' A missing file is skipped silently.
    ''' </summary>
    Private Sub btnPrintOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintOrder.Click
        Dim strPath As String
        strPath = ""
        Dim currentrowindex As Integer
        For currentrowindex = 0 To grdOldOrders.RowCount - 1
            If grdOldOrders.Rows(currentrowindex).Selected = True Then
                strPath = GetPathForOrderFiles() & grdOldOrders.Rows(currentrowindex).Cells("OrderNumber").Value.ToString.Substring(0, grdOldOrders.Rows(currentrowindex).Cells("OrderNumber").Value.ToString.IndexOf("_")) & Path.DirectorySeparatorChar & grdOldOrders.Rows(currentrowindex).Cells("OrderNumber").Value.ToString.Trim() & ".pdf"
                Dim ph As Printer = New Printer
                If File.Exists(strPath) Then
                    ph.PrintDocument(strPath, Printer.PrintFileType.PDFFile)
                End If
                Exit For
            End If
        Next

    End Sub

    Private Sub btnShowOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowOrder.Click

        ' Builds the same path as btnPrintOrder_Click for the first selected row and opens the PDF
        ' only if it exists.
        Dim strPath As String
        strPath = ""
        Dim currentrowindex As Integer
        For currentrowindex = 0 To grdOldOrders.RowCount - 1
            If grdOldOrders.Rows(currentrowindex).Selected = True Then
                strPath = GetPathForOrderFiles() & grdOldOrders.Rows(currentrowindex).Cells("OrderNumber").Value.ToString.Substring(0, grdOldOrders.Rows(currentrowindex).Cells("OrderNumber").Value.ToString.IndexOf("_")) & Path.DirectorySeparatorChar & grdOldOrders.Rows(currentrowindex).Cells("OrderNumber").Value.ToString.Trim() & ".pdf"
                If File.Exists(strPath) Then
                    ' Opens the PDF with whatever program the shell associates with .pdf. On Linux that is
                    ' xdg-open, named here because Mono's shell open gives up before trying it.
                    If Environment.OSVersion.Platform = PlatformID.Unix Then
                        System.Diagnostics.Process.Start("xdg-open", """" & strPath & """")
                    Else
                        System.Diagnostics.Process.Start(strPath)
                    End If
                End If
                Exit For
            End If
        Next

    End Sub

    Private Sub tbOrder_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbOrder.KeyPress

        ' lblStatus doubles as the entry display, and keys are ignored while it reads "No Order To
        ' Confirm".
        If Me.lblStatus.Text.Trim = "No Order To Confirm" Then
            Exit Sub
        End If
        ' Text of two or more characters is cleared before a key is taken. Status text such as
        ' "Thank You" is therefore wiped by the first key, and a third digit starts over: keys 4,
        ' 7, 9 show "4", "47", then "9".
        If Me.lblStatus.Text.Trim.Length >= 2 Then
            Me.lblStatus.Text = ""
        End If

        ' Enter, character code 13, is left unhandled so the control's default handling still gets
        ' it; non-digits pass through the same way.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = False
        Else

            If IsNumeric(e.KeyChar) Then
                e.Handled = True
                Me.lblStatus.Text &= e.KeyChar

            Else

                e.Handled = False

            End If

            ' A "." clears a numeric entry, so "47" followed by "." leaves the label empty.
            If e.KeyChar = "." Then
                If IsNumeric(Me.lblStatus.Text) Then
                    Me.lblStatus.Text = ""
                End If
            End If

        End If

    End Sub

    Private Function CheckStartup() As Short
        ' Returns 1 when FlagOpenSettingForm reads "true" after trimming and 0 otherwise; case
        ' matters, so "True" gives 0.
        If (Config.FlagOpenSettingForm.ToString().Trim() = "true") Then
            Return 1
        Else
            Return 0
        End If
    End Function


    Public Sub IsAlreadyRunning()
        ' Counts processes named "Online Orders". The counter starts at 1 and the first match
        ' raises it to 2; each later match, in the order GetProcesses returns them, gets a message
        ' box and is killed. That order decides which copy is killed, this one or another.
        Dim Process_Counter As Integer = 1
        For Each localProcess As Process In Process.GetProcesses(My.Computer.Name)
            Try
                If localProcess.ProcessName = "Online Orders" Then
                    If Process_Counter > 1 Then
                        MessageBox.Show("Application is already running on this machine.", "Online Orders", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        localProcess.Kill()
                    Else
                        Process_Counter = Process_Counter + 1
                    End If
                End If
            Catch ex As InvalidOperationException
                ' A process that ended after it was listed has no name left to read; it is passed
                ' over, so the start goes on to set up its folders and config.
            End Try
        Next
    End Sub


    Private Sub tmrSendToPrinter_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSendToPrinter.Tick
        ' Waits until the worker is idle and IsOrderPrinted is set, then switches the Windows
        ' printer to strOldPrinter before the worker takes the next queued document.
        If Not bgwSendToPrinter.IsBusy AndAlso IsOrderPrinted Then
            Dim ph As Printer = New Printer
            ph.ChangeWindowsPrinter(strOldPrinter)
            bgwSendToPrinter.RunWorkerAsync()

        End If

    End Sub

    ''' <summary>
    ''' do work on background thread.
    ''' gets a document from the printer queue
    ''' </summary>
    ''' <param name="sender">      -   systems defined objects</param>
    ''' <param name="e">A list of arguments that cater to any bg thread work</param>
    Private Sub bgwSendToPrinter_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwSendToPrinter.DoWork
        ' An empty queue leaves e.Result as Nothing, so the completed handler does nothing and
        ' IsOrderPrinted stays set, which lets the next tick try again.
        If PrinterQueue.Count > 0 Then
            e.Result = PrinterQueue.Dequeue()
        End If

    End Sub

    ''' <summary>
    ''' print worker completion event
    ''' </summary>
    Private Sub bgwSendToPrinter_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwSendToPrinter.RunWorkerCompleted
        If Not (IsNothing(e.Result)) AndAlso e.Result.ToString.Length > 0 Then
            ' Clearing IsOrderPrinted stops tmrSendToPrinter_Tick from starting another run until
            ' the flag is set again. The HTML is then loaded into a new WebBrowser, and PrintHTML
            ' runs once DocumentCompleted fires.
            IsOrderPrinted = False

            ''change default printer back to what receipt printer is
            Try
                Dim ph As Printer = New Printer
                ph.ChangeWindowsPrinter(Config.DefaultPrinter)

            Catch ex As Exception
                CreateErrorLog(ex)
            End Try

            Dim browser As WebBrowser = New WebBrowser
            AddHandler browser.DocumentCompleted, AddressOf PrintHTML
            browser.DocumentText = e.Result.ToString
        End If
    End Sub

    Private Sub btnGetTestOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetTestOrder.Click
    End Sub

    Private Sub btnRcptPrnt_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRcptPrnt.Click
        Dim frmReceiptPrinter As New frmRcptPrntrSetup
        ' Opens the receipt printer setup form without blocking, so this form stays usable.
        frmReceiptPrinter.Show()
    End Sub
    ''' <summary>
    ''' polls for pending orders on request
    ''' </summary>
    Private Sub tmrPollOnRequest_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPollOnRequest.Tick

        '''''''''''''''''''''''''''''''''''''''
        'start  polling for Pending Orders
        ''''''''''''''''''''''''''''''''''''''''''

        Dim cmd As New PCLCMD_GetPendingOrders ' Check Pending Orders
        Dim strResponse As String
        strResponse = String.Empty
        ' Each tick polls once, like btnChkOrders_Click, counts the poll in PolledTillNow and
        ' stamps strLastPolled; a response other than "Success" goes to StatusStack.
        PolledTillNow += 1
        strLastPolled = Now
        strResponse = cmd.processCommand()
        If strResponse <> "Success" Then
            StatusStack.Push(strResponse)

        Else
            ' end polling for Pending Orders

            Dim dr As DataRow
            dr = OrderQ.readNextOrder()
            If dr Is Nothing Then
                Me.tbOrder.SelectedIndex = 0
            Else
                DisplayOrderOnUI(dr)
            End If
        End If

        ' Polling stops on the tick where PolledTillNow reaches NoofMessages * 2 - 1. For example,
        ' a NoofMessages of 3 stops it after the fifth poll. The counters and blnCheckLoopGoing
        ' are then reset.
        If (NoofMessages * 2) - 1 = PolledTillNow Then
            Me.tmrPollOnRequest.Enabled = False
            Me.tmrPollOnRequest.Stop()
            PolledTillNow = 0
            NoofMessages = 0
            blnCheckLoopGoing = False

        End If


    End Sub

    ''' <summary>
    ''' Checks internet connectivity and raises an alarm if needed
    ''' </summary>
    Private Sub tmrInternetConn_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrInternetConn.Tick

        Try
            Dim Description As Integer
            ' InternetGetConnectedState returns whether Windows reports a connection; the flags it
            ' writes into Description are not used.
            Dim isConnected As Boolean = InternetGetConnectedState(Description, 0)

            If isConnected = True Then

                ' The text is set only when DisplayConnectivityStatus is "on", in any case.
                ' tmrShowStatus restarts here and stops below, so while offline it cannot replace
                ' the warning with "Waiting for orders...".
                If (Not Config.DisplayConnectivityStatus Is Nothing) AndAlso Config.DisplayConnectivityStatus.ToLower.Equals("on") Then
                    UcStatusBar1.lblStatus.Text = "Waiting for orders..."
                    tmrShowStatus.Start()
                End If
                ' blnPrintWOConnectivity records which slip printed last. A "Restored" slip
                ' therefore prints once after the connection returns and a "Lost" slip once after
                ' it drops, not on every tick; both require PrintWOConnectivity to be "true".
                If Config.PrintWOConnectivity = "true" And Me.blnPrintWOConnectivity = False Then
                    Me.blnPrintWOConnectivity = True
                    Dim printHandler As MyPrintHandler = New MyPrintHandler()
                    Dim strPrintMsg As String
                    strPrintMsg = "<OrderXMLDS>" & "   <nonOrderMessage>" & "    <Line1>" & Config.RestaurantName.ToString() & "</Line1> " & "<Line2>" & DateTime.Now & "</Line2> " & "<Format2>16Bold</Format2> " & " <Line3>Restored Internet Connection</Line3> " & "<Line4>--------------------------------</Line4>" & "<Action1>ABORT</Action1> " & " </nonOrderMessage>" & "</OrderXMLDS>"
                    printHandler.PrintReceipt(False, strPrintMsg, 1)
                End If
            Else
                If (Not Config.DisplayConnectivityStatus Is Nothing) AndAlso Config.DisplayConnectivityStatus.ToLower.Equals("on") Then
                    UcStatusBar1.lblStatus.Text = "No Internet Connectivity! Online Orders will not be received!"
                    tmrShowStatus.Stop()
                End If
                ' Needs both SOUND_ON and BeepWOConnectivity set to "true". It plays
                ' connectionLost.wav from the startup folder when that file exists, and the system
                ' beep otherwise, on every offline tick.
                If Config.SOUND_ON = "true" AndAlso Config.BeepWOConnectivity = "true" Then
                    If File.Exists(Path.Combine(Application.StartupPath, "connectionLost.wav")) Then


                        My.Computer.Audio.Play(Path.Combine(Application.StartupPath, "connectionLost.wav"))
                    Else
                        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)

                    End If
                End If
                If Config.PrintWOConnectivity = "true" And Me.blnPrintWOConnectivity Then
                    Me.blnPrintWOConnectivity = False
                    Dim printHandler As MyPrintHandler = New MyPrintHandler()
                    Dim strPrintMsg As String
                    strPrintMsg = "<OrderXMLDS>" & "   <nonOrderMessage>" & "    <Line1>" & Config.RestaurantName.ToString() & "</Line1> " & "<Line2>" & DateTime.Now & "</Line2> " & "<Format2>16Bold</Format2> " & " <Line3>Lost Internet Connection</Line3> " & "<Line4>--------------------------------</Line4>" & "<Action1>ABORT</Action1> " & " </nonOrderMessage>" & "</OrderXMLDS>"
                    printHandler.PrintReceipt(False, strPrintMsg, 1)
                End If


            End If

        Catch ex As Exception

            ' A failing tick shows a message box and also writes to the log, and this repeats on
            ' each failing tick.
            MsgBox(ex.Message, , "Internet Connection")
            CreateErrorLog(ex)
        End Try

    End Sub

End Class
