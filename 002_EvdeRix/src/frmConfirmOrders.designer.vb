Partial Class frmConfirmOrders
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfirmOrders))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bgwGetPendingOrder = New System.ComponentModel.BackgroundWorker()
        Me.tmrGetPendingOrder = New System.Windows.Forms.Timer(Me.components)
        Me.bgwShowStatus = New System.ComponentModel.BackgroundWorker()
        Me.tmrPollOrderQ = New System.Windows.Forms.Timer(Me.components)
        Me.tmrShowDateTime = New System.Windows.Forms.Timer(Me.components)
        Me.tmrShowStatus = New System.Windows.Forms.Timer(Me.components)
        Me.tmrNextOrder = New System.Windows.Forms.Timer(Me.components)
        Me.bgwShowDateTime = New System.ComponentModel.BackgroundWorker()
        Me.bgwPrinterStatus = New System.ComponentModel.BackgroundWorker()
        Me.tmrPrinterStatus = New System.Windows.Forms.Timer(Me.components)
        Me.tmrTest = New System.Windows.Forms.Timer(Me.components)
        Me.tmrDisplayThankU = New System.Windows.Forms.Timer(Me.components)
        Me.TrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TrayMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StartReceiving = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopReceiving = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitApplication = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwShowOldOrders = New System.ComponentModel.BackgroundWorker()
        Me.tmrSendToPrinter = New System.Windows.Forms.Timer(Me.components)
        Me.bgwSendToPrinter = New System.ComponentModel.BackgroundWorker()
        Me.btnConfirm = New System.Windows.Forms.Button()
        Me.btnCloseWindow = New System.Windows.Forms.Button()
        Me.pnlBody = New System.Windows.Forms.Panel()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblOrderNo = New System.Windows.Forms.Label()
        Me.lblClose = New System.Windows.Forms.Label()
        Me.lblRestName = New System.Windows.Forms.Label()
        Me.tbOrder = New System.Windows.Forms.TabControl()
        Me.tbConfirmOrders = New System.Windows.Forms.TabPage()
        Me.lblMOP = New System.Windows.Forms.Label()
        Me.lblOrderAmt = New System.Windows.Forms.Label()
        Me.lblOrderNo1 = New System.Windows.Forms.Label()
        Me.lblOrderTime = New System.Windows.Forms.Label()
        Me.lblOrderDt = New System.Windows.Forms.Label()
        Me.lblRestSer = New System.Windows.Forms.Label()
        Me.pnlReminder = New System.Windows.Forms.Panel()
        Me.lblReminder = New System.Windows.Forms.Label()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btn0 = New System.Windows.Forms.Button()
        Me.btn9 = New System.Windows.Forms.Button()
        Me.btn8 = New System.Windows.Forms.Button()
        Me.btn7 = New System.Windows.Forms.Button()
        Me.btn6 = New System.Windows.Forms.Button()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.tbOldOrders = New System.Windows.Forms.TabPage()
        Me.btnShowOrder = New System.Windows.Forms.Button()
        Me.btnPrintOrder = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblOrderCounter = New System.Windows.Forms.Label()
        Me.lblOldOrders = New System.Windows.Forms.Label()
        Me.grdOldOrders = New System.Windows.Forms.DataGridView()
        Me.tbSettings = New System.Windows.Forms.TabPage()
        Me.chkStop = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.UpgradeApp = New System.Windows.Forms.Button()
        Me.btnChangePrinter = New System.Windows.Forms.Button()
        Me.btnConfigDetail = New System.Windows.Forms.Button()
        Me.btnChkConnection = New System.Windows.Forms.Button()
        Me.btnChkOrders = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.btnRcptPrnt = New System.Windows.Forms.Button()
        Me.btnGetTestOrder = New System.Windows.Forms.Button()
        Me.btnOpenCloseRest = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.btnSchedule = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tmrIMMsgStatus = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPollOnRequest = New System.Windows.Forms.Timer(Me.components)
        Me.tmrInternetConn = New System.Windows.Forms.Timer(Me.components)
        Me.UcMarquee1 = New EvdeRix.ucMarquee()
        Me.UcStatusBar1 = New EvdeRix.ucStatusBar()
        Me.UcProgressBar1 = New EvdeRix.ucProgressBar()
        Me.TrayMenu.SuspendLayout()
        Me.pnlBody.SuspendLayout()
        Me.tbOrder.SuspendLayout()
        Me.tbConfirmOrders.SuspendLayout()
        Me.pnlReminder.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tbOldOrders.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grdOldOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbSettings.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'bgwGetPendingOrder
        '
        Me.bgwGetPendingOrder.WorkerSupportsCancellation = True
        '
        'tmrGetPendingOrder
        '
        Me.tmrGetPendingOrder.Enabled = True
        Me.tmrGetPendingOrder.Interval = 30000
        '
        'bgwShowStatus
        '
        Me.bgwShowStatus.WorkerSupportsCancellation = True
        '
        'tmrPollOrderQ
        '
        Me.tmrPollOrderQ.Enabled = True
        Me.tmrPollOrderQ.Interval = 15000
        '
        'tmrShowDateTime
        '
        Me.tmrShowDateTime.Enabled = True
        Me.tmrShowDateTime.Interval = 1000
        '
        'tmrShowStatus
        '
        Me.tmrShowStatus.Enabled = True
        Me.tmrShowStatus.Interval = 5000
        '
        'tmrNextOrder
        '
        Me.tmrNextOrder.Interval = 1000
        '
        'bgwShowDateTime
        '
        Me.bgwShowDateTime.WorkerSupportsCancellation = True
        '
        'bgwPrinterStatus
        '
        Me.bgwPrinterStatus.WorkerSupportsCancellation = True
        '
        'tmrPrinterStatus
        '
        Me.tmrPrinterStatus.Enabled = True
        Me.tmrPrinterStatus.Interval = 20000
        '
        'tmrTest
        '
        Me.tmrTest.Interval = 300000
        '
        'tmrDisplayThankU
        '
        Me.tmrDisplayThankU.Interval = 90000
        '
        'TrayIcon
        '
        Me.TrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.TrayIcon.BalloonTipText = "Online Orders"
        Me.TrayIcon.ContextMenuStrip = Me.TrayMenu
        Me.TrayIcon.Icon = CType(resources.GetObject("TrayIcon.Icon"), System.Drawing.Icon)
        Me.TrayIcon.Text = "Online Orders"
        Me.TrayIcon.Visible = True
        '
        'TrayMenu
        '
        Me.TrayMenu.DropShadowEnabled = False
        Me.TrayMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartReceiving, Me.StopReceiving, Me.ToolStripSeparator1, Me.ExitApplication})
        Me.TrayMenu.Name = "TrayMenu"
        Me.TrayMenu.Size = New System.Drawing.Size(191, 76)
        '
        'StartReceiving
        '
        Me.StartReceiving.Name = "StartReceiving"
        Me.StartReceiving.Size = New System.Drawing.Size(190, 22)
        Me.StartReceiving.Text = "Start Receiving Orders"
        '
        'StopReceiving
        '
        Me.StopReceiving.Name = "StopReceiving"
        Me.StopReceiving.Size = New System.Drawing.Size(190, 22)
        Me.StopReceiving.Text = "Stop Receiving Orders"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(187, 6)
        '
        'ExitApplication
        '
        Me.ExitApplication.Name = "ExitApplication"
        Me.ExitApplication.Size = New System.Drawing.Size(190, 22)
        Me.ExitApplication.Text = "Exit"
        '
        'bgwShowOldOrders
        '
        Me.bgwShowOldOrders.WorkerSupportsCancellation = True
        '
        'tmrSendToPrinter
        '
        Me.tmrSendToPrinter.Interval = 500
        '
        'bgwSendToPrinter
        '
        Me.bgwSendToPrinter.WorkerSupportsCancellation = True
        '
        'btnConfirm
        '
        Me.btnConfirm.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnConfirm.FlatAppearance.BorderSize = 0
        Me.btnConfirm.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnConfirm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirm.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold)
        Me.btnConfirm.ForeColor = System.Drawing.Color.Gray
        Me.btnConfirm.Location = New System.Drawing.Point(221, 171)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(104, 52)
        Me.btnConfirm.TabIndex = 9
        Me.btnConfirm.Text = "Confirm"
        Me.btnConfirm.UseVisualStyleBackColor = False
        '
        'btnCloseWindow
        '
        Me.btnCloseWindow.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnCloseWindow.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCloseWindow.FlatAppearance.BorderSize = 0
        Me.btnCloseWindow.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnCloseWindow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseWindow.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseWindow.ForeColor = System.Drawing.Color.Gray
        Me.btnCloseWindow.Location = New System.Drawing.Point(105, 3)
        Me.btnCloseWindow.Name = "btnCloseWindow"
        Me.btnCloseWindow.Size = New System.Drawing.Size(96, 57)
        Me.btnCloseWindow.TabIndex = 1
        Me.btnCloseWindow.Text = "Close Window"
        Me.btnCloseWindow.UseVisualStyleBackColor = False
        '
        'pnlBody
        '
        Me.pnlBody.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlBody.BackgroundImage = My.Resources.Resources.bodyBg
        Me.pnlBody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBody.Controls.Add(Me.UcMarquee1)
        Me.pnlBody.Controls.Add(Me.lblTime)
        Me.pnlBody.Controls.Add(Me.lblDate)
        Me.pnlBody.Controls.Add(Me.UcStatusBar1)
        Me.pnlBody.Controls.Add(Me.lblOrderNo)
        Me.pnlBody.Controls.Add(Me.lblClose)
        Me.pnlBody.Controls.Add(Me.lblRestName)
        Me.pnlBody.Controls.Add(Me.tbOrder)
        Me.pnlBody.Controls.Add(Me.Panel2)
        Me.pnlBody.Location = New System.Drawing.Point(12, 12)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(650, 488)
        Me.pnlBody.TabIndex = 12
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.ForeColor = System.Drawing.Color.White
        Me.lblTime.Location = New System.Drawing.Point(530, 430)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(34, 13)
        Me.lblTime.TabIndex = 18
        Me.lblTime.Text = "Time"
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.ForeColor = System.Drawing.Color.White
        Me.lblDate.Location = New System.Drawing.Point(530, 411)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(34, 13)
        Me.lblDate.TabIndex = 17
        Me.lblDate.Text = "Date"
        '
        'lblOrderNo
        '
        Me.lblOrderNo.AutoSize = True
        Me.lblOrderNo.BackColor = System.Drawing.Color.Transparent
        Me.lblOrderNo.Font = New System.Drawing.Font("Verdana", 25.0!, System.Drawing.FontStyle.Bold)
        Me.lblOrderNo.ForeColor = System.Drawing.Color.Gray
        Me.lblOrderNo.Location = New System.Drawing.Point(381, 7)
        Me.lblOrderNo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Size = New System.Drawing.Size(0, 41)
        Me.lblOrderNo.TabIndex = 14
        '
        'lblClose
        '
        Me.lblClose.AutoSize = True
        Me.lblClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblClose.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblClose.Font = New System.Drawing.Font("Verdana", 12.0!)
        Me.lblClose.ForeColor = System.Drawing.Color.DimGray
        Me.lblClose.Image = My.Resources.Resources.close
        Me.lblClose.Location = New System.Drawing.Point(622, 15)
        Me.lblClose.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(14, 18)
        Me.lblClose.TabIndex = 13
        Me.lblClose.Text = " "
        '
        'lblRestName
        '
        Me.lblRestName.BackColor = System.Drawing.Color.White
        Me.lblRestName.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRestName.ForeColor = System.Drawing.Color.White
        Me.lblRestName.Location = New System.Drawing.Point(41, 15)
        Me.lblRestName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRestName.Name = "lblRestName"
        Me.lblRestName.Size = New System.Drawing.Size(375, 32)
        Me.lblRestName.TabIndex = 12
        Me.lblRestName.Text = "Restaurant Name"
        '
        'tbOrder
        '
        Me.tbOrder.Controls.Add(Me.tbConfirmOrders)
        Me.tbOrder.Controls.Add(Me.tbOldOrders)
        Me.tbOrder.Controls.Add(Me.tbSettings)
        Me.tbOrder.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbOrder.ItemSize = New System.Drawing.Size(101, 24)
        Me.tbOrder.Location = New System.Drawing.Point(46, 63)
        Me.tbOrder.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tbOrder.Multiline = True
        Me.tbOrder.Name = "tbOrder"
        Me.tbOrder.SelectedIndex = 0
        Me.tbOrder.Size = New System.Drawing.Size(590, 329)
        Me.tbOrder.TabIndex = 11
        '
        'tbConfirmOrders
        '
        Me.tbConfirmOrders.BackColor = System.Drawing.Color.White
        Me.tbConfirmOrders.Controls.Add(Me.lblMOP)
        Me.tbConfirmOrders.Controls.Add(Me.lblOrderAmt)
        Me.tbConfirmOrders.Controls.Add(Me.lblOrderNo1)
        Me.tbConfirmOrders.Controls.Add(Me.lblOrderTime)
        Me.tbConfirmOrders.Controls.Add(Me.lblOrderDt)
        Me.tbConfirmOrders.Controls.Add(Me.lblRestSer)
        Me.tbConfirmOrders.Controls.Add(Me.UcProgressBar1)
        Me.tbConfirmOrders.Controls.Add(Me.pnlReminder)
        Me.tbConfirmOrders.Controls.Add(Me.pnlStatus)
        Me.tbConfirmOrders.Controls.Add(Me.TableLayoutPanel1)
        Me.tbConfirmOrders.Font = New System.Drawing.Font("Verdana", 12.0!)
        Me.tbConfirmOrders.Location = New System.Drawing.Point(4, 28)
        Me.tbConfirmOrders.Margin = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.tbConfirmOrders.Name = "tbConfirmOrders"
        Me.tbConfirmOrders.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tbConfirmOrders.Size = New System.Drawing.Size(582, 297)
        Me.tbConfirmOrders.TabIndex = 1
        Me.tbConfirmOrders.Text = "Confirm Orders"
        '
        'lblMOP
        '
        Me.lblMOP.AutoSize = True
        Me.lblMOP.BackColor = System.Drawing.Color.White
        Me.lblMOP.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblMOP.ForeColor = System.Drawing.Color.Gray
        Me.lblMOP.Location = New System.Drawing.Point(8, 262)
        Me.lblMOP.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblMOP.Name = "lblMOP"
        Me.lblMOP.Size = New System.Drawing.Size(0, 25)
        Me.lblMOP.TabIndex = 24
        '
        'lblOrderAmt
        '
        Me.lblOrderAmt.AutoSize = True
        Me.lblOrderAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblOrderAmt.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblOrderAmt.ForeColor = System.Drawing.Color.Gray
        Me.lblOrderAmt.Location = New System.Drawing.Point(8, 198)
        Me.lblOrderAmt.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblOrderAmt.Name = "lblOrderAmt"
        Me.lblOrderAmt.Size = New System.Drawing.Size(0, 25)
        Me.lblOrderAmt.TabIndex = 23
        '
        'lblOrderNo1
        '
        Me.lblOrderNo1.AutoSize = True
        Me.lblOrderNo1.BackColor = System.Drawing.Color.Transparent
        Me.lblOrderNo1.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblOrderNo1.ForeColor = System.Drawing.Color.Gray
        Me.lblOrderNo1.Location = New System.Drawing.Point(129, 261)
        Me.lblOrderNo1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblOrderNo1.Name = "lblOrderNo1"
        Me.lblOrderNo1.Size = New System.Drawing.Size(0, 25)
        Me.lblOrderNo1.TabIndex = 22
        Me.lblOrderNo1.Visible = False
        '
        'lblOrderTime
        '
        Me.lblOrderTime.AutoSize = True
        Me.lblOrderTime.BackColor = System.Drawing.Color.Transparent
        Me.lblOrderTime.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblOrderTime.ForeColor = System.Drawing.Color.Gray
        Me.lblOrderTime.Location = New System.Drawing.Point(8, 168)
        Me.lblOrderTime.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblOrderTime.Name = "lblOrderTime"
        Me.lblOrderTime.Size = New System.Drawing.Size(0, 25)
        Me.lblOrderTime.TabIndex = 21
        '
        'lblOrderDt
        '
        Me.lblOrderDt.AutoSize = True
        Me.lblOrderDt.BackColor = System.Drawing.Color.Transparent
        Me.lblOrderDt.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblOrderDt.ForeColor = System.Drawing.Color.Gray
        Me.lblOrderDt.Location = New System.Drawing.Point(8, 138)
        Me.lblOrderDt.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblOrderDt.Name = "lblOrderDt"
        Me.lblOrderDt.Size = New System.Drawing.Size(0, 25)
        Me.lblOrderDt.TabIndex = 20
        '
        'lblRestSer
        '
        Me.lblRestSer.AutoSize = True
        Me.lblRestSer.BackColor = System.Drawing.Color.Transparent
        Me.lblRestSer.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblRestSer.ForeColor = System.Drawing.Color.Gray
        Me.lblRestSer.Location = New System.Drawing.Point(8, 108)
        Me.lblRestSer.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblRestSer.Name = "lblRestSer"
        Me.lblRestSer.Size = New System.Drawing.Size(0, 25)
        Me.lblRestSer.TabIndex = 19
        '
        'pnlReminder
        '
        Me.pnlReminder.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.pnlReminder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlReminder.Controls.Add(Me.lblReminder)
        Me.pnlReminder.ForeColor = System.Drawing.Color.Black
        Me.pnlReminder.Location = New System.Drawing.Point(5, 73)
        Me.pnlReminder.Name = "pnlReminder"
        Me.pnlReminder.Size = New System.Drawing.Size(218, 31)
        Me.pnlReminder.TabIndex = 17
        Me.pnlReminder.Visible = False
        '
        'lblReminder
        '
        Me.lblReminder.AutoSize = True
        Me.lblReminder.Font = New System.Drawing.Font("Verdana", 14.0!)
        Me.lblReminder.Location = New System.Drawing.Point(58, 3)
        Me.lblReminder.Name = "lblReminder"
        Me.lblReminder.Size = New System.Drawing.Size(101, 23)
        Me.lblReminder.TabIndex = 0
        Me.lblReminder.Text = "Reminder"
        '
        'pnlStatus
        '
        Me.pnlStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.pnlStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlStatus.Controls.Add(Me.lblStatus)
        Me.pnlStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.pnlStatus.Location = New System.Drawing.Point(7, 13)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(218, 43)
        Me.pnlStatus.TabIndex = 16
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Gray
        Me.lblStatus.Location = New System.Drawing.Point(1, 9)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(197, 18)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Please Confirm Order"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnClear, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btn0, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnConfirm, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btn9, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn8, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn7, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn6, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn5, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn4, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn1, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(235, 9)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(329, 226)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnClear.FlatAppearance.BorderSize = 0
        Me.btnClear.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.ForeColor = System.Drawing.Color.Gray
        Me.btnClear.Location = New System.Drawing.Point(3, 171)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(102, 52)
        Me.btnClear.TabIndex = 11
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btn0
        '
        Me.btn0.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btn0.FlatAppearance.BorderSize = 0
        Me.btn0.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btn0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn0.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn0.ForeColor = System.Drawing.Color.Gray
        Me.btn0.Location = New System.Drawing.Point(112, 171)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(103, 52)
        Me.btn0.TabIndex = 10
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = False
        '
        'btn9
        '
        Me.btn9.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btn9.FlatAppearance.BorderSize = 0
        Me.btn9.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btn9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn9.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn9.ForeColor = System.Drawing.Color.Gray
        Me.btn9.Location = New System.Drawing.Point(221, 115)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(104, 50)
        Me.btn9.TabIndex = 8
        Me.btn9.Text = "9"
        Me.btn9.UseVisualStyleBackColor = False
        '
        'btn8
        '
        Me.btn8.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btn8.FlatAppearance.BorderSize = 0
        Me.btn8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btn8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn8.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn8.ForeColor = System.Drawing.Color.Gray
        Me.btn8.Location = New System.Drawing.Point(112, 115)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(103, 50)
        Me.btn8.TabIndex = 7
        Me.btn8.Text = "8"
        Me.btn8.UseVisualStyleBackColor = False
        '
        'btn7
        '
        Me.btn7.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btn7.FlatAppearance.BorderSize = 0
        Me.btn7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btn7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn7.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn7.ForeColor = System.Drawing.Color.Gray
        Me.btn7.Location = New System.Drawing.Point(3, 115)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(102, 50)
        Me.btn7.TabIndex = 6
        Me.btn7.Text = "7"
        Me.btn7.UseVisualStyleBackColor = False
        '
        'btn6
        '
        Me.btn6.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btn6.FlatAppearance.BorderSize = 0
        Me.btn6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btn6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn6.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn6.ForeColor = System.Drawing.Color.Gray
        Me.btn6.Location = New System.Drawing.Point(221, 59)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(104, 50)
        Me.btn6.TabIndex = 5
        Me.btn6.Text = "6"
        Me.btn6.UseVisualStyleBackColor = False
        '
        'btn5
        '
        Me.btn5.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btn5.FlatAppearance.BorderSize = 0
        Me.btn5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btn5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn5.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn5.ForeColor = System.Drawing.Color.Gray
        Me.btn5.Location = New System.Drawing.Point(112, 59)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(103, 50)
        Me.btn5.TabIndex = 4
        Me.btn5.Text = "5"
        Me.btn5.UseVisualStyleBackColor = False
        '
        'btn4
        '
        Me.btn4.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btn4.FlatAppearance.BorderSize = 0
        Me.btn4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btn4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn4.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn4.ForeColor = System.Drawing.Color.Gray
        Me.btn4.Location = New System.Drawing.Point(3, 59)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(102, 50)
        Me.btn4.TabIndex = 3
        Me.btn4.Text = "4"
        Me.btn4.UseVisualStyleBackColor = False
        '
        'btn3
        '
        Me.btn3.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btn3.FlatAppearance.BorderSize = 0
        Me.btn3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btn3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn3.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn3.ForeColor = System.Drawing.Color.Gray
        Me.btn3.Location = New System.Drawing.Point(221, 3)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(104, 50)
        Me.btn3.TabIndex = 2
        Me.btn3.Text = "3"
        Me.btn3.UseVisualStyleBackColor = False
        '
        'btn2
        '
        Me.btn2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btn2.FlatAppearance.BorderSize = 0
        Me.btn2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btn2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn2.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn2.ForeColor = System.Drawing.Color.Gray
        Me.btn2.Location = New System.Drawing.Point(112, 3)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(103, 50)
        Me.btn2.TabIndex = 1
        Me.btn2.Text = "2"
        Me.btn2.UseVisualStyleBackColor = False
        '
        'btn1
        '
        Me.btn1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btn1.FlatAppearance.BorderSize = 0
        Me.btn1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btn1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn1.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn1.ForeColor = System.Drawing.Color.Gray
        Me.btn1.Location = New System.Drawing.Point(3, 3)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(102, 50)
        Me.btn1.TabIndex = 0
        Me.btn1.Text = "1"
        Me.btn1.UseVisualStyleBackColor = False
        '
        'tbOldOrders
        '
        Me.tbOldOrders.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tbOldOrders.Controls.Add(Me.btnShowOrder)
        Me.tbOldOrders.Controls.Add(Me.btnPrintOrder)
        Me.tbOldOrders.Controls.Add(Me.Panel1)
        Me.tbOldOrders.Controls.Add(Me.grdOldOrders)
        Me.tbOldOrders.Location = New System.Drawing.Point(4, 28)
        Me.tbOldOrders.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tbOldOrders.Name = "tbOldOrders"
        Me.tbOldOrders.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tbOldOrders.Size = New System.Drawing.Size(582, 297)
        Me.tbOldOrders.TabIndex = 2
        Me.tbOldOrders.Text = "Old Orders"
        Me.tbOldOrders.UseVisualStyleBackColor = True
        '
        'btnShowOrder
        '
        Me.btnShowOrder.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnShowOrder.FlatAppearance.BorderSize = 0
        Me.btnShowOrder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShowOrder.ForeColor = System.Drawing.Color.DimGray
        Me.btnShowOrder.Location = New System.Drawing.Point(270, 26)
        Me.btnShowOrder.Name = "btnShowOrder"
        Me.btnShowOrder.Size = New System.Drawing.Size(143, 23)
        Me.btnShowOrder.TabIndex = 9
        Me.btnShowOrder.Text = "View Selected Order"
        Me.btnShowOrder.UseVisualStyleBackColor = True
        Me.btnShowOrder.Visible = False
        '
        'btnPrintOrder
        '
        Me.btnPrintOrder.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnPrintOrder.FlatAppearance.BorderSize = 0
        Me.btnPrintOrder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrintOrder.ForeColor = System.Drawing.Color.DimGray
        Me.btnPrintOrder.Location = New System.Drawing.Point(419, 26)
        Me.btnPrintOrder.Name = "btnPrintOrder"
        Me.btnPrintOrder.Size = New System.Drawing.Size(143, 23)
        Me.btnPrintOrder.TabIndex = 6
        Me.btnPrintOrder.Text = "Print Selected Order"
        Me.btnPrintOrder.UseVisualStyleBackColor = True
        Me.btnPrintOrder.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblOrderCounter)
        Me.Panel1.Controls.Add(Me.lblOldOrders)
        Me.Panel1.Location = New System.Drawing.Point(7, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(169, 43)
        Me.Panel1.TabIndex = 5
        '
        'lblOrderCounter
        '
        Me.lblOrderCounter.AutoSize = True
        Me.lblOrderCounter.ForeColor = System.Drawing.Color.Red
        Me.lblOrderCounter.Location = New System.Drawing.Point(6, 24)
        Me.lblOrderCounter.Name = "lblOrderCounter"
        Me.lblOrderCounter.Size = New System.Drawing.Size(127, 13)
        Me.lblOrderCounter.TabIndex = 4
        Me.lblOrderCounter.Text = "No order in archives."
        '
        'lblOldOrders
        '
        Me.lblOldOrders.AutoSize = True
        Me.lblOldOrders.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.lblOldOrders.Location = New System.Drawing.Point(6, 6)
        Me.lblOldOrders.Name = "lblOldOrders"
        Me.lblOldOrders.Size = New System.Drawing.Size(87, 14)
        Me.lblOldOrders.TabIndex = 3
        Me.lblOldOrders.Text = "Old Orders..."
        '
        'grdOldOrders
        '
        Me.grdOldOrders.AllowUserToAddRows = False
        Me.grdOldOrders.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.grdOldOrders.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdOldOrders.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.grdOldOrders.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdOldOrders.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdOldOrders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdOldOrders.EnableHeadersVisualStyles = False
        Me.grdOldOrders.GridColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.grdOldOrders.Location = New System.Drawing.Point(5, 55)
        Me.grdOldOrders.MultiSelect = False
        Me.grdOldOrders.Name = "grdOldOrders"
        Me.grdOldOrders.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdOldOrders.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.grdOldOrders.RowHeadersVisible = False
        Me.grdOldOrders.RowHeadersWidth = 50
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.grdOldOrders.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.grdOldOrders.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdOldOrders.Size = New System.Drawing.Size(553, 234)
        Me.grdOldOrders.TabIndex = 4
        '
        'tbSettings
        '
        Me.tbSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tbSettings.Controls.Add(Me.chkStop)
        Me.tbSettings.Controls.Add(Me.TableLayoutPanel2)
        Me.tbSettings.Location = New System.Drawing.Point(4, 28)
        Me.tbSettings.Name = "tbSettings"
        Me.tbSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSettings.Size = New System.Drawing.Size(582, 297)
        Me.tbSettings.TabIndex = 3
        Me.tbSettings.Text = "Settings"
        Me.tbSettings.UseVisualStyleBackColor = True
        '
        'chkStop
        '
        Me.chkStop.AutoSize = True
        Me.chkStop.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStop.Location = New System.Drawing.Point(4, 266)
        Me.chkStop.Name = "chkStop"
        Me.chkStop.Size = New System.Drawing.Size(159, 16)
        Me.chkStop.TabIndex = 2
        Me.chkStop.Text = "Disable Printer Application"
        Me.chkStop.UseVisualStyleBackColor = True
        Me.chkStop.Visible = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel2.Controls.Add(Me.UpgradeApp, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.btnChangePrinter, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnChkConnection, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCloseWindow, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnChkOrders, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Button4, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.btnGetTestOrder, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.btnOpenCloseRest, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnSchedule, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnConfigDetail, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Button5, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnRcptPrnt, 1, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(239, 6)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(308, 252)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'UpgradeApp
        '
        Me.UpgradeApp.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.UpgradeApp.Enabled = False
        Me.UpgradeApp.FlatAppearance.BorderSize = 0
        Me.UpgradeApp.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.UpgradeApp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UpgradeApp.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpgradeApp.ForeColor = System.Drawing.Color.Gray
        Me.UpgradeApp.Location = New System.Drawing.Point(3, 192)
        Me.UpgradeApp.Name = "UpgradeApp"
        Me.UpgradeApp.Size = New System.Drawing.Size(96, 57)
        Me.UpgradeApp.TabIndex = 11
        Me.UpgradeApp.UseVisualStyleBackColor = False
        '
        'btnChangePrinter
        '
        Me.btnChangePrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnChangePrinter.Enabled = True
        Me.btnChangePrinter.FlatAppearance.BorderSize = 0
        Me.btnChangePrinter.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnChangePrinter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangePrinter.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChangePrinter.ForeColor = System.Drawing.Color.Gray
        Me.btnChangePrinter.Location = New System.Drawing.Point(207, 66)
        Me.btnChangePrinter.Name = "btnChangePrinter"
        Me.btnChangePrinter.Size = New System.Drawing.Size(98, 57)
        Me.btnChangePrinter.TabIndex = 5
        Me.btnChangePrinter.Text = "Change Printer"
        Me.btnChangePrinter.UseVisualStyleBackColor = False
        '
        'btnConfigDetail
        '
        Me.btnConfigDetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnConfigDetail.FlatAppearance.BorderSize = 0
        Me.btnConfigDetail.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnConfigDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfigDetail.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfigDetail.ForeColor = System.Drawing.Color.Gray
        Me.btnConfigDetail.Location = New System.Drawing.Point(3, 66)
        Me.btnConfigDetail.Name = "btnConfigDetail"
        Me.btnConfigDetail.Size = New System.Drawing.Size(96, 57)
        Me.btnConfigDetail.TabIndex = 4
        Me.btnConfigDetail.Text = "Config Detail"
        Me.btnConfigDetail.UseVisualStyleBackColor = False
        '
        'btnChkConnection
        '
        Me.btnChkConnection.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnChkConnection.FlatAppearance.BorderSize = 0
        Me.btnChkConnection.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnChkConnection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChkConnection.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChkConnection.ForeColor = System.Drawing.Color.Gray
        Me.btnChkConnection.Location = New System.Drawing.Point(207, 3)
        Me.btnChkConnection.Name = "btnChkConnection"
        Me.btnChkConnection.Size = New System.Drawing.Size(98, 57)
        Me.btnChkConnection.TabIndex = 2
        Me.btnChkConnection.Text = "Check Connection"
        Me.btnChkConnection.UseVisualStyleBackColor = False
        '
        'btnChkOrders
        '
        Me.btnChkOrders.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnChkOrders.FlatAppearance.BorderSize = 0
        Me.btnChkOrders.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnChkOrders.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChkOrders.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChkOrders.ForeColor = System.Drawing.Color.Gray
        Me.btnChkOrders.Location = New System.Drawing.Point(3, 3)
        Me.btnChkOrders.Name = "btnChkOrders"
        Me.btnChkOrders.Size = New System.Drawing.Size(96, 57)
        Me.btnChkOrders.TabIndex = 0
        Me.btnChkOrders.Text = "Check Orders"
        Me.btnChkOrders.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Gray
        Me.Button4.Location = New System.Drawing.Point(207, 192)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(98, 57)
        Me.Button4.TabIndex = 10
        Me.Button4.UseVisualStyleBackColor = False
        '
        'btnRcptPrnt
        '
        Me.btnRcptPrnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnRcptPrnt.Enabled = True
        Me.btnRcptPrnt.FlatAppearance.BorderSize = 0
        Me.btnRcptPrnt.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnRcptPrnt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRcptPrnt.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRcptPrnt.ForeColor = System.Drawing.Color.Gray
        Me.btnRcptPrnt.Location = New System.Drawing.Point(105, 66)
        Me.btnRcptPrnt.Name = "btnRcptPrnt"
        Me.btnRcptPrnt.Size = New System.Drawing.Size(96, 57)
        Me.btnRcptPrnt.TabIndex = 6
        Me.btnRcptPrnt.Text = "Receipt Printer"
        Me.btnRcptPrnt.UseVisualStyleBackColor = False
        '
        'btnGetTestOrder
        '
        Me.btnGetTestOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnGetTestOrder.Enabled = False
        Me.btnGetTestOrder.FlatAppearance.BorderSize = 0
        Me.btnGetTestOrder.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnGetTestOrder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGetTestOrder.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetTestOrder.ForeColor = System.Drawing.Color.Gray
        Me.btnGetTestOrder.Location = New System.Drawing.Point(105, 192)
        Me.btnGetTestOrder.Name = "btnGetTestOrder"
        Me.btnGetTestOrder.Size = New System.Drawing.Size(96, 57)
        Me.btnGetTestOrder.TabIndex = 3
        Me.btnGetTestOrder.UseVisualStyleBackColor = False
        '
        'btnOpenCloseRest
        '
        Me.btnOpenCloseRest.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnOpenCloseRest.Enabled = False
        Me.btnOpenCloseRest.FlatAppearance.BorderSize = 0
        Me.btnOpenCloseRest.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnOpenCloseRest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpenCloseRest.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenCloseRest.ForeColor = System.Drawing.Color.Gray
        Me.btnOpenCloseRest.Location = New System.Drawing.Point(3, 129)
        Me.btnOpenCloseRest.Name = "btnOpenCloseRest"
        Me.btnOpenCloseRest.Size = New System.Drawing.Size(96, 57)
        Me.btnOpenCloseRest.TabIndex = 7
        Me.btnOpenCloseRest.Text = ""
        Me.btnOpenCloseRest.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.Gray
        Me.Button5.Location = New System.Drawing.Point(207, 129)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(98, 57)
        Me.Button5.TabIndex = 9
        Me.Button5.UseVisualStyleBackColor = False
        '
        'btnSchedule
        '
        Me.btnSchedule.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnSchedule.Enabled = False
        Me.btnSchedule.FlatAppearance.BorderSize = 0
        Me.btnSchedule.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnSchedule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSchedule.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchedule.ForeColor = System.Drawing.Color.Gray
        Me.btnSchedule.Location = New System.Drawing.Point(105, 129)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.Size = New System.Drawing.Size(96, 57)
        Me.btnSchedule.TabIndex = 8
        Me.btnSchedule.Text = ""
        Me.btnSchedule.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Location = New System.Drawing.Point(1, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(646, 55)
        Me.Panel2.TabIndex = 21
        '
        'tmrPollOnRequest
        '
        Me.tmrPollOnRequest.Interval = 30000
        '
        'UcMarquee1
        '
        Me.UcMarquee1.BackColor = System.Drawing.Color.Transparent
        Me.UcMarquee1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcMarquee1.ForeColor = System.Drawing.Color.White
        Me.UcMarquee1.Location = New System.Drawing.Point(41, 449)
        Me.UcMarquee1.Name = "UcMarquee1"
        Me.UcMarquee1.ScrollTimeInterval = 200
        Me.UcMarquee1.Size = New System.Drawing.Size(565, 23)
        Me.UcMarquee1.TabIndex = 20
        Me.UcMarquee1.Text = Nothing
        '
        'UcStatusBar1
        '
        Me.UcStatusBar1.BackColor = System.Drawing.Color.Transparent
        Me.UcStatusBar1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcStatusBar1.ForeColor = System.Drawing.Color.White
        Me.UcStatusBar1.Location = New System.Drawing.Point(37, 411)
        Me.UcStatusBar1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.UcStatusBar1.Name = "UcStatusBar1"
        Me.UcStatusBar1.Size = New System.Drawing.Size(486, 32)
        Me.UcStatusBar1.TabIndex = 19
        '
        'UcProgressBar1
        '
        Me.UcProgressBar1.CurrentTime = CType(0, Long)
        Me.UcProgressBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcProgressBar1.Location = New System.Drawing.Point(7, 60)
        Me.UcProgressBar1.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.UcProgressBar1.Name = "UcProgressBar1"
        Me.UcProgressBar1.Size = New System.Drawing.Size(0, 10)
        Me.UcProgressBar1.TabIndex = 18
        Me.UcProgressBar1.TimeOut = False
        Me.UcProgressBar1.TotalTime = CType(0, Long)
        Me.UcProgressBar1.WTO = CType(0, Long)
        '
        'frmConfirmOrders
        '
        Me.AcceptButton = Me.btnConfirm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCloseWindow
        Me.ClientSize = New System.Drawing.Size(676, 510)
        Me.Controls.Add(Me.pnlBody)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfirmOrders"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Online Orders"
        Me.TrayMenu.ResumeLayout(False)
        Me.pnlBody.ResumeLayout(False)
        Me.pnlBody.PerformLayout()
        Me.tbOrder.ResumeLayout(False)
        Me.tbConfirmOrders.ResumeLayout(False)
        Me.tbConfirmOrders.PerformLayout()
        Me.pnlReminder.ResumeLayout(False)
        Me.pnlReminder.PerformLayout()
        Me.pnlStatus.ResumeLayout(False)
        Me.pnlStatus.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tbOldOrders.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.grdOldOrders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbSettings.ResumeLayout(False)
        Me.tbSettings.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
