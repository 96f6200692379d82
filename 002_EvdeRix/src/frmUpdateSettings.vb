''' <summary>
''' A settings form that shows the shared Config values in text boxes, check boxes and a sound-type
''' list, and writes edits back to Config. Load calls ReadConfig and then copies each value into its
''' control, turning the stored millisecond timeouts into seconds. Save reverses that: it keeps
''' current values for blank credential and id boxes, checks the timeouts and data folder, and ends
''' with Config.SaveConfigSettings. When a check fails, it calls ReadConfig and returns without
''' saving. The copies box clamps itself as the user types, and Close shows frmConfirmOrders again.
''' </summary>
Public Class frmUpdateSettings
    Private Sub frmUpdateSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim seconds As Long = 0

        ' The two items are added before ReadConfig so that index 0 is valid; the stored sound
        ' type replaces it further down.
        ddlSoundType.Items.Add("Default")
        ddlSoundType.Items.Add("Voice")
        ddlSoundType.SelectedIndex = 0

        ReadConfig()
        ' Val reads the leading number of the stored string, and a non-numeric value gives 0.
        ' Assigning the Double to a Long rounds it: "90000" gives 90, and "1500" gives 1.5, which
        ' rounds to even as 2.
        seconds = Val(Config.TotalTimeOut) / 1000

        txtUserId.Text = Config.UserId
        txtPassword.Text = Config.Password

        ' The machine id comes from the serial number of drive C, not from Config. Save stores it
        ' as ClientMachineId. An empty result compares equal to Nothing, so it is logged.
        txtMachineId.Text = GetHardDiskSerialNo("C")
        If txtMachineId.Text = Nothing Then
            UpdateErrorLog("Failed to get Machine Id: Update Settings")
        End If

        txtLocationId.Text = Config.ClientLocationId
        txtAdminUsername.Text = Config.AdminUsername
        txtAdminUserPwd.Text = Config.AdminPassword

        If txtLocationId.Text = Nothing Then
            UpdateErrorLog("Failed to get Machine Id: Update Settings")
        End If

        txtTTO.Text = seconds

        seconds = Val(Config.WTO) / 1000
        txtWTO.Text = seconds

        txtPrinterName.Text = Config.DefaultPrinter
        txtPrinterPort.Text = Config.DefaultPrinterPort
        txtPrinterDriver.Text = Config.DefaultPrinterDriver
        txtDataFolder.Text = Config.FileSavePath

        txtServerIP.Text = Config.ServerIP
        txtPort.Text = Config.Port
        txtEmployeeId.Text = Config.EmployeeId

        'NewPosClientConfig
        txtAddOnPLU.Text = Config.AddOnPLU
        txtSpecialStrPLU.Text = Config.CommentPLU
        txtPickupPLU.Text = Config.PickupPLU
        txtDelPLU.Text = Config.DeliveryPLU
        txtCashPLU.Text = Config.CashPLU
        txtCCPLU.Text = Config.CCPLU
        txtAddressPLU.Text = Config.AddressPLU
        txtChargePLU.Text = Config.ChargePLU
        txtPhonePLU.Text = Config.PhonePLU
        txtGroupPLU.Text = Config.GroupPLU

        ' Flags are kept as strings. Only the value "true" checks a box, and any other stored
        ' value, including empty, leaves it unchecked.
        If Config.AutoConfirm = "true" Then
            AutoConfirm.Checked = True
        Else
            AutoConfirm.Checked = False
        End If

        If Config.HiddenMode = "true" Then
            SilentMode.Checked = True
        Else
            SilentMode.Checked = False
        End If


        If Config.BeepWOConnectivity = "true" Then
            chbBeep.Checked = True
        Else
            chbBeep.Checked = False
        End If


        If Config.PrintWOConnectivity = "true" Then
            chbPrint.Checked = True
        Else
            chbPrint.Checked = False
        End If

        If Config.SOUND_ON = "true" Then
            chbSoundON.Checked = True
        Else
            chbSoundON.Checked = False
        End If

        ' SOUND_TYPE is kept 1-based, so 1 selects Default and 2 selects Voice. Save writes
        ' SelectedIndex + 1, which keeps the same mapping.
        ddlSoundType.SelectedIndex = CDbl(Config.SOUND_TYPE) - 1

        txtPrintCopies.Text = Config.NumOfCopies.ToString()
        txtUserId.Focus()
        ' The flag is reset only when it is present, once the form has loaded.
        If Not IsNothing(Config.FlagOpenSettingForm) Then
            Config.FlagOpenSettingForm = "false"
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The frmConfirmOrders default instance is shown before this form closes.
        frmConfirmOrders.Show()

        Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Answering No leaves Config untouched.
        If MessageBox.Show("Do you want to save changes ?", "Confirmation", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            ' The empty Then branch means a blank trimmed entry keeps the current Config value, so
            ' these fields cannot be cleared from this form.
            If txtUserId.Text.Trim() = "" Then Else Config.UserId = txtUserId.Text.Trim()
            If txtPassword.Text.Trim = "" Then Else Config.Password = txtPassword.Text.Trim()
            If txtAdminUsername.Text.Trim = "" Then Else Config.AdminUsername = txtAdminUsername.Text.Trim()
            If txtAdminUserPwd.Text.Trim = "" Then Else Config.AdminPassword = txtAdminUserPwd.Text.Trim()

            If txtMachineId.Text.Trim = "" Then Else Config.ClientMachineId = txtMachineId.Text.Trim()
            If txtLocationId.Text.Trim = "" Then Else Config.ClientLocationId = txtLocationId.Text.Trim()

            If txtTTO.Text.Trim = "" Then
            Else
                ' Exit Sub returns before SaveConfigSettings, so nothing is saved. ReadConfig puts
                ' back the saved values of those already assigned to Config above.
                If Not IsNumeric(txtTTO.Text.Trim) Then
                    MsgBox("Total Time Out should be numeric")
                    txtTTO.Focus()
                    ReadConfig()
                    Exit Sub
                Else
                    ' Val converts the text, and the Long parameter rounds it. For example, "45"
                    ' becomes 45000 and "2.5" rounds to 2, giving 2000.
                    Config.TotalTimeOut = ConvertToMilliSeconds(Val(txtTTO.Text))
                End If
            End If

            If txtDataFolder.Text.Trim = "" Then
                MsgBox("Please specify the folder name to save files")
                txtDataFolder.Focus()
                ReadConfig()
                Exit Sub
            Else
                ' The untrimmed text is stored here, unlike the other boxes.
                Config.FileSavePath = txtDataFolder.Text
            End If

            ' Check boxes are written back as "true" or "false", the same strings Load tests for.
            If SilentMode.Checked = True Then
                Config.HiddenMode = "true"
            Else
                Config.HiddenMode = "false"

            End If

            If AutoConfirm.Checked = True Then
                Config.AutoConfirm = "true"
            Else
                Config.AutoConfirm = "false"
            End If

            If chbBeep.Checked = True Then
                Config.BeepWOConnectivity = "true"
            Else
                Config.BeepWOConnectivity = "false"
            End If

            If chbPrint.Checked = True Then
                Config.PrintWOConnectivity = "true"
            Else
                Config.PrintWOConnectivity = "false"
            End If

            If chbSoundON.Checked = True Then
                Config.SOUND_ON = "true"
            Else
                Config.SOUND_ON = "false"
            End If
            Config.SOUND_TYPE = ddlSoundType.SelectedIndex + 1

            If txtWTO.Text.Trim = "" Then
            Else
                If Not IsNumeric(txtWTO.Text.Trim) Then
                    MsgBox("Warning Time Out should be numeric")
                    txtWTO.Focus()
                    ReadConfig()
                    Exit Sub
                Else
                    Config.WTO = ConvertToMilliSeconds(Val(txtWTO.Text))
                End If
            End If

            ' Both boxes are compared in seconds, after both have already been assigned to Config.
            ' A failure here also puts back the saved values and returns before saving.
            If txtWTO.Text.Trim <> "" And txtTTO.Text.Trim <> "" Then
                ' For example, a warning of 60 and a total of 45 is rejected, while equal values
                ' pass.
                If Val(txtWTO.Text.Trim) > Val(txtTTO.Text.Trim) Then
                    MsgBox("Warning Time Out must be less than Total Time Out")
                    ReadConfig()
                    Exit Sub
                End If
            End If

            ' The text is stored as typed. The TextChanged handler has already kept it within 0 to
            ' 3 or replaced it with 1.
            Config.NumOfCopies = txtPrintCopies.Text.ToString()

            Config.ServerIP = txtServerIP.Text
            Config.Port = txtPort.Text
            Config.EmployeeId = txtEmployeeId.Text
            'NewPosClientConfig
            Config.AddOnPLU = txtAddOnPLU.Text
            Config.CommentPLU = txtSpecialStrPLU.Text
            Config.PickupPLU = txtPickupPLU.Text
            Config.DeliveryPLU = txtDelPLU.Text
            Config.CashPLU = txtCashPLU.Text
            Config.CCPLU = txtCCPLU.Text
            Config.AddressPLU = txtAddressPLU.Text
            Config.ChargePLU = txtChargePLU.Text
            Config.PhonePLU = txtPhonePLU.Text
            Config.GroupPLU = txtGroupPLU.Text

            ' Only ConfigurationErrorsException is caught. In that case the Yes/No answer is not
            ' used and the form closes anyway, and any other exception propagates.
            Try

                Config.SaveConfigSettings()
                Me.Close()
            Catch ex As System.Configuration.ConfigurationErrorsException
                MessageBox.Show("The configuration file could not be written to.- or -The configuration file has changed", "Confirmation", MessageBoxButtons.YesNo)
                Me.Close()
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Seconds to milliseconds, so 30 becomes 30000.
    ''' </summary>
    Private Function ConvertToMilliSeconds(ByVal iSeconds As Long) As Long
        Return (iSeconds * 1000)
    End Function

    Private Sub lnkDownLoadAR5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' Process.Start passes the address to the shell, which opens it with the default handler.
        Process.Start("http://ardownload.adobe.com/pub/adobe/reader/win/7x/7.0.9/enu/AdbeRdr709_DLM_en_US.exe")
    End Sub

    ''' <summary>
    ''' This runs on every change, including the changes it makes itself, because setting Text
    ''' raises the event again. Typing "5" sets "3", and the rerun leaves "3" unchanged. "-2"
    ''' becomes "0". Text that is not an integer, such as an emptied box or "a", makes Convert throw
    ''' and sets "1".
    ''' </summary>
    Private Sub txtPrintCopies_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrintCopies.TextChanged
        Dim text As String = txtPrintCopies.Text
        If text.Length < 0 Then
            txtPrintCopies.Text = "0"
        End If
        Try
            Dim copies As Int32 = Convert.ToInt32(text)

            If copies < 0 Then
                txtPrintCopies.Text = "0"
            End If
            If copies > 3 Then
                txtPrintCopies.Text = "3"
            End If

        Catch
            txtPrintCopies.Text = "1"
        End Try
    End Sub


End Class
