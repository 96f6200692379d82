' Shows incoming orders one at a time and asks the user to type each order's confirmation code on
' a digit pad. A matching code confirms the order through PCLCMD_ConfirmOrder, and an order whose
' time runs out is marked timed out. Timers drive the whole flow: tmrGetPendingOrder fetches
' orders on a background worker, tmrPollOrderQ restamps every queued row's status from its
' QueueTime against the TotalTimeOut and WTO settings, and tmrShowStatus shows the messages other
' methods push onto the shared StatusStack. The StopReceivingOrders setting is saved back to the
' config file by the checkbox and the tray menu, and it decides whether the fetch and poll timers
' run. The load handler has to run first, because it ends a duplicate instance and fills OrderQ
' before anything reads the queue.
Imports System.Configuration
Imports System.ServiceProcess
Imports System.Management
Imports System.Data
Imports WelmeLia
Imports System.IO
Imports System.Text
Imports selraRo.BLL
Imports selraRo.BALSelraro
Imports System.Xml
Imports System.Xml.XPath
Imports Microsoft.Win32
Imports System.Diagnostics
Imports PCL_orderProcessing


Partial Public Class Form1

    ''' <summary>
    ''' Shared, so every Form1 instance pushes to and pops from the same stack. It is
    ''' last-in-first-out, so tmrShowStatus_Tick looks at the newest message first; the message
    ''' sources are the printer worker, PollOrderQ, HandleStatus and the receiving toggles.
    ''' </summary>
    Public Shared StatusStack As New Stack
    ''' <summary>
    ''' Mirrors the StopReceivingOrders app setting and chkStop. tmrShowStatus_Tick reads it to pick
    ''' the default status-bar text.
    ''' </summary>
    Private StopReceivingOrders As Boolean
    ''' <summary>
    ''' Code of the order on screen. DisplayOrderOnUI fills it and ClearLabels empties it, and
    ''' btnConfirm_Click rejects an empty value, so a cleared screen can never be confirmed.
    ''' </summary>
    Private m_ConfirmationCodeFromXML As String

#Region "  PROPERTIES and VARIABLES  "
    ''' <summary>
    ''' Set to True by WaitUntilNextOrder when it finds an order that has not timed out, and to
    ''' False when the queue is empty.
    ''' </summary>
    Public OrderFormFlag As Boolean = False
    ''' <summary>
    ''' Passed to Printer.GetPrinterStatus on the printer-status worker thread.
    ''' </summary>
    Public PrinterStateCode As Integer = 0
    ''' <summary>
    ''' Rebuilt on every PollOrderQ pass as the number of rows not timed out, minus one.
    ''' </summary>
    Public OrderCounter As Integer = 0
#End Region

#Region "  FORM METHODS  "

    ''' <summary>
    ''' The call order matters: the duplicate-instance check runs before the queue is touched, and
    ''' OrderQ.fillQByXML must come before PollOrderQ and NextOrder because both read OrderQ.
    ''' </summary>
    Private Sub frmConfirmeOrders_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Check whether an instance of the application is already running or not else close the current instance
            IsAlreadyRunning()

            'Load the Pending Order XML
            OrderQ.fillQByXML()

            'Set the default printer for the application
            SetDefaultPrinter()

            'Set the timer intervals from the *.config file
            SetTimersInterval()

            'The flag which indicates whether to receive or not to receive orders can be set in application configuration file.
            Dim _config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
            ' The key must exist and hold True or False. Otherwise Settings(...) returns Nothing
            ' or Convert.ToBoolean throws, and the exception leaves this handler, because the
            ' outer Catch takes only UnauthorizedAccessException.
            StopReceivingOrders = Convert.ToBoolean(_config.AppSettings.Settings("StopReceivingOrders").Value)

            If Not (StopReceivingOrders) Then
                ' Both the fetch timer and the poll timer run only while receiving is on.
                tmrGetPendingOrder.Enabled = True
                tmrGetPendingOrder.Start()
                tmrPollOrderQ.Enabled = True
                tmrPollOrderQ.Start()

                ' Changing Checked raises chkStop_CheckedChanged, which also writes the flag to
                ' the config file and starts tmrNextOrder. If the box is already unchecked, no
                ' event fires.
                chkStop.Checked = False     'No need to set this flag. It will set automatically when value of the check box is changed.

                'Show pending orders
                PollOrderQ()

                'Start the next order cycle
                NextOrder()

                'Set tray Menu flags
                TrayMenu.Items(0).Enabled = False
                ' Tray item 0 is enabled only while receiving is stopped and item 1 only while it
                ' runs, the same pairing that chkStop_CheckedChanged and the tray handlers use.
                TrayMenu.Items(1).Enabled = True
                Me.Refresh()
            Else
                tmrGetPendingOrder.Enabled = False
                tmrGetPendingOrder.Start()
                tmrPollOrderQ.Enabled = False
                tmrPollOrderQ.Start()

                chkStop.Checked = True

                'Set tray Menu flags
                TrayMenu.Items(0).Enabled = True
                TrayMenu.Items(1).Enabled = False
                Me.Refresh()
            End If

            ' The status, printer and clock timers start whether or not orders are being received.
            tmrShowStatus.Start()
            tmrPrinterStatus.Start()
            tmrShowDateTime.Start()

            Try
                ' Records the executable path under HKLM Software\EvdeRix, writing it only when
                ' the value is absent. Writing under HKLM needs elevated rights. Any failure is
                ' logged and loading goes on.
                Dim _localMachine As RegistryKey = Registry.LocalMachine
                ' OpenSubKey returns Nothing when the key does not exist, and that sends control
                ' to the CreateSubKey branch below.
                _localMachine = _localMachine.OpenSubKey("Software\EvdeRix\", True)
                Dim _filePath As String = String.Empty
                _filePath = Application.ExecutablePath

                Dim software As String = "Software"
                Dim softwarekey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey(software, True)

                If Not IsNothing(_localMachine) Then
                    ' GetValue returns Nothing when the value is absent, so an existing path is
                    ' never overwritten.
                    Dim _regValue As Object = _localMachine.GetValue("EvdeRix")
                    If (IsNothing(_regValue)) Then
                        _localMachine.SetValue("EvdeRix", _filePath)
                    End If
                Else
                    ' CreateSubKey opens the key if it exists and creates it if not. Either way
                    ' the path value is written.
                    Dim OSsubkey As Microsoft.Win32.RegistryKey = softwarekey.CreateSubKey("EvdeRix")
                    OSsubkey.SetValue("EvdeRix", _filePath)
                End If
            Catch ex As Exception
                CommonClass.CreateErrorLog(ex)
            End Try
            Try
                ' Starts the EvdeRixMonitor service on this machine if it is not running.
                ' CloseWindow stops it again.
                Dim _appMonitorService As New ServiceController("EvdeRixMonitor", My.Computer.Name)
                ' Reading Status throws InvalidOperationException when the service is not
                ' installed. That exception is logged by the Catch below and loading goes on.
                If Not (_appMonitorService.Status = ServiceControllerStatus.Running) Then
                    _appMonitorService.Start()
                End If
            Catch ex As Exception
                CommonClass.CreateErrorLog(ex)
            End Try
        Catch ex As UnauthorizedAccessException
            CommonClass.CreateErrorLog(ex)
        End Try
    End Sub

#Region "  CODE FOR PRINTER STATUS FUNCTIONS  "

    'The following call will show whether the printer is Online/Offline or Stopped
    Private Sub tmrPrinterStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPrinterStatus.Tick
        ' RunWorkerAsync throws while the worker is busy, so a tick that arrives during a slow
        ' status query is skipped.
        If Not (bgwPrinterStatus.IsBusy) Then
            bgwPrinterStatus.RunWorkerAsync()
        End If
    End Sub

    Private Sub bgwPrinterStatus_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwPrinterStatus.DoWork
        ' Runs off the UI thread. The returned text is handed to RunWorkerCompleted, which runs on
        ' the UI thread.
        e.Result = Printer.GetPrinterStatus(PrinterStateCode)
    End Sub

    Private Sub bgwPrinterStatus_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwPrinterStatus.RunWorkerCompleted
        ' Only non-empty status text is pushed, so a printer with nothing to report adds no
        ' message.
        If (e.Result.ToString.Length > 0) Then
            StatusStack.Push(e.Result.ToString())
        End If
    End Sub

#End Region

    Private Sub btnConfigDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigDetail.Click
        Dim _AppConfig As New frmEditConfigSettings()
        ' Modal dialog; this form waits until the settings dialog closes.
        _AppConfig.ShowDialog()
    End Sub

    Private Sub lblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClose.Click
        'If Me.WindowState = Normal
        If (WindowState = FormWindowState.Normal) Then
            'Then set windows state to minimize
            WindowState = FormWindowState.Minimized
        End If
    End Sub

    Private Sub btnChangePrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePrinter.Click
        Dim _pDialog As New PrintDialog

        Dim res As DialogResult = _pDialog.ShowDialog()
        Dim _flag As Boolean
        Dim _printer As Printer
        If (res = Windows.Forms.DialogResult.OK) Then
            _printer = New Printer
            ' The name comes from the printer the user picked. A False result means the change
            ' failed, and the error box tells the user to try again.
            _flag = _printer.SetDefaultPrinter(_pDialog.PrinterSettings.PrinterName)
            If (_flag) Then
                MessageBox.Show("Printer Changed.", "EvdeRix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("An error occured while changing the printer." + System.Environment.NewLine + "Please try again.", "EvdeRix-Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    Private Sub btnGeneratePDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneratePDF.Click
        Dim _printer As New Printer
        Dim _path As String
        ' InputBox returns an empty string on Cancel, which leads to the "Please select an XML
        ' file" branch below.
        _path = InputBox("Please select an XML file to convert into PDF file:", "Convert XML to PDF", "D:\OrderDetail.xml")

        If (_path.Length > 0) Then
            Try
                ' Each run writes to the same file, PrinterApp.pdf in the startup folder,
                ' replacing the last one.
                Dim _fileTitle As String = Path.Combine(Application.StartupPath, "PrinterApp.pdf")

                Dim oDataSet As DataSet = New DataSet()
                Using _reader As New StreamReader(_path)
                    ' ReadXml infers the tables and columns from the file. The XSL transform below
                    ' then turns that DataSet into HTML.
                    oDataSet.ReadXml(_reader.BaseStream)
                End Using

                Dim _converter As New EvdeRix.XMLtoPDFConvert.ConverterService()
                ' The stylesheet location comes from the XSLFileURL setting; its HTML output is
                ' what the converter service turns into PDF bytes.
                Dim _html As String = WelmeLia.Transform.GenerateHTML(Convert.ToString(ConfigurationManager.AppSettings("XSLFileURL")), oDataSet)
                Dim _buffer As Byte() = _converter.GeneratePDF(_html)

                If Not (_buffer Is Nothing) Then
                    ' FileMode.Create truncates an existing file, so the old PDF is fully
                    ' replaced.
                    Dim _fileStream As FileStream = New FileStream(_fileTitle, FileMode.Create, FileAccess.ReadWrite)
                    _fileStream.Write(_buffer, 0, _buffer.Length)
                    _fileStream.Close()

                    ' A successful write shows no message. Only a missing file after the write is
                    ' reported.
                    If (IO.File.Exists(_fileTitle)) Then
                    Else
                        MessageBox.Show("There was an error in generating PDF. Pleas try again.", "Error!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If

            Catch ex As Exception
                ' Any failure in reading, converting or writing is thrown on to the caller, not
                ' logged here.
                Throw ex
            End Try
        Else
            MessageBox.Show("Please select an XML file.", "Error!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#End Region

#Region "  CODE FOR LABELS  "

    ''' <summary>
    ''' All ten digit buttons share this handler. The pressed button's Text supplies the digit
    ''' appended to lblStatus, and that label also serves as the entry field that btnConfirm_Click
    ''' compares.
    ''' </summary>
    Private Sub ConfirmationCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click, btn1.Click, btn2.Click, btn3.Click, btn4.Click, btn5.Click, btn6.Click, btn7.Click, btn8.Click, btn9.Click

        ' While no order is shown, the pad does nothing.
        If (lblStatus.Text.Trim() = "No Order To Confirm") Then
            Exit Sub
        End If
        If (lblStatus.Text.Trim().Length > 1) Then
            lblStatus.Text = ""
        End If
        lblStatus.Text += CType(sender, Button).Text
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Clears only a typed number. Status messages such as "Wrong Code !" are not numeric and
        ' stay.
        If (IsNumeric(lblStatus.Text.Trim())) Then
            lblStatus.Text = ""
        End If
    End Sub

#End Region

#Region "  BACKGROUND WORKERS / TIMERS  "

    ''' <summary>
    ''' Runs on the worker thread. The pending-orders command finishes before the queue is read, and
    ''' the row found (or Nothing) becomes e.Result.
    ''' </summary>
    Private Sub bgwGetPendingOrder_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwGetPendingOrder.DoWork
        Dim _class As New PCLCMD_GetPendingOrders
        Dim _dr As DataRow
        _class.processCommand()
        _dr = OrderQ.readNextOrder()
        e.Result = _dr
    End Sub

    Private Sub bgwGetPendingOrder_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGetPendingOrder.RunWorkerCompleted
        ' Nothing means the queue had no order to show, and the screen is left as it is.
        Dim _dr As DataRow = CType(e.Result, DataRow)
        If (_dr Is Nothing) Then
        Else
            ' RunWorkerCompleted is raised on the UI thread here, so the labels can be set
            ' directly.
            DisplayOrderOnUI(_dr)
        End If
    End Sub

    'This timer retrieves the orders downloaded from XMLDownloader
    Private Sub tmrGetPendingOrder_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrGetPendingOrder.Tick

        ' Skips the tick while a previous fetch is still running.
        If Not (bgwGetPendingOrder.IsBusy) Then
            bgwGetPendingOrder.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Loads the full order from its XML by the queue row's OrderNumber; the queue row itself
    ''' supplies only QueueTime for the countdown. The labels are cleared first, so an order that
    ''' GetOrderFromXML cannot find leaves the labels empty and the form unchanged.
    ''' </summary>
    Private Sub DisplayOrderOnUI(ByVal dr As DataRow)

        Dim _drCurrentOrder As Data.DataRow = Nothing
        _drCurrentOrder = Order.GetOrderFromXML(CStr(dr.Item("OrderNumber")))

        'First clear the Labels
        ClearLabels()

        If (Not _drCurrentOrder Is Nothing) Then
            lblOrderNo.Text = CStr(_drCurrentOrder("OrderNumber"))
            lblOrderNo1.Text = CStr(_drCurrentOrder("OrderNumber"))
            lblRestSer.Text = CStr(_drCurrentOrder("ServiceType"))
            Dim _cdt As Date = CDate(_drCurrentOrder("ServiceDateTime"))
            lblOrderDt.Text = CStr(_cdt.Date)
            ' The hour is not padded but the minute is. For example, 9:05 shows as "9:05" and
            ' 14:30 as "14:30".
            lblOrderTime.Text = _cdt.Hour.ToString & ":" & _cdt.Minute.ToString("00")
            ' The "$" is a literal in the pattern. For example, 1234.5 becomes "$1234.50" and 0.5
            ' becomes "$0.50".
            lblOrderAmt.Text = Format(CDec(_drCurrentOrder("OrderTotal")), "$###0.00")
            lblMOP.Text = CStr(_drCurrentOrder("ModeOfPayment"))

            'Display the restaurant's name in lblRestName
            If Not (Config.RestaurantName.Equals(_drCurrentOrder("RestName").ToString())) Then
                lblRestName.Text = CStr(_drCurrentOrder("RestName"))
                Config.RestaurantName = lblRestName.Text.ToString()
                Config.Update()
            End If

            m_ConfirmationCodeFromXML = CStr(_drCurrentOrder("ConfirmationCode"))

            Dim _currentDateTime As Date = DateTime.Now
            Dim _ts As TimeSpan = _currentDateTime.Subtract(Convert.ToDateTime(dr("QueueTime")))

            'Calculate remaining time (in milliseconds) for confirming the order. 
            Dim _totalMilliSeconds As Long = Convert.ToInt64(ConfigurationManager.AppSettings("TotalTimeOut")) - _ts.TotalMilliseconds

            UcProgressBar1.Visible = True
            ' TotalTime, WTO and CurrentTime are all set before InitializeControl, which is called
            ' after them.
            UcProgressBar1.TotalTime = Convert.ToInt64(ConfigurationManager.AppSettings("TotalTimeOut"))     'Time in milliseconds
            UcProgressBar1.WTO = Convert.ToInt64(ConfigurationManager.AppSettings("WTO"))                    'Time in milliseconds

            ' The bar starts at the time that is left, not at the full timeout, so an order shown
            ' late starts partly used up.
            UcProgressBar1.CurrentTime = _totalMilliSeconds
            UcProgressBar1.InitializeControl()
            MaximizeMe()

            lblStatus.Text = "Please Confirm Order"
            lblStatus.BackColor = Color.FromArgb(0, 255, 255, 204)
            pnlStatus.BackColor = Color.FromArgb(0, 255, 255, 204)
            lblStatus.ForeColor = Color.Gray

            ' SendType is trimmed and upper-cased before comparison. SEND maps to "New", RESEND
            ' maps to "Copy", and any other value, including an empty one, maps to "Reminder".
            If (_drCurrentOrder("SendType").ToString().Trim().ToUpper() = "SEND") Then
                lblReminder.Text = "New"
            ElseIf (_drCurrentOrder("SendType").ToString().Trim().ToUpper() = "RESEND") Then
                lblReminder.Text = "Copy"
            Else
                lblReminder.Text = "Reminder"
            End If
            pnlReminder.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The typed text in lblStatus is compared exactly, without trimming, to the code loaded from
    ''' the order XML.
    ''' </summary>
    Private Sub btnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click

        If (lblStatus.Text.Trim = "No Order To Confirm") Then
            Exit Sub
        End If

        'Check Confirmation Code
        If (m_ConfirmationCodeFromXML = lblStatus.Text) AndAlso (m_ConfirmationCodeFromXML <> "") Then
            'Mark previous order confirmed
            confirmCurrentOrder()

            'Restore Initial Labels Text
            ClearLabels()

            'Set No Order To Confirm
            lblStatus.Text = "No Order To Confirm"

            ' Shows the following order, or hides the form if the queue has no live order left.
            NextOrder()
        Else
            ' The order stays on screen. The next digit press replaces this message, because the
            ' text is longer than one character.
            lblStatus.Text = "Wrong Code !"
            lblStatus.BackColor = Color.Orange
            pnlStatus.BackColor = Color.Orange
            lblStatus.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' lblOrderNo1 is hidden whatever bShow says. Only the other labels follow the flag.
    ''' </summary>
    Private Sub ShowLabels(ByVal bShow As Boolean)
        lblOrderNo.Visible = bShow
        lblOrderNo1.Visible = False
        lblRestSer.Visible = bShow
        lblOrderDt.Visible = bShow
        lblOrderTime.Visible = bShow
        lblOrderAmt.Visible = bShow
        lblMOP.Visible = bShow
        lblRestName.Visible = bShow
    End Sub

    ''' <summary>
    ''' lblRestName is left as it is, so the restaurant name stays between orders. Emptying the
    ''' stored code also blocks btnConfirm_Click until the next order is displayed.
    ''' </summary>
    Private Sub ClearLabels()
        lblOrderNo.Text = ""
        lblOrderNo1.Text = ""
        lblRestSer.Text = ""
        lblOrderDt.Text = ""
        lblOrderTime.Text = ""
        lblOrderAmt.Text = ""
        lblMOP.Text = ""
        m_ConfirmationCodeFromXML = ""
    End Sub

    ''' <summary>
    ''' Reads the queue head. A head row marked TimedOut is completed through timeOutOrder, and the
    ''' function calls itself again. It returns at the first row not timed out, or Nothing once
    ''' readNextOrder returns Nothing. For example, three timed-out rows ahead of a pending one mean
    ''' three recursive calls, each blocking the UI for 2 s, before the pending row comes back.
    ''' </summary>
    Private Function WaitUntilNextOrder() As DataRow
        Dim _dr As DataRow = OrderQ.readNextOrder()
        If (_dr Is Nothing) Then
            OrderFormFlag = False
            'NO orders
            MinimizeMe()
            Return Nothing
        Else
            'All Timed out
            If (_dr("Status") = PCL_EnumData.eStatus.TimedOut.ToString()) Then
                ClearLabels()

                'Mark current order timed out
                timeOutOrder()

                _dr = WaitUntilNextOrder()

                Return _dr
            Else
                OrderFormFlag = True
                Return _dr
            End If
        End If
    End Function

    ''' <summary>
    ''' Resets the status panel and hides the form entirely, leaving only the tray icon, rather than
    ''' minimizing it.
    ''' </summary>
    Private Sub MinimizeMe()
        lblStatus.Text = "No Order To Confirm"
        lblStatus.BackColor = Color.White
        lblStatus.ForeColor = Color.Gray
        pnlStatus.BackColor = Color.White
        pnlReminder.Visible = False

        ClearLabels()

        UcProgressBar1.Visible = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Show must come before the state change, because a hidden form does not appear just by
    ''' setting WindowState.
    ''' </summary>
    Private Sub MaximizeMe()
        Me.Show()
        WindowState = FormWindowState.Normal
    End Sub

    Private Sub NextOrder()
        Dim dr As DataRow = Nothing
        dr = WaitUntilNextOrder()

        If (dr Is Nothing) Then
        Else
            DisplayOrderOnUI(dr)
        End If
    End Sub

    ''' <summary>
    ''' Works on a clone so the live queue is not changed while it is walked. Queue.Clone is
    ''' shallow, so the DataRow objects are shared and the status written here lands on the same
    ''' rows. The rebuilt queue keeps the original order.
    ''' </summary>
    Private Sub PollOrderQ()

        Dim _orderDataQ As Queue = New Queue()
        _orderDataQ = CType(OrderQ.OrderDataQ.Clone(), Queue)
        Dim _orderDataQLocal As Queue = New Queue()

        OrderCounter = 0

        While (_orderDataQ.Count > 0)
            Try
                Dim _dr As DataRow = CType(_orderDataQ.Dequeue(), DataRow)
                Dim _orderDate As DateTime = Convert.ToDateTime(_dr("QueueTime"))

                ' A row whose QueueTime or Status cannot be converted throws before Enqueue. It is
                ' logged and left out of the rebuilt queue.
                _dr("Status") = HandleStatus(_dr)
                _orderDataQLocal.Enqueue(_dr)
                If Not (_dr("Status") = "TimedOut") Then
                    OrderCounter = OrderCounter + 1
                End If
            Catch ex As Exception
                CommonClass.CreateErrorLog(ex)
            End Try
        End While

        ' One order is taken to be on screen. For example, 3 live rows give "2 more order(s)",
        ' while 1 or 0 live rows push nothing.
        OrderCounter = OrderCounter - 1
        If OrderCounter > 0 Then
            StatusStack.Push(OrderCounter.ToString + " more order(s) to confirm..")
        End If
        ' Rows come back in their original order, each carrying its updated status.
        OrderQ.OrderDataQ = _orderDataQLocal
    End Sub


    ''' <summary>
    ''' Moves a row through Pending, Warning and TimedOut. Pending becomes Warning once 0 &lt;
    ''' remaining ≤ WTO, and becomes TimedOut at remaining ≤ 0. A row already Warning pushes a fresh
    ''' countdown while time is left and becomes TimedOut at zero. Any other status, or a Pending
    ''' row with more than WTO left, is returned unchanged. Each change pushes its message onto
    ''' StatusStack.
    ''' </summary>
    Public Function HandleStatus(ByVal dr As DataRow) As String
        Dim _millsecs As Long

        Dim _status As String = Convert.ToString(dr("Status"))
        Dim _orderDate As DateTime = Convert.ToDateTime(dr("QueueTime"))
        Dim _ts As TimeSpan = DateTime.Now.Subtract(_orderDate)

        'Calculate remaining time (in milliseconds) for confirming the order. 
        _millsecs = Convert.ToInt64(ConfigurationManager.AppSettings("TotalTimeOut")) - _ts.TotalMilliseconds


        Try
            Dim _minutes As Decimal
            If (_status = "Pending") Then
                'Convert milliseconds to minutes
                If (_millsecs <= Convert.ToInt64(ConfigurationManager.AppSettings("WTO")) And _millsecs > 0) Then
                    _status = "Warning"
                    ' For example, 150000 ms is 2.5 minutes, giving "Only 2 minutes and 30
                    ' seconds". 45000 ms is 0.75 minutes, which stays under one minute and gives
                    ' "Only 45 seconds".
                    _minutes = _millsecs / (1000 * 60)
                    If (_minutes >= 1) Then
                        StatusStack.Push("Only " + Decimal.Truncate(_minutes).ToString() + " minutes and " + Math.Round((_minutes - Decimal.Truncate(_minutes)) * 60).ToString() + " seconds remain to confirm order # " + Convert.ToString(dr("OrderNumber")))
                    Else
                        StatusStack.Push("Only " + Math.Round(_minutes * 60).ToString() + " seconds remain to confirm order # " + Convert.ToString(dr("OrderNumber")))
                    End If
                ElseIf (_millsecs <= 0) Then
                    _status = "TimedOut"
                    StatusStack.Push("Order # " + Convert.ToString(dr("OrderNumber")) + " has been timed out")
                End If
            End If

            'Update the status in Order Queue
            If (_status = "Warning") AndAlso (Convert.ToString(dr("Status")) = "Warning") Then
                If (_millsecs <= 0) Then
                    _status = "TimedOut"
                    StatusStack.Push("Order # " + Convert.ToString(dr("OrderNumber")) + " has been timed out")
                End If
                If (_millsecs > 0) Then
                    'Convert milliseconds to minutes
                    _minutes = _millsecs / (1000 * 60)
                    If (_minutes >= 1) Then
                        StatusStack.Push("Only " + Decimal.Truncate(_minutes).ToString() + " minutes and " + Math.Round((_minutes - Decimal.Truncate(_minutes)) * 60).ToString() + " seconds remain to confirm order # " + Convert.ToString(dr("OrderNumber")))
                    Else
                        StatusStack.Push("Only " + Math.Round(_minutes * 60).ToString() + " seconds remain to confirm order # " + Convert.ToString(dr("OrderNumber")))
                    End If
                End If
            End If
        Catch ex As Exception
            CommonClass.CreateErrorLog(ex)
        End Try

        Return _status
    End Function

    Private Sub tmrPollOrderQ_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPollOrderQ.Tick
        Try
            ' Errors are logged here so they do not leave the Tick handler.
            PollOrderQ()
        Catch ex As Exception
            CommonClass.CreateErrorLog(ex)
        End Try
    End Sub

    'Show latest flash message
    Private Sub tmrShowStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowStatus.Tick
        ' The default text is set on every tick and is replaced only when a message below is
        ' chosen.
        If (StopReceivingOrders) Then
            UcStatusBar1.lblStatus.Text = "Order receiving stopped.."
        Else
            UcStatusBar1.lblStatus.Text = "Waiting for orders.."
        End If
        Dim _status As String = String.Empty
        Dim _isMessageReadyToDisplay As Boolean = False
        Try
            ' Pops messages until one can be shown, so at most one is shown per tick. Messages
            ' without "#" are shown at once. Timed-out messages are always shown. Other order
            ' messages are shown only if an OrderNumber from OrderIndex.xml occurs in the text.
            ' Messages popped but not chosen are dropped.
            While (StatusStack.Count > 0)
                _status = Convert.ToString(StatusStack.Pop())

                If (_status.IndexOf("#") > 0) Then
                    'Check status of order
                    If (_status.IndexOf("timed out") > 0) Then
                        _isMessageReadyToDisplay = True
                        Exit While
                    End If

                    Dim _ds As DataSet = New DataSet()
                    ' The index file is read again for each order message, on the UI thread.
                    _ds.ReadXml(Path.Combine(ConfigurationManager.AppSettings("OrderIndexXMLPath"), "OrderIndex.xml"))
                    If (_ds.Tables.Count > 0) Then
                        For Each _dr As DataRow In _ds.Tables(0).Rows
                            If (_status.IndexOf(_dr("OrderNumber").ToString()) > 0) Then
                                _isMessageReadyToDisplay = True
                                Exit While
                            End If
                        Next
                    End If
                Else
                    _isMessageReadyToDisplay = True
                    Exit While
                End If
            End While

            If (_isMessageReadyToDisplay) Then
                UcStatusBar1.lblStatus.Text = _status
            End If
        Catch ex As Exception
            CommonClass.CreateErrorLog(ex)
        End Try
    End Sub

    Private Sub tmrShowDateTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowDateTime.Tick
        If Not (bgwShowDateTime.IsBusy) Then
            bgwShowDateTime.RunWorkerAsync()
        End If
    End Sub

    Private Sub bgwShowDateTime_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwShowDateTime.DoWork
        ' Reads the current time on the worker thread. The completed handler turns it into date
        ' and time text.
        e.Result = DateTime.Now
    End Sub

    Private Sub bgwShowDateTime_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwShowDateTime.RunWorkerCompleted
        lblDate.Text = Convert.ToDateTime(e.Result).ToShortDateString()
        lblTime.Text = Convert.ToDateTime(e.Result).ToLongTimeString()
    End Sub

#End Region

    ''' <summary>
    ''' Shows "Thank You" and forces a repaint before Sleep blocks the UI thread for 2 s. Then it
    ''' completes the queue head as Confirm and sends the confirmation from the order's saved XML.
    ''' If that file is missing, OrderQ is still completed, but PCLCMD_ConfirmOrder is not called.
    ''' </summary>
    Sub confirmCurrentOrder()
        lblStatus.Text = "Thank You"
        lblStatus.BackColor = Color.LightGreen
        pnlStatus.BackColor = Color.LightGreen
        lblStatus.ForeColor = Color.Black
        Me.Refresh()
        Threading.Thread.Sleep(2000)
        tmrDisplayThankU.Start()

        Dim _drCurrentOrder As DataRow = Nothing
        Dim _currentOrderPath As String = String.Empty
        Dim _ds As New DataSet
        Dim _currentOrderId As Long = 0
        Dim _currentConfirmationCode As String = String.Empty
        _drCurrentOrder = OrderQ.CompleteOrder("Confirm")

        If Not (_drCurrentOrder Is Nothing) Then
            Dim _currentOrderNumber As String = _drCurrentOrder("OrderNumber").ToString().Trim

            _currentOrderPath = FileIO.RetrieveFile(_currentOrderNumber, ".xml")

            If (IO.File.Exists(_currentOrderPath)) Then
                _ds.ReadXml(_currentOrderPath)
                ' OrderId and ConfirmationCode come from the first row of the first table in the
                ' saved order file.
                _currentOrderId = _ds.Tables(0).Rows(0)("OrderId")
                _currentConfirmationCode = _ds.Tables(0).Rows(0)("ConfirmationCode")
                Dim _confirmOrder As New PCLCMD_ConfirmOrder
                ' The stored ConfirmationCode from the file is sent along with "Success" and the
                ' OrderId.
                _confirmOrder.processCommand(_currentOrderId, "Success", _currentConfirmationCode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Completes the queue head as TimeOut, then shows the failure panel for 2 s on a blocked UI
    ''' thread. No command is sent here.
    ''' </summary>
    Sub timeOutOrder()
        OrderQ.CompleteOrder("TimeOut")

        lblStatus.Text = "Cofirmation Failed"
        lblStatus.BackColor = Color.Orange
        pnlStatus.BackColor = Color.Orange
        lblStatus.ForeColor = Color.Black
        Me.Refresh()
        Threading.Thread.Sleep(2000)
        tmrDisplayThankU.Start()

    End Sub

    ''' <summary>
    ''' When the progress bar's width has fallen to zero and OrderQ.NofOrders reports at least one
    ''' order, the current order is timed out and the next one is shown.
    ''' </summary>
    Private Sub tmrTest_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTest.Tick
        If Not (UcProgressBar1.Width > 0) Then

            If Not (OrderQ.NofOrders() <= 0) Then

                'Mark current order timed out
                timeOutOrder()

                NextOrder()

            End If
        End If
    End Sub

    Private Sub tmrDisplayThankU_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDisplayThankU.Tick
        ' Stops after its first tick, so each start gives a single interval.
        tmrDisplayThankU.Stop()
    End Sub

    Private Sub btnCloseWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseWindow.Click
        CloseWindow()
    End Sub

    ''' <summary>
    ''' After a Yes, the monitor service started at load is stopped and the process is killed. The
    ''' Catch does the same, so the process ends even when the service call fails. Kill ends at
    ''' once, without the normal form closing events.
    ''' </summary>
    Private Sub CloseWindow()
        Dim _closeYes As DialogResult = MessageBox.Show("Are you sure you want to close EvdeRix?", "Close Window", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If (_closeYes = System.Windows.Forms.DialogResult.Yes) Then
            Try
                Dim _appMonitorService As New ServiceController("EvdeRixMonitor", My.Computer.Name)
                If Not (_appMonitorService.Status = ServiceControllerStatus.Stopped) Then
                    _appMonitorService.Stop()
                End If

                Me.Dispose()
                System.Diagnostics.Process.GetCurrentProcess.Kill()
            Catch ex As Exception
                CommonClass.CreateErrorLog(ex)
                Me.Dispose()
                System.Diagnostics.Process.GetCurrentProcess.Kill()
            End Try
        End If
    End Sub

    Private Sub frmConfirmOrders_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Minimizing hides the form, so it is reached again only through the tray icon.
        If (FormWindowState.Minimized = Me.WindowState) Then
            Me.Hide()
        End If
    End Sub

    Private Sub TrayIcon_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrayIcon.MouseDoubleClick
        ' Show comes before restoring WindowState, the same order MaximizeMe uses.
        Me.Show()
        WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Does what the fetch worker does, but synchronously on the UI thread, so the form waits for
    ''' the command to finish.
    ''' </summary>
    Private Sub btnChkOrders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChkOrders.Click
        Dim _class As New PCLCMD_GetPendingOrders
        Dim _dr As DataRow
        _class.processCommand()
        _dr = OrderQ.readNextOrder()
        If (_dr Is Nothing) Then
        Else
            DisplayOrderOnUI(_dr)
        End If
    End Sub

    Private Sub chkStop_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStop.CheckedChanged
        ' The flag is saved to the config file first, so the choice survives a restart and the
        ' load handler reads it back.
        SetOrderReceivingFlag(chkStop.Checked)
        StopReceivingOrders = chkStop.Checked
        ' Stopping also halts tmrNextOrder, and resuming starts it together with the fetch and
        ' poll timers.
        If (chkStop.Checked) Then
            tmrGetPendingOrder.Stop()
            tmrGetPendingOrder.Enabled = False
            tmrNextOrder.Stop()
            tmrNextOrder.Enabled = False
            tmrPollOrderQ.Stop()
            tmrPollOrderQ.Enabled = False

            'Set tray Menu flags
            TrayMenu.Items(0).Enabled = True
            TrayMenu.Items(1).Enabled = False
            StatusStack.Push("Order receiving stopped..")
            Me.Refresh()
        Else
            tmrGetPendingOrder.Enabled = True
            tmrGetPendingOrder.Start()
            tmrNextOrder.Enabled = True
            tmrNextOrder.Start()
            tmrPollOrderQ.Enabled = True
            tmrPollOrderQ.Start()

            'Set tray Menu flags
            TrayMenu.Items(0).Enabled = False
            TrayMenu.Items(1).Enabled = True
            StatusStack.Push("Order receiving started..")
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the setting in the exe's config file. The key is removed first because Add on an
    ''' existing key appends to its value instead of replacing it. The Boolean becomes the text True
    ''' or False. RefreshSection makes later AppSettings reads see the saved value.
    ''' </summary>
    Private Sub SetOrderReceivingFlag(ByVal KeyValue As Boolean)
        Dim _config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        Dim _key As String = "StopReceivingOrders"

        Try
            If Not (IsNothing(_config.AppSettings.Settings(_key))) Then
                _config.AppSettings.Settings().Remove(_key)
            End If

            _config.AppSettings.Settings().Add(_key, KeyValue)

            _config.Save(ConfigurationSaveMode.Modified)
            ConfigurationManager.RefreshSection("appSettings")

        Catch ex As Exception
            CommonClass.CreateErrorLog(ex)
        End Try
    End Sub

    Private Sub StartReceiving_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartReceiving.Click
        SetOrderReceivingFlag(False)

        ' Unchecking the box raises chkStop_CheckedChanged when the value changes. The steps below
        ' give the same timer state when the box was already unchecked.
        chkStop.Checked = False
        tmrGetPendingOrder.Start()
        tmrGetPendingOrder.Enabled = True
        tmrNextOrder.Start()
        tmrNextOrder.Enabled = True
        tmrPollOrderQ.Start()
        tmrPollOrderQ.Enabled = True
        StatusStack.Push("Order receiving started..")

        'Set tray Menu flags
        TrayMenu.Items(0).Enabled = False
        TrayMenu.Items(1).Enabled = True

        Me.Refresh()
    End Sub

    Private Sub StopReceiving_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopReceiving.Click
        SetOrderReceivingFlag(True)

        ' Checking the box raises chkStop_CheckedChanged when the value changes. The steps below
        ' give the stopped state either way.
        chkStop.Checked = True
        tmrGetPendingOrder.Stop()
        tmrGetPendingOrder.Enabled = False
        tmrNextOrder.Stop()
        tmrNextOrder.Enabled = False
        tmrPollOrderQ.Stop()
        tmrPollOrderQ.Enabled = False
        StatusStack.Push("Order receiving stopped..")

        'Set tray Menu flags
        TrayMenu.Items(0).Enabled = True
        TrayMenu.Items(1).Enabled = False
        Me.Refresh()
    End Sub

    Private Sub ExitApplication_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitApplication.Click
        CloseWindow()
    End Sub

    ''' <summary>
    ''' Each setting that is present must be a positive integer. A missing key leaves the designer's
    ''' interval. The first three values go through Convert.ToInt32 and the Interval setter without
    ''' a check, while StatusDisplayInterval is skipped when it does not parse or is not above zero.
    ''' </summary>
    Private Sub SetTimersInterval()
        'Set Printer Status Timer Interval
        If Not (IsNothing(ConfigurationManager.AppSettings("PrinterStatusInterval"))) Then
            tmrPrinterStatus.Interval = Convert.ToInt32(ConfigurationManager.AppSettings("PrinterStatusInterval"))
        End If

        'Set Order Polling Interval
        If Not (IsNothing(ConfigurationManager.AppSettings("PollingInterval"))) Then
            tmrPollOrderQ.Interval = Convert.ToInt32(ConfigurationManager.AppSettings("PollingInterval"))
        End If

        'Set Downloading Pending Orders XML Interval
        If Not (IsNothing(ConfigurationManager.AppSettings("PendingOrderInterval"))) Then
            tmrGetPendingOrder.Interval = Convert.ToInt32(ConfigurationManager.AppSettings("PendingOrderInterval"))
        End If

        'Set Status Display Timer Interval
        If Not (IsNothing(ConfigurationManager.AppSettings("StatusDisplayInterval"))) Then
            Dim _statusInterval As Integer
            If Integer.TryParse(ConfigurationManager.AppSettings("StatusDisplayInterval"), _statusInterval) AndAlso _statusInterval > 0 Then
                tmrShowStatus.Interval = _statusInterval
            End If
        End If
    End Sub

    Private Sub SetDefaultPrinter()

        ' Runs only when no DefaultPrinter setting exists. It then asks WMI for the Windows
        ' default printer.
        If (IsNothing(ConfigurationManager.AppSettings("DefaultPrinter"))) Then
            'Read Printer Name
            Dim _printerName As String
            Dim _printersQuery As ObjectQuery

            _printersQuery = New ObjectQuery("SELECT DeviceID FROM Win32_Printer WHERE Default = True")
            Dim _printerSearch As New ManagementObjectSearcher(New ManagementScope(), _printersQuery)
            _printerName = ""
            Try
                ' If several printers match, the last one wins. If none match, an empty name is
                ' passed on and the error box is shown when the call fails.
                For Each mo As ManagementObject In _printerSearch.Get()
                    _printerName = Convert.ToString(mo.Properties("DeviceID").Value)
                Next

                Dim _isSuccess As Boolean
                Dim _printer As New Printer
                _isSuccess = _printer.SetDefaultPrinter(_printerName)

                If Not (_isSuccess) Then
                    MessageBox.Show("An error occured while selecting the default printer for the application." + System.Environment.NewLine + "Please select the printer manually.", "EvdeRix-Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Catch ex As Exception
                CommonClass.CreateErrorLog(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs off the UI thread. QueueTime is rewritten as DateTime text in the current culture
    ''' before the table goes to the grid. When the file is absent, e.Result stays Nothing and the
    ''' completed handler hides the grid.
    ''' </summary>
    Private Sub bgwShowOldOrders_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwShowOldOrders.DoWork
        Dim _orderIndex As New DataSet
        Dim _OldOrderIndexXML As String = Path.Combine(Application.StartupPath, "OldOrderIndex.xml")
        If (File.Exists(_OldOrderIndexXML)) Then
            _orderIndex.ReadXml(_OldOrderIndexXML)
            If (_orderIndex.Tables.Count > 0) Then
                For Each _dr As DataRow In _orderIndex.Tables(0).Rows
                    _dr("QueueTime") = Convert.ToDateTime(_dr("QueueTime")).ToString()
                Next
                e.Result = _orderIndex.Tables(0)
            Else
                e.Result = Nothing
            End If
        End If
    End Sub

    Private Sub bgwShowOldOrders_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwShowOldOrders.RunWorkerCompleted
        ' On a worker error the grid keeps whatever it showed before.
        If (Not e.Error Is Nothing) Then
            Exit Sub
        End If

        If (Not e.Result Is Nothing) Then
            grdOldOrders.DataSource = CType(e.Result, DataTable)
            lblOrderCount.Text = CType(e.Result, DataTable).Rows.Count.ToString() + " orders in archives."
            ' The headers and sort are applied after DataSource is set, because the columns exist
            ' only once the table is bound.
            grdOldOrders.Sort(grdOldOrders.Columns("QueueTime"), System.ComponentModel.ListSortDirection.Descending)
            grdOldOrders.Columns("OrderNumber").HeaderText = "Order"
            grdOldOrders.Columns("Status").HeaderText = "Status"
            grdOldOrders.Columns("QueueTime").HeaderText = "Arrival Date/Time"
            grdOldOrders.Columns("QueueTime").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            grdOldOrders.Visible = True
            tbOldOrders.Refresh()
        Else
            grdOldOrders.Visible = False
            tbOldOrders.Refresh()
        End If
    End Sub

    Private Sub btnPrintOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintOrder.Click

        Dim ordernumber As String = ""

        ' Only the first selected row is used; the loop exits after it.
        If (grdOldOrders.RowCount > 0) Then
            Try
                Dim i As Integer
                For i = 0 To grdOldOrders.RowCount - 1
                    If (grdOldOrders.Rows(i).Selected) Then
                        ' The folder is FileSavePath plus the part of the order number before the
                        ' first "_". For example, "D:\Orders\" and "1234_2" give
                        ' "D:\Orders\1234\1234_2.pdf". A number without "_" makes Substring throw,
                        ' and the exception is logged.
                        ordernumber = Path.Combine((ConfigurationManager.AppSettings("FileSavePath") + grdOldOrders.Rows(i).Cells("OrderNumber").Value.ToString().Substring(0, grdOldOrders.Rows(i).Cells("OrderNumber").Value.ToString().IndexOf("_"))), grdOldOrders.Rows(i).Cells("OrderNumber").Value.ToString().Trim() + ".pdf")
                        Dim _printer As New Printer

                        If (IO.File.Exists(ordernumber)) Then
                            _printer.PrintDocument(ordernumber, Printer.PrintFileType.PDFFile)
                        End If
                        Exit For
                    End If
                Next
            Catch ex As Exception
                CommonClass.CreateErrorLog(ex)
            End Try
        End If
    End Sub

    Private Sub tbOrder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOrder.SelectedIndexChanged
        ' Each tab switch reloads the archive unless a load is already running.
        If Not (bgwShowOldOrders.IsBusy) Then
            bgwShowOldOrders.RunWorkerAsync()
        End If
    End Sub

    Private Sub btnShowOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowOrder.Click
        Dim ordernumber As String = ""

        If (grdOldOrders.RowCount > 0) Then
            Try
                Dim i As Integer
                For i = 0 To grdOldOrders.RowCount - 1
                    If (grdOldOrders.Rows(i).Selected) Then
                        ' Same path rule as btnPrintOrder_Click. Process.Start opens the PDF with
                        ' its default application.
                        ordernumber = Path.Combine((ConfigurationManager.AppSettings("FileSavePath") + grdOldOrders.Rows(i).Cells("OrderNumber").Value.ToString().Substring(0, grdOldOrders.Rows(i).Cells("OrderNumber").Value.ToString().IndexOf("_"))), grdOldOrders.Rows(i).Cells("OrderNumber").Value.ToString().Trim() + ".pdf")
                        If (IO.File.Exists(ordernumber)) Then
                            Process.Start(ordernumber)
                        End If
                        Exit For
                    End If
                Next
            Catch ex As Exception
                CommonClass.CreateErrorLog(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows the configured printer's margins before and after changing them on this dialog's
    ''' settings object. It then prints a sample PDF on a separate thread while WMI is queried for
    ''' that printer, and joins the thread before returning.
    ''' </summary>
    Private Sub btnTestPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestPrint.Click

        Try
            Dim _pDialog As New PrintDialog
            _pDialog.PrinterSettings.PrinterName = ConfigurationManager.AppSettings("DefaultPrinter")

            MessageBox.Show(_pDialog.PrinterSettings.DefaultPageSettings.Margins.ToString(), ConfigurationManager.AppSettings("DefaultPrinter"))
            _pDialog.PrinterSettings.DefaultPageSettings.Margins = New Drawing.Printing.Margins(0, 0, 50, 50)
            MessageBox.Show(_pDialog.PrinterSettings.DefaultPageSettings.Margins.ToString(), ConfigurationManager.AppSettings("DefaultPrinter"))

            Dim _t1 As New Threading.Thread(AddressOf Print)
            ' Printing runs on its own thread while the WMI query below runs on the UI thread.
            _t1.Start(Path.Combine(Application.StartupPath, "PrinterApp_Width793.pdf"))

            If Not (IsNothing(ConfigurationManager.AppSettings("DefaultPrinter"))) Then
                ' Backslashes and quotes are escaped for the WQL string literal. For example,
                ' \\srv\p becomes \\\\srv\\p.
                Dim _printersQuery As New ObjectQuery("SELECT PrinterState, DetectedErrorState, ExtendedDetectedErrorState, Caption, Default, DeviceID, ExtendedPrinterStatus, Name, Network, PortName, PrinterStatus, Status, WorkOffline FROM Win32_Printer WHERE DeviceID = '" + ConfigurationManager.AppSettings("DefaultPrinter").Replace("\", "\\").Replace("'", "\'") + "'")
                Dim _printerSearch As New ManagementObjectSearcher(New ManagementScope(), _printersQuery)

                Dim _str As String = ""
                Try
                    For Each _mo As ManagementObject In _printerSearch.Get()
                        For Each _prop As PropertyData In _mo.Properties
                            _str = _str + _prop.Name + " = " + Convert.ToString(_prop.Value) + System.Environment.NewLine
                        Next
                    Next

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Else
                MessageBox.Show("No printer is specified.")
            End If
            If (_t1.IsAlive) Then
                ' Waits for the print thread, so the handler does not return until printing is
                ' done.
                _t1.Join()
            End If

        Catch ex As Exception
            CommonClass.CreateErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Takes Object so it can serve as the thread's parameterized start method.
    ''' </summary>
    Private Sub Print(ByVal path As Object)
        Dim _pr As New Printer

        _pr.PrintDocument(path.ToString(), Printer.PrintFileType.PDFFile)
    End Sub

    ''' <summary>
    ''' Counts processes with this name and executable path. A second match means another instance
    ''' is running, so this instance ends itself, whatever order Process.GetProcesses gives.
    ''' </summary>
    Private Sub IsAlreadyRunning()
        ' With two instances, the first matching process raises counter from 1 to 2. The second
        ' match, at counter 2, shows the message and kills this process.
        Dim counter As Integer = 1
        For Each _process As Process In Process.GetProcesses(My.Computer.Name)
            Try
                If (_process.ProcessName = "EvdeRix") Then
                    If (_process.MainModule.FileName = Application.ExecutablePath) Then
                        If counter > 1 Then
                            MessageBox.Show("Application is already running on this machine.", "EvdeRix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Process.GetCurrentProcess.Kill()
                        Else
                            counter += 1
                        End If
                    End If
                End If
            Catch ex As InvalidOperationException
                ' A process that ended after it was listed has no name left to read; it is passed over.
            End Try
        Next
    End Sub

    Private Sub btnTextPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTextPrint.Click
        ' Splits a 12-character code into blocks of four. "000011112222" becomes "0000 11112222",
        ' then "0000 1111 2222", and the third Insert, at index 14 = length, adds a trailing
        ' space. Codes shorter than 12 characters are left as they are.
        Dim confirmationCode As String = "000011112222"
        If Not confirmationCode.Length < 12 Then
            confirmationCode = confirmationCode.Insert(4, " ").Insert(9, " ").Insert(14, " ")
        End If

        Dim _gsProcess As New Diagnostics.Process
        _gsProcess.StartInfo.FileName = "C:\Program Files\gs\gs8.60\bin\gswin32.exe"
        _gsProcess.StartInfo.Arguments = "-q -sDEVICE=""EPSON AL-C2000 PS3"" -sOutputFile=""D:\sample.pdf"""
        ' UseShellExecute must be False for RedirectStandardOutput to be allowed.
        _gsProcess.StartInfo.UseShellExecute = False
        _gsProcess.StartInfo.RedirectStandardOutput = True
        _gsProcess.Start()

    End Sub

End Class
