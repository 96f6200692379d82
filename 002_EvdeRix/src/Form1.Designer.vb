<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.bgwGetPendingOrder = New System.ComponentModel.BackgroundWorker()
        Me.tmrGetPendingOrder = New System.Windows.Forms.Timer(Me.components)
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
        Me.btnConfirm = New System.Windows.Forms.Button()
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
        Me.lblOrderCount = New System.Windows.Forms.Label()
        Me.lblOldOrders = New System.Windows.Forms.Label()
        Me.grdOldOrders = New System.Windows.Forms.DataGridView()
        Me.tbSettings = New System.Windows.Forms.TabPage()
        Me.chkStop = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.btnGeneratePDF = New System.Windows.Forms.Button()
        Me.btnTextPrint = New System.Windows.Forms.Button()
        Me.btnTestPrint = New System.Windows.Forms.Button()
        Me.btnChangePrinter = New System.Windows.Forms.Button()
        Me.btnConfigDetail = New System.Windows.Forms.Button()
        Me.btnGetTestOrder = New System.Windows.Forms.Button()
        Me.btnChkConnection = New System.Windows.Forms.Button()
        Me.btnCloseWindow = New System.Windows.Forms.Button()
        Me.btnChkOrders = New System.Windows.Forms.Button()
        Me.lblRestName = New System.Windows.Forms.Label()
        Me.lblClose = New System.Windows.Forms.Label()
        Me.lblOrderNo = New System.Windows.Forms.Label()
        Me.pnlBody = New System.Windows.Forms.Panel()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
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
        Me.UcStatusBar1 = New EvdeRix.ucStatusBar()
        Me.UcProgressBar1 = New EvdeRix.ucProgressBar()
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
        Me.pnlBody.SuspendLayout()
        Me.TrayMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'bgwGetPendingOrder
        '
        '
        'tmrGetPendingOrder
        '
        Me.tmrGetPendingOrder.Enabled = True
        Me.tmrGetPendingOrder.Interval = 30000
        '
        'tbOrder
        '
        Me.tbOrder.Controls.Add(Me.tbConfirmOrders)
        Me.tbOrder.Controls.Add(Me.tbOldOrders)
        Me.tbOrder.Controls.Add(Me.tbSettings)
        Me.tbOrder.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbOrder.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tbOrder.Location = New System.Drawing.Point(1, 43)
        Me.tbOrder.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tbOrder.Multiline = True
        Me.tbOrder.Name = "tbOrder"
        Me.tbOrder.SelectedIndex = 0
        Me.tbOrder.Size = New System.Drawing.Size(596, 330)
        Me.tbOrder.TabIndex = 0
        '
        'tbConfirmOrders
        '
        Me.tbConfirmOrders.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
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
        Me.tbConfirmOrders.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbConfirmOrders.Location = New System.Drawing.Point(4, 22)
        Me.tbConfirmOrders.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tbConfirmOrders.Name = "tbConfirmOrders"
        Me.tbConfirmOrders.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tbConfirmOrders.Size = New System.Drawing.Size(588, 304)
        Me.tbConfirmOrders.TabIndex = 1
        Me.tbConfirmOrders.Text = "Confirm Orders"
        '
        'lblMOP
        '
        Me.lblMOP.AutoSize = True
        Me.lblMOP.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblMOP.ForeColor = System.Drawing.Color.Gray
        Me.lblMOP.Location = New System.Drawing.Point(97, 272)
        Me.lblMOP.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblMOP.Name = "lblMOP"
        Me.lblMOP.Size = New System.Drawing.Size(0, 25)
        Me.lblMOP.TabIndex = 24
        Me.lblMOP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOrderAmt
        '
        Me.lblOrderAmt.AutoSize = True
        Me.lblOrderAmt.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblOrderAmt.ForeColor = System.Drawing.Color.Gray
        Me.lblOrderAmt.Location = New System.Drawing.Point(68, 230)
        Me.lblOrderAmt.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblOrderAmt.Name = "lblOrderAmt"
        Me.lblOrderAmt.Size = New System.Drawing.Size(0, 25)
        Me.lblOrderAmt.TabIndex = 23
        '
        'lblOrderNo1
        '
        Me.lblOrderNo1.AutoSize = True
        Me.lblOrderNo1.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblOrderNo1.ForeColor = System.Drawing.Color.Gray
        Me.lblOrderNo1.Location = New System.Drawing.Point(62, 189)
        Me.lblOrderNo1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblOrderNo1.Name = "lblOrderNo1"
        Me.lblOrderNo1.Size = New System.Drawing.Size(0, 25)
        Me.lblOrderNo1.TabIndex = 22
        '
        'lblOrderTime
        '
        Me.lblOrderTime.AutoSize = True
        Me.lblOrderTime.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblOrderTime.ForeColor = System.Drawing.Color.Gray
        Me.lblOrderTime.Location = New System.Drawing.Point(167, 152)
        Me.lblOrderTime.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblOrderTime.Name = "lblOrderTime"
        Me.lblOrderTime.Size = New System.Drawing.Size(0, 22)
        Me.lblOrderTime.TabIndex = 21
        '
        'lblOrderDt
        '
        Me.lblOrderDt.AutoSize = True
        Me.lblOrderDt.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblOrderDt.ForeColor = System.Drawing.Color.Gray
        Me.lblOrderDt.Location = New System.Drawing.Point(8, 152)
        Me.lblOrderDt.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblOrderDt.Name = "lblOrderDt"
        Me.lblOrderDt.Size = New System.Drawing.Size(0, 22)
        Me.lblOrderDt.TabIndex = 20
        '
        'lblRestSer
        '
        Me.lblRestSer.AutoSize = True
        Me.lblRestSer.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblRestSer.ForeColor = System.Drawing.Color.Gray
        Me.lblRestSer.Location = New System.Drawing.Point(62, 114)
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
        Me.pnlReminder.Location = New System.Drawing.Point(7, 75)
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
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 14.0!)
        Me.lblStatus.Location = New System.Drawing.Point(1, 9)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(214, 23)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Please Confirm Order"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(238, 9)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(346, 288)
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
        Me.btnClear.Location = New System.Drawing.Point(3, 219)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(108, 66)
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
        Me.btn0.Location = New System.Drawing.Point(118, 219)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(108, 66)
        Me.btn0.TabIndex = 10
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = False
        '
        'btnConfirm
        '
        Me.btnConfirm.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnConfirm.FlatAppearance.BorderSize = 0
        Me.btnConfirm.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnConfirm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirm.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfirm.ForeColor = System.Drawing.Color.Gray
        Me.btnConfirm.Location = New System.Drawing.Point(233, 219)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(108, 66)
        Me.btnConfirm.TabIndex = 9
        Me.btnConfirm.Text = "Confirm"
        Me.btnConfirm.UseVisualStyleBackColor = False
        '
        'btn9
        '
        Me.btn9.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btn9.FlatAppearance.BorderSize = 0
        Me.btn9.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btn9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn9.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn9.ForeColor = System.Drawing.Color.Gray
        Me.btn9.Location = New System.Drawing.Point(233, 147)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(108, 66)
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
        Me.btn8.Location = New System.Drawing.Point(118, 147)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(108, 66)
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
        Me.btn7.Location = New System.Drawing.Point(3, 147)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(108, 66)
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
        Me.btn6.Location = New System.Drawing.Point(233, 75)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(108, 66)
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
        Me.btn5.Location = New System.Drawing.Point(118, 75)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(108, 66)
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
        Me.btn4.Location = New System.Drawing.Point(3, 75)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(108, 66)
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
        Me.btn3.Location = New System.Drawing.Point(233, 3)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(108, 66)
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
        Me.btn2.Location = New System.Drawing.Point(118, 3)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(108, 66)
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
        Me.btn1.Size = New System.Drawing.Size(108, 66)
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
        Me.tbOldOrders.Location = New System.Drawing.Point(4, 22)
        Me.tbOldOrders.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tbOldOrders.Name = "tbOldOrders"
        Me.tbOldOrders.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tbOldOrders.Size = New System.Drawing.Size(588, 304)
        Me.tbOldOrders.TabIndex = 2
        Me.tbOldOrders.Text = "Old Orders"
        '
        'btnShowOrder
        '
        Me.btnShowOrder.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnShowOrder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShowOrder.ForeColor = System.Drawing.Color.DimGray
        Me.btnShowOrder.Location = New System.Drawing.Point(293, 26)
        Me.btnShowOrder.Name = "btnShowOrder"
        Me.btnShowOrder.Size = New System.Drawing.Size(143, 23)
        Me.btnShowOrder.TabIndex = 8
        Me.btnShowOrder.Text = "View Selected Order"
        Me.btnShowOrder.UseVisualStyleBackColor = True
        '
        'btnPrintOrder
        '
        Me.btnPrintOrder.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnPrintOrder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrintOrder.ForeColor = System.Drawing.Color.DimGray
        Me.btnPrintOrder.Location = New System.Drawing.Point(442, 26)
        Me.btnPrintOrder.Name = "btnPrintOrder"
        Me.btnPrintOrder.Size = New System.Drawing.Size(143, 23)
        Me.btnPrintOrder.TabIndex = 7
        Me.btnPrintOrder.Text = "Print Selected Order"
        Me.btnPrintOrder.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblOrderCount)
        Me.Panel1.Controls.Add(Me.lblOldOrders)
        Me.Panel1.Location = New System.Drawing.Point(7, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(169, 43)
        Me.Panel1.TabIndex = 3
        '
        'lblOrderCount
        '
        Me.lblOrderCount.AutoSize = True
        Me.lblOrderCount.ForeColor = System.Drawing.Color.Red
        Me.lblOrderCount.Location = New System.Drawing.Point(16, 24)
        Me.lblOrderCount.Name = "lblOrderCount"
        Me.lblOrderCount.Size = New System.Drawing.Size(121, 13)
        Me.lblOrderCount.TabIndex = 4
        Me.lblOrderCount.Text = "0 orders in archives"
        '
        'lblOldOrders
        '
        Me.lblOldOrders.AutoSize = True
        Me.lblOldOrders.Font = New System.Drawing.Font("Verdana", 12.0!)
        Me.lblOldOrders.Location = New System.Drawing.Point(6, 6)
        Me.lblOldOrders.Name = "lblOldOrders"
        Me.lblOldOrders.Size = New System.Drawing.Size(114, 18)
        Me.lblOldOrders.TabIndex = 3
        Me.lblOldOrders.Text = "Old Orders..."
        '
        'grdOldOrders
        '
        Me.grdOldOrders.AllowUserToAddRows = False
        Me.grdOldOrders.AllowUserToDeleteRows = False
        Me.grdOldOrders.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.grdOldOrders.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdOldOrders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdOldOrders.EnableHeadersVisualStyles = False
        Me.grdOldOrders.GridColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.grdOldOrders.Location = New System.Drawing.Point(5, 55)
        Me.grdOldOrders.MultiSelect = False
        Me.grdOldOrders.Name = "grdOldOrders"
        Me.grdOldOrders.ReadOnly = True
        Me.grdOldOrders.RowHeadersVisible = False
        Me.grdOldOrders.RowHeadersWidth = 50
        Me.grdOldOrders.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdOldOrders.Size = New System.Drawing.Size(578, 243)
        Me.grdOldOrders.TabIndex = 0
        '
        'tbSettings
        '
        Me.tbSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tbSettings.Controls.Add(Me.chkStop)
        Me.tbSettings.Controls.Add(Me.TableLayoutPanel2)
        Me.tbSettings.Location = New System.Drawing.Point(4, 22)
        Me.tbSettings.Name = "tbSettings"
        Me.tbSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSettings.Size = New System.Drawing.Size(588, 304)
        Me.tbSettings.TabIndex = 3
        Me.tbSettings.Text = "Settings"
        '
        'chkStop
        '
        Me.chkStop.AutoSize = True
        Me.chkStop.Location = New System.Drawing.Point(4, 282)
        Me.chkStop.Name = "chkStop"
        Me.chkStop.Size = New System.Drawing.Size(149, 17)
        Me.chkStop.TabIndex = 2
        Me.chkStop.Text = "Stop receiving orders"
        Me.chkStop.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel2.Controls.Add(Me.Button3, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Button4, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Button5, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.btnGeneratePDF, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnTextPrint, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnTestPrint, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnChangePrinter, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnConfigDetail, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnGetTestOrder, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnChkConnection, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCloseWindow, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnChkOrders, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(171, 5)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(413, 295)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.Button3.ForeColor = System.Drawing.Color.Gray
        Me.Button3.Location = New System.Drawing.Point(3, 222)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(131, 70)
        Me.Button3.TabIndex = 11
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.Button4.ForeColor = System.Drawing.Color.Gray
        Me.Button4.Location = New System.Drawing.Point(140, 222)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(131, 70)
        Me.Button4.TabIndex = 10
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.Button5.ForeColor = System.Drawing.Color.Gray
        Me.Button5.Location = New System.Drawing.Point(277, 222)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(132, 70)
        Me.Button5.TabIndex = 9
        Me.Button5.UseVisualStyleBackColor = False
        '
        'btnGeneratePDF
        '
        Me.btnGeneratePDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnGeneratePDF.FlatAppearance.BorderSize = 0
        Me.btnGeneratePDF.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnGeneratePDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGeneratePDF.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.btnGeneratePDF.ForeColor = System.Drawing.Color.Gray
        Me.btnGeneratePDF.Location = New System.Drawing.Point(277, 149)
        Me.btnGeneratePDF.Name = "btnGeneratePDF"
        Me.btnGeneratePDF.Size = New System.Drawing.Size(132, 67)
        Me.btnGeneratePDF.TabIndex = 8
        Me.btnGeneratePDF.UseVisualStyleBackColor = False
        '
        'btnTextPrint
        '
        Me.btnTextPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnTextPrint.FlatAppearance.BorderSize = 0
        Me.btnTextPrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnTextPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTextPrint.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.btnTextPrint.ForeColor = System.Drawing.Color.Gray
        Me.btnTextPrint.Location = New System.Drawing.Point(140, 149)
        Me.btnTextPrint.Name = "btnTextPrint"
        Me.btnTextPrint.Size = New System.Drawing.Size(131, 67)
        Me.btnTextPrint.TabIndex = 7
        Me.btnTextPrint.UseVisualStyleBackColor = False
        '
        'btnTestPrint
        '
        Me.btnTestPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnTestPrint.FlatAppearance.BorderSize = 0
        Me.btnTestPrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnTestPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTestPrint.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.btnTestPrint.ForeColor = System.Drawing.Color.Gray
        Me.btnTestPrint.Location = New System.Drawing.Point(3, 149)
        Me.btnTestPrint.Name = "btnTestPrint"
        Me.btnTestPrint.Size = New System.Drawing.Size(131, 67)
        Me.btnTestPrint.TabIndex = 6
        Me.btnTestPrint.UseVisualStyleBackColor = False
        '
        'btnChangePrinter
        '
        Me.btnChangePrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnChangePrinter.FlatAppearance.BorderSize = 0
        Me.btnChangePrinter.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnChangePrinter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangePrinter.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.btnChangePrinter.ForeColor = System.Drawing.Color.Gray
        Me.btnChangePrinter.Location = New System.Drawing.Point(277, 76)
        Me.btnChangePrinter.Name = "btnChangePrinter"
        Me.btnChangePrinter.Size = New System.Drawing.Size(132, 67)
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
        Me.btnConfigDetail.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnConfigDetail.ForeColor = System.Drawing.Color.Gray
        Me.btnConfigDetail.Location = New System.Drawing.Point(140, 76)
        Me.btnConfigDetail.Name = "btnConfigDetail"
        Me.btnConfigDetail.Size = New System.Drawing.Size(131, 67)
        Me.btnConfigDetail.TabIndex = 4
        Me.btnConfigDetail.Text = "Show Config Detail"
        Me.btnConfigDetail.UseVisualStyleBackColor = False
        '
        'btnGetTestOrder
        '
        Me.btnGetTestOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnGetTestOrder.FlatAppearance.BorderSize = 0
        Me.btnGetTestOrder.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnGetTestOrder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGetTestOrder.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.btnGetTestOrder.ForeColor = System.Drawing.Color.Gray
        Me.btnGetTestOrder.Location = New System.Drawing.Point(3, 76)
        Me.btnGetTestOrder.Name = "btnGetTestOrder"
        Me.btnGetTestOrder.Size = New System.Drawing.Size(131, 67)
        Me.btnGetTestOrder.TabIndex = 3
        Me.btnGetTestOrder.Text = "Get Test Order"
        Me.btnGetTestOrder.UseVisualStyleBackColor = False
        '
        'btnChkConnection
        '
        Me.btnChkConnection.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnChkConnection.FlatAppearance.BorderSize = 0
        Me.btnChkConnection.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnChkConnection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChkConnection.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.btnChkConnection.ForeColor = System.Drawing.Color.Gray
        Me.btnChkConnection.Location = New System.Drawing.Point(277, 3)
        Me.btnChkConnection.Name = "btnChkConnection"
        Me.btnChkConnection.Size = New System.Drawing.Size(132, 67)
        Me.btnChkConnection.TabIndex = 2
        Me.btnChkConnection.Text = "Check Connection"
        Me.btnChkConnection.UseVisualStyleBackColor = False
        '
        'btnCloseWindow
        '
        Me.btnCloseWindow.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnCloseWindow.FlatAppearance.BorderSize = 0
        Me.btnCloseWindow.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnCloseWindow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseWindow.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.btnCloseWindow.ForeColor = System.Drawing.Color.Gray
        Me.btnCloseWindow.Location = New System.Drawing.Point(140, 3)
        Me.btnCloseWindow.Name = "btnCloseWindow"
        Me.btnCloseWindow.Size = New System.Drawing.Size(131, 67)
        Me.btnCloseWindow.TabIndex = 1
        Me.btnCloseWindow.Text = "Close Window"
        Me.btnCloseWindow.UseVisualStyleBackColor = False
        '
        'btnChkOrders
        '
        Me.btnChkOrders.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnChkOrders.FlatAppearance.BorderSize = 0
        Me.btnChkOrders.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnChkOrders.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChkOrders.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold)
        Me.btnChkOrders.ForeColor = System.Drawing.Color.Gray
        Me.btnChkOrders.Location = New System.Drawing.Point(3, 3)
        Me.btnChkOrders.Name = "btnChkOrders"
        Me.btnChkOrders.Size = New System.Drawing.Size(131, 67)
        Me.btnChkOrders.TabIndex = 0
        Me.btnChkOrders.Text = "Check Orders"
        Me.btnChkOrders.UseVisualStyleBackColor = False
        '
        'lblRestName
        '
        Me.lblRestName.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRestName.ForeColor = System.Drawing.Color.Gray
        Me.lblRestName.Location = New System.Drawing.Point(4, 8)
        Me.lblRestName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblRestName.Name = "lblRestName"
        Me.lblRestName.Size = New System.Drawing.Size(305, 25)
        Me.lblRestName.TabIndex = 12
        Me.lblRestName.Text = "Restaurant Name"
        '
        'lblClose
        '
        Me.lblClose.AutoSize = True
        Me.lblClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblClose.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblClose.Font = New System.Drawing.Font("Verdana", 12.0!)
        Me.lblClose.ForeColor = System.Drawing.Color.DimGray
        Me.lblClose.Location = New System.Drawing.Point(577, 4)
        Me.lblClose.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(19, 18)
        Me.lblClose.TabIndex = 13
        Me.lblClose.Text = "X"
        '
        'lblOrderNo
        '
        Me.lblOrderNo.AutoSize = True
        Me.lblOrderNo.Font = New System.Drawing.Font("Verdana", 25.0!, System.Drawing.FontStyle.Bold)
        Me.lblOrderNo.ForeColor = System.Drawing.Color.Gray
        Me.lblOrderNo.Location = New System.Drawing.Point(313, 9)
        Me.lblOrderNo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Size = New System.Drawing.Size(0, 41)
        Me.lblOrderNo.TabIndex = 14
        '
        'pnlBody
        '
        Me.pnlBody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBody.Controls.Add(Me.UcStatusBar1)
        Me.pnlBody.Controls.Add(Me.lblTime)
        Me.pnlBody.Controls.Add(Me.lblDate)
        Me.pnlBody.Controls.Add(Me.lblOrderNo)
        Me.pnlBody.Controls.Add(Me.lblClose)
        Me.pnlBody.Controls.Add(Me.lblRestName)
        Me.pnlBody.Controls.Add(Me.tbOrder)
        Me.pnlBody.Location = New System.Drawing.Point(1, 1)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(600, 400)
        Me.pnlBody.TabIndex = 12
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.ForeColor = System.Drawing.Color.DimGray
        Me.lblTime.Location = New System.Drawing.Point(530, 385)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(30, 13)
        Me.lblTime.TabIndex = 18
        Me.lblTime.Text = "Time"
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.ForeColor = System.Drawing.Color.DimGray
        Me.lblDate.Location = New System.Drawing.Point(530, 372)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(30, 13)
        Me.lblDate.TabIndex = 17
        Me.lblDate.Text = "Date"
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
        'tmrPrinterStatus
        '
        Me.tmrPrinterStatus.Enabled = True
        Me.tmrPrinterStatus.Interval = 20000
        '
        'tmrTest
        '
        Me.tmrTest.Enabled = True
        Me.tmrTest.Interval = 10000
        '
        'tmrDisplayThankU
        '
        Me.tmrDisplayThankU.Interval = 90000
        '
        'TrayIcon
        '
        Me.TrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.TrayIcon.BalloonTipText = "alroNex Online Orders"
        Me.TrayIcon.ContextMenuStrip = Me.TrayMenu
        Me.TrayIcon.Icon = CType(resources.GetObject("TrayIcon.Icon"), System.Drawing.Icon)
        Me.TrayIcon.Text = "alroNex Online Orders"
        Me.TrayIcon.Visible = True
        '
        'TrayMenu
        '
        Me.TrayMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartReceiving, Me.StopReceiving, Me.ToolStripSeparator1, Me.ExitApplication})
        Me.TrayMenu.Name = "TrayMenu"
        Me.TrayMenu.Size = New System.Drawing.Size(195, 76)
        '
        'StartReceiving
        '
        Me.StartReceiving.Name = "StartReceiving"
        Me.StartReceiving.Size = New System.Drawing.Size(194, 22)
        Me.StartReceiving.Text = "Start Receiving Orders"
        '
        'StopReceiving
        '
        Me.StopReceiving.Name = "StopReceiving"
        Me.StopReceiving.Size = New System.Drawing.Size(194, 22)
        Me.StopReceiving.Text = "Stop Receiving Orders"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(191, 6)
        '
        'ExitApplication
        '
        Me.ExitApplication.Name = "ExitApplication"
        Me.ExitApplication.Size = New System.Drawing.Size(194, 22)
        Me.ExitApplication.Text = "Exit"
        '
        'bgwShowOldOrders
        '
        '
        'UcStatusBar1
        '
        Me.UcStatusBar1.BackColor = System.Drawing.Color.White
        Me.UcStatusBar1.Location = New System.Drawing.Point(2, 372)
        Me.UcStatusBar1.Name = "UcStatusBar1"
        Me.UcStatusBar1.Size = New System.Drawing.Size(530, 24)
        Me.UcStatusBar1.TabIndex = 19
        '
        'UcProgressBar1
        '
        Me.UcProgressBar1.CurrentTime = CType(0, Long)
        Me.UcProgressBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcProgressBar1.Location = New System.Drawing.Point(7, 59)
        Me.UcProgressBar1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.UcProgressBar1.Name = "UcProgressBar1"
        Me.UcProgressBar1.Size = New System.Drawing.Size(0, 10)
        Me.UcProgressBar1.TabIndex = 18
        Me.UcProgressBar1.TimeOut = False
        Me.UcProgressBar1.TotalTime = CType(0, Long)
        Me.UcProgressBar1.WTO = CType(0, Long)
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(602, 402)
        Me.Controls.Add(Me.pnlBody)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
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
        Me.pnlBody.ResumeLayout(False)
        Me.pnlBody.PerformLayout()
        Me.TrayMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bgwGetPendingOrder As System.ComponentModel.BackgroundWorker
    Public WithEvents tmrGetPendingOrder As System.Windows.Forms.Timer
    Protected Friend WithEvents tbOrder As System.Windows.Forms.TabControl
    Friend WithEvents tbConfirmOrders As System.Windows.Forms.TabPage
    Friend WithEvents UcProgressBar1 As EvdeRix.ucProgressBar
    Friend WithEvents pnlReminder As System.Windows.Forms.Panel
    Friend WithEvents lblReminder As System.Windows.Forms.Label
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btn0 As System.Windows.Forms.Button
    Friend WithEvents btnConfirm As System.Windows.Forms.Button
    Friend WithEvents btn9 As System.Windows.Forms.Button
    Friend WithEvents btn8 As System.Windows.Forms.Button
    Friend WithEvents btn7 As System.Windows.Forms.Button
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents tbSettings As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents btnGeneratePDF As System.Windows.Forms.Button
    Friend WithEvents btnTextPrint As System.Windows.Forms.Button
    Friend WithEvents btnTestPrint As System.Windows.Forms.Button
    Friend WithEvents btnChangePrinter As System.Windows.Forms.Button
    Friend WithEvents btnConfigDetail As System.Windows.Forms.Button
    Friend WithEvents btnGetTestOrder As System.Windows.Forms.Button
    Friend WithEvents btnChkConnection As System.Windows.Forms.Button
    Friend WithEvents btnCloseWindow As System.Windows.Forms.Button
    Friend WithEvents btnChkOrders As System.Windows.Forms.Button
    Friend WithEvents tbOldOrders As System.Windows.Forms.TabPage
    Friend WithEvents lblRestName As System.Windows.Forms.Label
    Friend WithEvents lblClose As System.Windows.Forms.Label
    Friend WithEvents lblOrderNo As System.Windows.Forms.Label
    Friend WithEvents pnlBody As System.Windows.Forms.Panel
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblRestSer As System.Windows.Forms.Label
    Friend WithEvents lblOrderTime As System.Windows.Forms.Label
    Friend WithEvents lblOrderDt As System.Windows.Forms.Label
    Friend WithEvents lblOrderNo1 As System.Windows.Forms.Label
    Friend WithEvents lblOrderAmt As System.Windows.Forms.Label
    Friend WithEvents lblMOP As System.Windows.Forms.Label
    Friend WithEvents bgwShowStatus As System.ComponentModel.BackgroundWorker
    Friend WithEvents UcStatusBar1 As EvdeRix.ucStatusBar
    Public WithEvents tmrPollOrderQ As System.Windows.Forms.Timer
    Public WithEvents tmrShowDateTime As System.Windows.Forms.Timer
    Public WithEvents tmrShowStatus As System.Windows.Forms.Timer
    Public WithEvents tmrNextOrder As System.Windows.Forms.Timer
    Friend WithEvents bgwShowDateTime As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwPrinterStatus As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmrPrinterStatus As System.Windows.Forms.Timer
    Friend WithEvents chkStop As System.Windows.Forms.CheckBox
    Public WithEvents tmrTest As System.Windows.Forms.Timer
    Public WithEvents tmrDisplayThankU As System.Windows.Forms.Timer
    Friend WithEvents TrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents TrayMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StartReceiving As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopReceiving As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitApplication As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grdOldOrders As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblOrderCount As System.Windows.Forms.Label
    Friend WithEvents lblOldOrders As System.Windows.Forms.Label
    Friend WithEvents bgwShowOldOrders As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnPrintOrder As System.Windows.Forms.Button
    Friend WithEvents btnShowOrder As System.Windows.Forms.Button

End Class
