<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRcptPrntrSetup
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbReceiptFormat = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbReceiptFont = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbReceiptLength = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTopMargin = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtBottomMargin = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLeftMargin = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRightMargin = New System.Windows.Forms.TextBox()
        Me.chkLandscape = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtItemChars = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtAddOnChars = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtXValueMenuItemName = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtXValueAmt = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtSubTotal = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtRectangleWidth = New System.Windows.Forms.TextBox()
        Me.chkTruncateItemNames = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtNameOfThePerson = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtCashTotalString = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtLineAboveSubTotal = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtLineAboveCashTotal = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtLineBelowCashTotal = New System.Windows.Forms.TextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Receipt Format"
        '
        'cmbReceiptFormat
        '
        Me.cmbReceiptFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReceiptFormat.Items.AddRange(New Object() {"HTML", "TEXT"})
        Me.cmbReceiptFormat.Location = New System.Drawing.Point(175, 15)
        Me.cmbReceiptFormat.Name = "cmbReceiptFormat"
        Me.cmbReceiptFormat.Size = New System.Drawing.Size(150, 21)
        Me.cmbReceiptFormat.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Receipt Font"
        '
        'cmbReceiptFont
        '
        Me.cmbReceiptFont.Location = New System.Drawing.Point(175, 43)
        Me.cmbReceiptFont.Name = "cmbReceiptFont"
        Me.cmbReceiptFont.Size = New System.Drawing.Size(150, 21)
        Me.cmbReceiptFont.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Receipt Length (inches)"
        '
        'cmbReceiptLength
        '
        Me.cmbReceiptLength.Items.AddRange(New Object() {"0", "4", "6", "8", "11", "99999"})
        Me.cmbReceiptLength.Location = New System.Drawing.Point(175, 71)
        Me.cmbReceiptLength.Name = "cmbReceiptLength"
        Me.cmbReceiptLength.Size = New System.Drawing.Size(150, 21)
        Me.cmbReceiptLength.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Top Margin"
        '
        'txtTopMargin
        '
        Me.txtTopMargin.Location = New System.Drawing.Point(175, 99)
        Me.txtTopMargin.Name = "txtTopMargin"
        Me.txtTopMargin.Size = New System.Drawing.Size(150, 21)
        Me.txtTopMargin.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Bottom Margin"
        '
        'txtBottomMargin
        '
        Me.txtBottomMargin.Location = New System.Drawing.Point(175, 127)
        Me.txtBottomMargin.Name = "txtBottomMargin"
        Me.txtBottomMargin.Size = New System.Drawing.Size(150, 21)
        Me.txtBottomMargin.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 158)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Left Margin"
        '
        'txtLeftMargin
        '
        Me.txtLeftMargin.Location = New System.Drawing.Point(175, 155)
        Me.txtLeftMargin.Name = "txtLeftMargin"
        Me.txtLeftMargin.Size = New System.Drawing.Size(150, 21)
        Me.txtLeftMargin.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 186)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Right Margin"
        '
        'txtRightMargin
        '
        Me.txtRightMargin.Location = New System.Drawing.Point(175, 183)
        Me.txtRightMargin.Name = "txtRightMargin"
        Me.txtRightMargin.Size = New System.Drawing.Size(150, 21)
        Me.txtRightMargin.TabIndex = 6
        '
        'chkLandscape
        '
        Me.chkLandscape.AutoSize = True
        Me.chkLandscape.Location = New System.Drawing.Point(12, 213)
        Me.chkLandscape.Name = "chkLandscape"
        Me.chkLandscape.TabIndex = 7
        Me.chkLandscape.Text = "Landscape"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 242)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Item Name Characters"
        '
        'txtItemChars
        '
        Me.txtItemChars.Location = New System.Drawing.Point(175, 239)
        Me.txtItemChars.Name = "txtItemChars"
        Me.txtItemChars.Size = New System.Drawing.Size(150, 21)
        Me.txtItemChars.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 270)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Add-On Characters"
        '
        'txtAddOnChars
        '
        Me.txtAddOnChars.Location = New System.Drawing.Point(175, 267)
        Me.txtAddOnChars.Name = "txtAddOnChars"
        Me.txtAddOnChars.Size = New System.Drawing.Size(150, 21)
        Me.txtAddOnChars.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(350, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Item Name X"
        '
        'txtXValueMenuItemName
        '
        Me.txtXValueMenuItemName.Location = New System.Drawing.Point(490, 15)
        Me.txtXValueMenuItemName.Name = "txtXValueMenuItemName"
        Me.txtXValueMenuItemName.Size = New System.Drawing.Size(220, 21)
        Me.txtXValueMenuItemName.TabIndex = 10
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(350, 46)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Amount X"
        '
        'txtXValueAmt
        '
        Me.txtXValueAmt.Location = New System.Drawing.Point(490, 43)
        Me.txtXValueAmt.Name = "txtXValueAmt"
        Me.txtXValueAmt.Size = New System.Drawing.Size(220, 21)
        Me.txtXValueAmt.TabIndex = 11
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(350, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Sub Total X"
        '
        'txtSubTotal
        '
        Me.txtSubTotal.Location = New System.Drawing.Point(490, 71)
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.Size = New System.Drawing.Size(220, 21)
        Me.txtSubTotal.TabIndex = 12
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(350, 102)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Item Name Width"
        '
        'txtRectangleWidth
        '
        Me.txtRectangleWidth.Location = New System.Drawing.Point(490, 99)
        Me.txtRectangleWidth.Name = "txtRectangleWidth"
        Me.txtRectangleWidth.Size = New System.Drawing.Size(220, 21)
        Me.txtRectangleWidth.TabIndex = 13
        '
        'chkTruncateItemNames
        '
        Me.chkTruncateItemNames.AutoSize = True
        Me.chkTruncateItemNames.Location = New System.Drawing.Point(350, 129)
        Me.chkTruncateItemNames.Name = "chkTruncateItemNames"
        Me.chkTruncateItemNames.TabIndex = 14
        Me.chkTruncateItemNames.Text = "Truncate Item Names"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(350, 158)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Person Name Label"
        '
        'txtNameOfThePerson
        '
        Me.txtNameOfThePerson.Location = New System.Drawing.Point(490, 155)
        Me.txtNameOfThePerson.Name = "txtNameOfThePerson"
        Me.txtNameOfThePerson.Size = New System.Drawing.Size(220, 21)
        Me.txtNameOfThePerson.TabIndex = 15
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(350, 186)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Cash Total Text"
        '
        'txtCashTotalString
        '
        Me.txtCashTotalString.Location = New System.Drawing.Point(490, 183)
        Me.txtCashTotalString.Name = "txtCashTotalString"
        Me.txtCashTotalString.Size = New System.Drawing.Size(220, 21)
        Me.txtCashTotalString.TabIndex = 16
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(350, 214)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Line Above Sub Total"
        '
        'txtLineAboveSubTotal
        '
        Me.txtLineAboveSubTotal.Location = New System.Drawing.Point(490, 211)
        Me.txtLineAboveSubTotal.Name = "txtLineAboveSubTotal"
        Me.txtLineAboveSubTotal.Size = New System.Drawing.Size(220, 21)
        Me.txtLineAboveSubTotal.TabIndex = 17
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(350, 242)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Line Above Cash Total"
        '
        'txtLineAboveCashTotal
        '
        Me.txtLineAboveCashTotal.Location = New System.Drawing.Point(490, 239)
        Me.txtLineAboveCashTotal.Name = "txtLineAboveCashTotal"
        Me.txtLineAboveCashTotal.Size = New System.Drawing.Size(220, 21)
        Me.txtLineAboveCashTotal.TabIndex = 18
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(350, 270)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Line Below Cash Total"
        '
        'txtLineBelowCashTotal
        '
        Me.txtLineBelowCashTotal.Location = New System.Drawing.Point(490, 267)
        Me.txtLineBelowCashTotal.Name = "txtLineBelowCashTotal"
        Me.txtLineBelowCashTotal.Size = New System.Drawing.Size(220, 21)
        Me.txtLineBelowCashTotal.TabIndex = 19
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(490, 305)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 30)
        Me.btnSave.TabIndex = 20
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(610, 305)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 30)
        Me.btnClose.TabIndex = 21
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmRcptPrntrSetup
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(730, 350)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbReceiptFormat)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbReceiptFont)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbReceiptLength)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtTopMargin)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtBottomMargin)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtLeftMargin)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtRightMargin)
        Me.Controls.Add(Me.chkLandscape)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtItemChars)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtAddOnChars)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtXValueMenuItemName)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtXValueAmt)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtSubTotal)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtRectangleWidth)
        Me.Controls.Add(Me.chkTruncateItemNames)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtNameOfThePerson)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtCashTotalString)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtLineAboveSubTotal)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtLineAboveCashTotal)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtLineBelowCashTotal)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRcptPrntrSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Receipt Printer Setup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbReceiptFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbReceiptFont As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbReceiptLength As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTopMargin As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtBottomMargin As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtLeftMargin As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRightMargin As System.Windows.Forms.TextBox
    Friend WithEvents chkLandscape As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtItemChars As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtAddOnChars As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtXValueMenuItemName As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtXValueAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtRectangleWidth As System.Windows.Forms.TextBox
    Friend WithEvents chkTruncateItemNames As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtNameOfThePerson As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtCashTotalString As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtLineAboveSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtLineAboveCashTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtLineBelowCashTotal As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
