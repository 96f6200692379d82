<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdatePOSSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label9 = New System.Windows.Forms.Label
        Me.lnkDownLoadAR5 = New System.Windows.Forms.LinkLabel
        Me.btnClose = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbPOSSettings = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chbPrintDefault = New System.Windows.Forms.CheckBox
        Me.lblPrintDefault = New System.Windows.Forms.Label
        Me.cmbDelay = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmbOnlineEmployee = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.chbAutoConfirm = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.chbPackagerDelivery = New System.Windows.Forms.CheckBox
        Me.chbPackagerPickup = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtEntirePizza = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.rdoOnlinePrice = New System.Windows.Forms.RadioButton
        Me.rdoAldeloPrice = New System.Windows.Forms.RadioButton
        Me.cmbDiscount = New System.Windows.Forms.ComboBox
        Me.cmbCoupon = New System.Windows.Forms.ComboBox
        Me.cmbOnlinePaidEmployee = New System.Windows.Forms.ComboBox
        Me.txt2ndHalf = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt1stHalf = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtRestLocation = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbPosType = New System.Windows.Forms.ComboBox
        Me.tbPOSMenu = New System.Windows.Forms.TabPage
        Me.PanelWait = New System.Windows.Forms.Panel
        Me.lblWait = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnGetMappDet = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblStatus1 = New System.Windows.Forms.Label
        Me.btnSelectXML = New System.Windows.Forms.Button
        Me.btnUpload = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.btnCreateMenuxml = New System.Windows.Forms.Button
        Me.tbCustomize = New System.Windows.Forms.TabPage
        Me.btnSplInstructions = New System.Windows.Forms.Button
        Me.lblSplInstructions = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.tbPOSSettings.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tbPOSMenu.SuspendLayout()
        Me.PanelWait.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tbCustomize.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(7, 5)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(516, 58)
        Me.Label9.TabIndex = 58
        Me.Label9.Text = "Please call selraRo (800-555-0100) to Configure POS Online Settings."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lnkDownLoadAR5
        '
        Me.lnkDownLoadAR5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkDownLoadAR5.LinkArea = New System.Windows.Forms.LinkArea(51, 11)
        Me.lnkDownLoadAR5.Location = New System.Drawing.Point(4, 562)
        Me.lnkDownLoadAR5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkDownLoadAR5.Name = "lnkDownLoadAR5"
        Me.lnkDownLoadAR5.Size = New System.Drawing.Size(499, 39)
        Me.lnkDownLoadAR5.TabIndex = 61
        Me.lnkDownLoadAR5.TabStop = True
        Me.lnkDownLoadAR5.Text = " You will need Adobe Reader.    " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  Please click to download " & _
            "  Adobe Reader"
        Me.lnkDownLoadAR5.UseCompatibleTextRendering = True
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Gainsboro
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(332, 607)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(148, 38)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "Exit"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbPOSSettings)
        Me.TabControl1.Controls.Add(Me.tbPOSMenu)
        Me.TabControl1.Controls.Add(Me.tbCustomize)
        Me.TabControl1.Location = New System.Drawing.Point(4, 66)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(527, 491)
        Me.TabControl1.TabIndex = 68
        '
        'tbPOSSettings
        '
        Me.tbPOSSettings.BackColor = System.Drawing.SystemColors.Window
        Me.tbPOSSettings.Controls.Add(Me.GroupBox2)
        Me.tbPOSSettings.Location = New System.Drawing.Point(4, 25)
        Me.tbPOSSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.tbPOSSettings.Name = "tbPOSSettings"
        Me.tbPOSSettings.Padding = New System.Windows.Forms.Padding(4)
        Me.tbPOSSettings.Size = New System.Drawing.Size(519, 462)
        Me.tbPOSSettings.TabIndex = 0
        Me.tbPOSSettings.Text = "POS-Settings"
        Me.tbPOSSettings.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chbPrintDefault)
        Me.GroupBox2.Controls.Add(Me.lblPrintDefault)
        Me.GroupBox2.Controls.Add(Me.cmbDelay)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.cmbOnlineEmployee)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.chbAutoConfirm)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.chbPackagerDelivery)
        Me.GroupBox2.Controls.Add(Me.chbPackagerPickup)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtEntirePizza)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.rdoOnlinePrice)
        Me.GroupBox2.Controls.Add(Me.rdoAldeloPrice)
        Me.GroupBox2.Controls.Add(Me.cmbDiscount)
        Me.GroupBox2.Controls.Add(Me.cmbCoupon)
        Me.GroupBox2.Controls.Add(Me.cmbOnlinePaidEmployee)
        Me.GroupBox2.Controls.Add(Me.txt2ndHalf)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txt1stHalf)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.txtRestLocation)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.btnSave)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cmbPosType)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(9, 11)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(499, 435)
        Me.GroupBox2.TabIndex = 65
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Step1: Online POS Settings"
        '
        'chbPrintDefault
        '
        Me.chbPrintDefault.AutoSize = True
        Me.chbPrintDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbPrintDefault.Location = New System.Drawing.Point(196, 365)
        Me.chbPrintDefault.Margin = New System.Windows.Forms.Padding(4)
        Me.chbPrintDefault.Name = "chbPrintDefault"
        Me.chbPrintDefault.Size = New System.Drawing.Size(108, 21)
        Me.chbPrintDefault.TabIndex = 101
        Me.chbPrintDefault.Text = "Print Default"
        Me.chbPrintDefault.UseVisualStyleBackColor = True
        '
        'lblPrintDefault
        '
        Me.lblPrintDefault.AutoSize = True
        Me.lblPrintDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrintDefault.Location = New System.Drawing.Point(19, 366)
        Me.lblPrintDefault.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPrintDefault.Name = "lblPrintDefault"
        Me.lblPrintDefault.Size = New System.Drawing.Size(152, 17)
        Me.lblPrintDefault.TabIndex = 100
        Me.lblPrintDefault.Text = "Print Default For Order"
        '
        'cmbDelay
        '
        Me.cmbDelay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDelay.FormattingEnabled = True
        Me.cmbDelay.Location = New System.Drawing.Point(192, 331)
        Me.cmbDelay.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbDelay.Name = "cmbDelay"
        Me.cmbDelay.Size = New System.Drawing.Size(263, 25)
        Me.cmbDelay.TabIndex = 99
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(17, 336)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(102, 17)
        Me.Label14.TabIndex = 98
        Me.Label14.Text = "Delay (in Mins)"
        '
        'cmbOnlineEmployee
        '
        Me.cmbOnlineEmployee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOnlineEmployee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOnlineEmployee.FormattingEnabled = True
        Me.cmbOnlineEmployee.Location = New System.Drawing.Point(192, 110)
        Me.cmbOnlineEmployee.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbOnlineEmployee.Name = "cmbOnlineEmployee"
        Me.cmbOnlineEmployee.Size = New System.Drawing.Size(263, 25)
        Me.cmbOnlineEmployee.TabIndex = 97
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(17, 114)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(115, 17)
        Me.Label13.TabIndex = 96
        Me.Label13.Text = "Online Employee"
        '
        'chbAutoConfirm
        '
        Me.chbAutoConfirm.AutoSize = True
        Me.chbAutoConfirm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbAutoConfirm.Location = New System.Drawing.Point(193, 309)
        Me.chbAutoConfirm.Margin = New System.Windows.Forms.Padding(4)
        Me.chbAutoConfirm.Name = "chbAutoConfirm"
        Me.chbAutoConfirm.Size = New System.Drawing.Size(111, 21)
        Me.chbAutoConfirm.TabIndex = 95
        Me.chbAutoConfirm.Text = "Auto Confirm"
        Me.chbAutoConfirm.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(16, 310)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(155, 17)
        Me.Label12.TabIndex = 94
        Me.Label12.Text = "Auto Confirm For Order"
        '
        'chbPackagerDelivery
        '
        Me.chbPackagerDelivery.AutoSize = True
        Me.chbPackagerDelivery.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbPackagerDelivery.Location = New System.Drawing.Point(193, 279)
        Me.chbPackagerDelivery.Margin = New System.Windows.Forms.Padding(4)
        Me.chbPackagerDelivery.Name = "chbPackagerDelivery"
        Me.chbPackagerDelivery.Size = New System.Drawing.Size(222, 21)
        Me.chbPackagerDelivery.TabIndex = 93
        Me.chbPackagerDelivery.Text = "Packager Printing For Delivery"
        Me.chbPackagerDelivery.UseVisualStyleBackColor = True
        '
        'chbPackagerPickup
        '
        Me.chbPackagerPickup.AutoSize = True
        Me.chbPackagerPickup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbPackagerPickup.Location = New System.Drawing.Point(193, 252)
        Me.chbPackagerPickup.Margin = New System.Windows.Forms.Padding(4)
        Me.chbPackagerPickup.Name = "chbPackagerPickup"
        Me.chbPackagerPickup.Size = New System.Drawing.Size(213, 21)
        Me.chbPackagerPickup.TabIndex = 92
        Me.chbPackagerPickup.Text = "Packager Printing For Pickup"
        Me.chbPackagerPickup.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 254)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(163, 17)
        Me.Label8.TabIndex = 91
        Me.Label8.Text = "Select Packager Printing"
        '
        'txtEntirePizza
        '
        Me.txtEntirePizza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEntirePizza.Location = New System.Drawing.Point(192, 139)
        Me.txtEntirePizza.Margin = New System.Windows.Forms.Padding(4)
        Me.txtEntirePizza.MaxLength = 100
        Me.txtEntirePizza.Name = "txtEntirePizza"
        Me.txtEntirePizza.Size = New System.Drawing.Size(261, 23)
        Me.txtEntirePizza.TabIndex = 89
        Me.txtEntirePizza.Text = "=== Entire Pizza ==="
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 143)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(168, 17)
        Me.Label7.TabIndex = 90
        Me.Label7.Text = "Entire Pizza Modifier Text"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 228)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 17)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "Select Pricing"
        '
        'rdoOnlinePrice
        '
        Me.rdoOnlinePrice.Checked = True
        Me.rdoOnlinePrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoOnlinePrice.Location = New System.Drawing.Point(191, 224)
        Me.rdoOnlinePrice.Margin = New System.Windows.Forms.Padding(4)
        Me.rdoOnlinePrice.Name = "rdoOnlinePrice"
        Me.rdoOnlinePrice.Size = New System.Drawing.Size(129, 26)
        Me.rdoOnlinePrice.TabIndex = 87
        Me.rdoOnlinePrice.TabStop = True
        Me.rdoOnlinePrice.Text = "Online Prices"
        Me.rdoOnlinePrice.UseVisualStyleBackColor = True
        '
        'rdoAldeloPrice
        '
        Me.rdoAldeloPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoAldeloPrice.Location = New System.Drawing.Point(328, 220)
        Me.rdoAldeloPrice.Margin = New System.Windows.Forms.Padding(4)
        Me.rdoAldeloPrice.Name = "rdoAldeloPrice"
        Me.rdoAldeloPrice.Size = New System.Drawing.Size(128, 32)
        Me.rdoAldeloPrice.TabIndex = 86
        Me.rdoAldeloPrice.Text = "POS Prices"
        Me.rdoAldeloPrice.UseVisualStyleBackColor = True
        '
        'cmbDiscount
        '
        Me.cmbDiscount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDiscount.FormattingEnabled = True
        Me.cmbDiscount.Location = New System.Drawing.Point(644, 122)
        Me.cmbDiscount.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbDiscount.Name = "cmbDiscount"
        Me.cmbDiscount.Size = New System.Drawing.Size(263, 25)
        Me.cmbDiscount.TabIndex = 85
        Me.cmbDiscount.Visible = False
        '
        'cmbCoupon
        '
        Me.cmbCoupon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCoupon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCoupon.FormattingEnabled = True
        Me.cmbCoupon.Location = New System.Drawing.Point(644, 154)
        Me.cmbCoupon.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCoupon.Name = "cmbCoupon"
        Me.cmbCoupon.Size = New System.Drawing.Size(263, 25)
        Me.cmbCoupon.TabIndex = 84
        Me.cmbCoupon.Visible = False
        '
        'cmbOnlinePaidEmployee
        '
        Me.cmbOnlinePaidEmployee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOnlinePaidEmployee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOnlinePaidEmployee.FormattingEnabled = True
        Me.cmbOnlinePaidEmployee.Location = New System.Drawing.Point(192, 81)
        Me.cmbOnlinePaidEmployee.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbOnlinePaidEmployee.Name = "cmbOnlinePaidEmployee"
        Me.cmbOnlinePaidEmployee.Size = New System.Drawing.Size(263, 25)
        Me.cmbOnlinePaidEmployee.TabIndex = 83
        '
        'txt2ndHalf
        '
        Me.txt2ndHalf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt2ndHalf.Location = New System.Drawing.Point(192, 194)
        Me.txt2ndHalf.Margin = New System.Windows.Forms.Padding(4)
        Me.txt2ndHalf.MaxLength = 100
        Me.txt2ndHalf.Name = "txt2ndHalf"
        Me.txt2ndHalf.Size = New System.Drawing.Size(261, 23)
        Me.txt2ndHalf.TabIndex = 80
        Me.txt2ndHalf.Text = "=== 2nd Half ==="
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 198)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(146, 17)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "2nd Half Modifier Text"
        '
        'txt1stHalf
        '
        Me.txt1stHalf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt1stHalf.Location = New System.Drawing.Point(192, 167)
        Me.txt1stHalf.Margin = New System.Windows.Forms.Padding(4)
        Me.txt1stHalf.MaxLength = 100
        Me.txt1stHalf.Name = "txt1stHalf"
        Me.txt1stHalf.Size = New System.Drawing.Size(261, 23)
        Me.txt1stHalf.TabIndex = 79
        Me.txt1stHalf.Text = "=== 1st Half ==="
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 171)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(141, 17)
        Me.Label11.TabIndex = 81
        Me.Label11.Text = "1st Half Modifier Text"
        '
        'txtRestLocation
        '
        Me.txtRestLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRestLocation.Location = New System.Drawing.Point(193, 54)
        Me.txtRestLocation.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRestLocation.MaxLength = 3
        Me.txtRestLocation.Name = "txtRestLocation"
        Me.txtRestLocation.ReadOnly = True
        Me.txtRestLocation.Size = New System.Drawing.Size(261, 23)
        Me.txtRestLocation.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(15, 58)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(151, 17)
        Me.Label10.TabIndex = 71
        Me.Label10.Text = "Restaurant Location Id"
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.Gainsboro
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(283, 393)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(172, 37)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Save / Update"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 86)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(148, 17)
        Me.Label4.TabIndex = 59
        Me.Label4.Text = "Online-Paid Employee"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 28)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 17)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "POS Type"
        '
        'cmbPosType
        '
        Me.cmbPosType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPosType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPosType.FormattingEnabled = True
        Me.cmbPosType.Items.AddRange(New Object() {"--Select--", "Aldelo"})
        Me.cmbPosType.Location = New System.Drawing.Point(193, 25)
        Me.cmbPosType.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbPosType.MaxDropDownItems = 3
        Me.cmbPosType.Name = "cmbPosType"
        Me.cmbPosType.Size = New System.Drawing.Size(261, 25)
        Me.cmbPosType.TabIndex = 1
        '
        'tbPOSMenu
        '
        Me.tbPOSMenu.BackColor = System.Drawing.SystemColors.Window
        Me.tbPOSMenu.Controls.Add(Me.PanelWait)
        Me.tbPOSMenu.Controls.Add(Me.GroupBox4)
        Me.tbPOSMenu.Controls.Add(Me.GroupBox3)
        Me.tbPOSMenu.Controls.Add(Me.GroupBox1)
        Me.tbPOSMenu.Location = New System.Drawing.Point(4, 25)
        Me.tbPOSMenu.Margin = New System.Windows.Forms.Padding(4)
        Me.tbPOSMenu.Name = "tbPOSMenu"
        Me.tbPOSMenu.Padding = New System.Windows.Forms.Padding(4)
        Me.tbPOSMenu.Size = New System.Drawing.Size(519, 488)
        Me.tbPOSMenu.TabIndex = 1
        Me.tbPOSMenu.Text = "POS-Menu"
        Me.tbPOSMenu.UseVisualStyleBackColor = True
        '
        'PanelWait
        '
        Me.PanelWait.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelWait.Controls.Add(Me.lblWait)
        Me.PanelWait.Location = New System.Drawing.Point(123, 148)
        Me.PanelWait.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelWait.Name = "PanelWait"
        Me.PanelWait.Size = New System.Drawing.Size(237, 49)
        Me.PanelWait.TabIndex = 95
        '
        'lblWait
        '
        Me.lblWait.AutoSize = True
        Me.lblWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWait.ForeColor = System.Drawing.Color.Red
        Me.lblWait.Location = New System.Drawing.Point(40, 11)
        Me.lblWait.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWait.Name = "lblWait"
        Me.lblWait.Size = New System.Drawing.Size(146, 25)
        Me.lblWait.TabIndex = 70
        Me.lblWait.Text = "Please Wait..."
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnGetMappDet)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(9, 290)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Size = New System.Drawing.Size(499, 89)
        Me.GroupBox4.TabIndex = 70
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Step4: Update Mapping"
        '
        'btnGetMappDet
        '
        Me.btnGetMappDet.BackColor = System.Drawing.Color.Gainsboro
        Me.btnGetMappDet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetMappDet.Location = New System.Drawing.Point(284, 32)
        Me.btnGetMappDet.Margin = New System.Windows.Forms.Padding(4)
        Me.btnGetMappDet.Name = "btnGetMappDet"
        Me.btnGetMappDet.Size = New System.Drawing.Size(172, 36)
        Me.btnGetMappDet.TabIndex = 10
        Me.btnGetMappDet.Text = "Get Mapping Details"
        Me.btnGetMappDet.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblStatus1)
        Me.GroupBox3.Controls.Add(Me.btnSelectXML)
        Me.GroupBox3.Controls.Add(Me.btnUpload)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(9, 150)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(499, 121)
        Me.GroupBox3.TabIndex = 69
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Step3: Export Menu"
        '
        'lblStatus1
        '
        Me.lblStatus1.BackColor = System.Drawing.Color.Silver
        Me.lblStatus1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus1.Location = New System.Drawing.Point(12, 75)
        Me.lblStatus1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatus1.Name = "lblStatus1"
        Me.lblStatus1.Size = New System.Drawing.Size(458, 25)
        Me.lblStatus1.TabIndex = 97
        Me.lblStatus1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSelectXML
        '
        Me.btnSelectXML.BackColor = System.Drawing.Color.Gainsboro
        Me.btnSelectXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectXML.Location = New System.Drawing.Point(152, 26)
        Me.btnSelectXML.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSelectXML.Name = "btnSelectXML"
        Me.btnSelectXML.Size = New System.Drawing.Size(120, 34)
        Me.btnSelectXML.TabIndex = 8
        Me.btnSelectXML.Text = "Browse"
        Me.btnSelectXML.UseVisualStyleBackColor = False
        '
        'btnUpload
        '
        Me.btnUpload.BackColor = System.Drawing.Color.Gainsboro
        Me.btnUpload.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpload.Location = New System.Drawing.Point(301, 26)
        Me.btnUpload.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(152, 34)
        Me.btnUpload.TabIndex = 7
        Me.btnUpload.Text = "Export POS Menu"
        Me.btnUpload.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblStatus)
        Me.GroupBox1.Controls.Add(Me.btnCreateMenuxml)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(9, 10)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(499, 122)
        Me.GroupBox1.TabIndex = 68
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Step2: Generate Menu XML"
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Silver
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(12, 75)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(458, 25)
        Me.lblStatus.TabIndex = 8
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCreateMenuxml
        '
        Me.btnCreateMenuxml.BackColor = System.Drawing.Color.Gainsboro
        Me.btnCreateMenuxml.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateMenuxml.Location = New System.Drawing.Point(284, 25)
        Me.btnCreateMenuxml.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCreateMenuxml.Name = "btnCreateMenuxml"
        Me.btnCreateMenuxml.Size = New System.Drawing.Size(172, 34)
        Me.btnCreateMenuxml.TabIndex = 7
        Me.btnCreateMenuxml.Text = "Generate Menu XML"
        Me.btnCreateMenuxml.UseVisualStyleBackColor = False
        '
        'tbCustomize
        '
        Me.tbCustomize.Controls.Add(Me.btnSplInstructions)
        Me.tbCustomize.Controls.Add(Me.lblSplInstructions)
        Me.tbCustomize.Location = New System.Drawing.Point(4, 25)
        Me.tbCustomize.Margin = New System.Windows.Forms.Padding(4)
        Me.tbCustomize.Name = "tbCustomize"
        Me.tbCustomize.Size = New System.Drawing.Size(519, 488)
        Me.tbCustomize.TabIndex = 2
        Me.tbCustomize.Text = "Customize"
        Me.tbCustomize.UseVisualStyleBackColor = True
        '
        'btnSplInstructions
        '
        Me.btnSplInstructions.Location = New System.Drawing.Point(275, 62)
        Me.btnSplInstructions.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSplInstructions.Name = "btnSplInstructions"
        Me.btnSplInstructions.Size = New System.Drawing.Size(119, 28)
        Me.btnSplInstructions.TabIndex = 59
        Me.btnSplInstructions.Text = "Default"
        Me.btnSplInstructions.UseVisualStyleBackColor = True
        '
        'lblSplInstructions
        '
        Me.lblSplInstructions.AutoSize = True
        Me.lblSplInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSplInstructions.Location = New System.Drawing.Point(7, 68)
        Me.lblSplInstructions.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSplInstructions.Name = "lblSplInstructions"
        Me.lblSplInstructions.Size = New System.Drawing.Size(240, 17)
        Me.lblSplInstructions.TabIndex = 58
        Me.lblSplInstructions.Text = "Increase Size for Special Instructions"
        '
        'frmUpdatePOSSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(540, 647)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lnkDownLoadAR5)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label9)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUpdatePOSSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit POS Config Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.tbPOSSettings.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tbPOSMenu.ResumeLayout(False)
        Me.PanelWait.ResumeLayout(False)
        Me.PanelWait.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.tbCustomize.ResumeLayout(False)
        Me.tbCustomize.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lnkDownLoadAR5 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPOSSettings As System.Windows.Forms.TabPage
    Friend WithEvents tbPOSMenu As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbDelay As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbOnlineEmployee As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chbAutoConfirm As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chbPackagerDelivery As System.Windows.Forms.CheckBox
    Friend WithEvents chbPackagerPickup As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEntirePizza As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rdoOnlinePrice As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAldeloPrice As System.Windows.Forms.RadioButton
    Friend WithEvents cmbDiscount As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCoupon As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOnlinePaidEmployee As System.Windows.Forms.ComboBox
    Friend WithEvents txt2ndHalf As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt1stHalf As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtRestLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbPosType As System.Windows.Forms.ComboBox
    Friend WithEvents PanelWait As System.Windows.Forms.Panel
    Friend WithEvents lblWait As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnGetMappDet As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents lblStatus1 As System.Windows.Forms.Label
    Friend WithEvents btnSelectXML As System.Windows.Forms.Button
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnCreateMenuxml As System.Windows.Forms.Button
    Friend WithEvents tbCustomize As System.Windows.Forms.TabPage
    Friend WithEvents btnSplInstructions As System.Windows.Forms.Button
    Friend WithEvents lblSplInstructions As System.Windows.Forms.Label
    Friend WithEvents chbPrintDefault As System.Windows.Forms.CheckBox
    Friend WithEvents lblPrintDefault As System.Windows.Forms.Label
End Class
