
''' <summary>
''' Receipt Printer button: the layout of the text receipt that MyPrintHandler prints. The values
''' are Config's; Save writes them back to Config and to the config file, and the next receipt
''' follows them. Margins, widths and X positions are in hundredths of an inch; the receipt
''' length is in inches (0 takes the paper's own length, 99999 a roll).
''' </summary>
Public Class frmRcptPrntrSetup

    ''' <summary>
    ''' The font list is filled before cmbReceiptFont.Text is set, so the saved font name can match
    ''' one of the installed families listed.
    ''' </summary>
    Private Sub frmRcptPrntrSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each family As FontFamily In FontFamily.Families
            cmbReceiptFont.Items.Add(family.Name)
        Next

        ' A format of "TEXT" selects item 1 and any other value selects item 0. Save stores
        ' cmbReceiptFormat.Text, so reloading gives back "TEXT" only if item 1's own text is
        ' "TEXT".
        cmbReceiptFormat.SelectedIndex = IIf(Config.ReceiptFormat = "TEXT", 1, 0)
        cmbReceiptFont.Text = Config.ReceiptFont
        cmbReceiptLength.Text = Config.ReceiptLength
        txtTopMargin.Text = Config.TopMargin
        txtBottomMargin.Text = Config.BottomMargin
        txtLeftMargin.Text = Config.LeftMargin
        txtRightMargin.Text = Config.RightMargin
        ' The saved value is compared after LCase, so "True" or "TRUE" checks the box, while an
        ' empty or any other value leaves it unchecked; Save always writes lower-case "true" or
        ' "false".
        chkLandscape.Checked = (LCase(Config.Landscape) = "true")
        txtItemChars.Text = Config.ItemChars
        txtAddOnChars.Text = Config.AddOnChars
        txtXValueMenuItemName.Text = Config.XValueMenuItemName
        txtXValueAmt.Text = Config.XValueAmt
        txtSubTotal.Text = Config.SubTotal
        txtRectangleWidth.Text = Config.RectangleWidthXValueMenuItemName
        chkTruncateItemNames.Checked = (LCase(Config.TruncateItemNames) = "true")
        txtNameOfThePerson.Text = Config.NameOfThePerson
        txtCashTotalString.Text = Config.CashTotalString
        txtLineAboveSubTotal.Text = Config.LineAboveSubTotal
        txtLineAboveCashTotal.Text = Config.LineAboveCashTotal
        txtLineBelowCashTotal.Text = Config.LineBelowCashTotal
    End Sub

    ''' <summary>
    ''' Every check runs before any Config value is assigned, so a rejected entry leaves both Config
    ''' and the config file as they were.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' MyPrintHandler parses these with Int32.Parse, so each must be a whole number.
        Dim n As Integer
        ' The ten boxes are checked in this order, and the first that fails gets focus and ends
        ' the save. " 25 " passes because it is trimmed first, while "2.5" and an empty box fail.
        For Each t As TextBox In New TextBox() {txtTopMargin, txtBottomMargin, txtLeftMargin, txtRightMargin, _
                txtItemChars, txtAddOnChars, txtXValueMenuItemName, txtXValueAmt, txtSubTotal, txtRectangleWidth}
            If Not Integer.TryParse(t.Text.Trim, n) Then
                MsgBox("Please enter a whole number")
                t.Focus()
                Exit Sub
            End If
        Next
        ' The length needs only IsNumeric, so a fraction such as "8.5" is accepted here, unlike
        ' the whole-number boxes above.
        If Not IsNumeric(cmbReceiptLength.Text.Trim) Then
            MsgBox("Receipt Length should be numeric")
            cmbReceiptLength.Focus()
            Exit Sub
        End If

        Config.ReceiptFormat = cmbReceiptFormat.Text
        Config.ReceiptFont = cmbReceiptFont.Text.Trim
        Config.ReceiptLength = cmbReceiptLength.Text.Trim
        Config.TopMargin = txtTopMargin.Text.Trim
        Config.BottomMargin = txtBottomMargin.Text.Trim
        Config.LeftMargin = txtLeftMargin.Text.Trim
        Config.RightMargin = txtRightMargin.Text.Trim
        Config.Landscape = IIf(chkLandscape.Checked, "true", "false")
        Config.ItemChars = txtItemChars.Text.Trim
        Config.AddOnChars = txtAddOnChars.Text.Trim
        Config.XValueMenuItemName = txtXValueMenuItemName.Text.Trim
        Config.XValueAmt = txtXValueAmt.Text.Trim
        Config.SubTotal = txtSubTotal.Text.Trim
        Config.RectangleWidthXValueMenuItemName = txtRectangleWidth.Text.Trim
        Config.TruncateItemNames = IIf(chkTruncateItemNames.Checked, "true", "false")
        ' These five receipt texts are stored without Trim, so spaces the user typed at either end
        ' are kept.
        Config.NameOfThePerson = txtNameOfThePerson.Text
        Config.CashTotalString = txtCashTotalString.Text
        Config.LineAboveSubTotal = txtLineAboveSubTotal.Text
        Config.LineAboveCashTotal = txtLineAboveCashTotal.Text
        Config.LineBelowCashTotal = txtLineBelowCashTotal.Text
        ' The file is written once, after every field has been copied into Config.
        Config.SaveConfigSettings()

        MsgBox("Receipt printer settings saved.")
        Close()
    End Sub

    ''' <summary>
    ''' Closing this way saves nothing, and Config keeps the values it was loaded with.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
