' Lets an operator edit the point-of-sale settings, which are kept as an encrypted XML dataset of
' one-row tables in the CONFIG folder under the data startup path, and runs three server
' operations that depend on those saved settings. Load fills the controls from that file, or asks
' the remote command for a location ID when the file is absent. Save rebuilds the dataset from the
' controls and writes it back, along with the auto-confirm flag. Menu creation raises the stored
' menu version and generates a new menu, upload posts a chosen menu XML file, and mapping imports
' a mapping file; each first checks the file and the fields, then requires "Success" from the URL
' command. The shared MenuVersion field carries the version from menu creation to a later Save so
' Save does not write back an older value.
Imports System.Text
Imports System.Net
Imports System.IO
Imports System.Xml
Imports System.Threading
Imports System.Configuration
Imports PAppOnlineConfiguration
Public Class frmUpdatePOSSettings

    ''' <summary>
    ''' ds is handed to the menu builder on each creation; dsConfig holds the settings dataset and
    ''' is replaced by load, save, menu creation and upload in turn.
    ''' </summary>
    Dim ds, dsConfig As DataSet
    ''' <summary>
    ''' Recreated at the start of every upload so ReadXml does not merge a previously uploaded file
    ''' into the new one.
    ''' </summary>
    Dim dsMenuXML As New DataSet
    Dim clsCC As New CommonClass1
    ''' <summary>
    ''' Set in Load to the data startup path plus "CONFIG\"; every check for POSConfigSettings.xml
    ''' in this form builds on it, so the handlers rely on Load having run.
    ''' </summary>
    Dim setupPath As String
    ''' <summary>
    ''' Result of the mapping import: empty means imported, "NOCHANGE" in any case means the file
    ''' was unchanged, and any other text is the failure reason.
    ''' </summary>
    Dim finalMess As String = ""
    ''' <summary>
    ''' Kept as text and written by Save into the MenuXmlVersion column.
    ''' </summary>
    Dim MenuVersion As String
    Dim objmenu As OnlineOrderProcessing.Menus
    Dim objProOnline As New OnlineOrderProcessing.clsProcessOnlineOrders
    Dim objMenuFtp As OnlineOrderProcessing.frmMenuFTP
    Dim objMapXml As New OnlineOrderProcessing.MappingXML
    Dim objCF As New OnlineOrderProcessing.CommonFunctions
    Dim objGetPosUrls As New PCLCMD_GetPosURLs
    ''' <summary>
    ''' Holds the customization tab while it is taken out of the tab control so it can be put back;
    ''' it never holds more than that one page.
    ''' </summary>
    Dim hiddenPages As New List(Of TabPage)
    ''' <summary>
    ''' Opens the link through the shell's default handler; a failure to launch is swallowed and
    ''' only the cursor is restored.
    ''' </summary>
    Private Sub lnkDownLoadAR5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDownLoadAR5.LinkClicked
        Try
            Me.Cursor = Cursors.WaitCursor
            System.Diagnostics.Process.Start("http://ardownload.adobe.com/pub/adobe/reader/win/7x/7.0.9/enu/AdbeRdr709_DLM_en_US.exe")
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' The type argument is accepted but not passed on, so errors and information messages look the
    ''' same.
    ''' </summary>
    Private Sub ShowPOSMsg(ByVal message As String, ByVal type As String)
        CustomMessageBox.MyMessageBox.ShowBox(message, "POS Settings Message")

    End Sub

    Private Sub frmUpdatePOSSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.Cursor = Cursors.WaitCursor
            PanelWait.Visible = False

            ' A fresh dataset, so the ReadXml below starts from no tables.
            dsConfig = New DataSet
            setupPath = clsCC.GetDataStartupPath() & "CONFIG" & "\"
            ' Default used when no settings file exists, so Save still writes a version.
            MenuVersion = "0"
            ' Save and the other handlers refuse to proceed while this combo's text is
            ' "--Select--".
            cmbPosType.SelectedIndex = 0
            ' The employee lists must be bound before the saved IDs are assigned to SelectedValue
            ' below, because SelectedValue can only be set once a ValueMember is in place.
            FillEmployee()
            FillDelay()
            If cmbDelay.Items.Count > 0 Then
                cmbDelay.SelectedIndex = 0
            End If
            lblStatus1.Text = ""
            lblStatus.Text = ""
            lblStatus.BackColor = Color.Silver
            lblStatus1.BackColor = Color.Silver

            ' Must run before any Config value below is read.
            Call CommonClass.ReadConfig()

            ' Only "true" in any case checks the box; any other value leaves it unchecked.
            If Config.AutoConfirm.ToLower = "true" Then
                chbAutoConfirm.Checked = True
            Else
                chbAutoConfirm.Checked = False
            End If

            ' When customization is off, the tab is remembered and removed. When it is on, a tab
            ' that is still present is remembered, and a tab that was removed earlier is added
            ' back from hiddenPages.
            If Config.Customization.ToLower = "false" Then

                If hiddenPages.Count = 0 Then
                    hiddenPages.Add(tbCustomize)
                End If

                TabControl1.TabPages.Remove(tbCustomize)

            Else

                If TabControl1.TabPages.Contains(tbCustomize) = True Then

                    If hiddenPages.Count = 0 Then
                        hiddenPages.Add(tbCustomize)
                    End If

                Else

                    If hiddenPages.Count > 0 Then
                        TabControl1.TabPages.Add(hiddenPages.Item(0))
                        ' Removing by tbCustomize works because item 0 is that same page.
                        hiddenPages.Remove(tbCustomize)
                    End If

                End If

            End If


            ' Only "no" in any case shows "UnChanged"; any other value shows "Increased".
            If Config.SplInstrSizeIncreased.ToLower = "no" Then
                btnSplInstructions.Text = "UnChanged"
            Else
                btnSplInstructions.Text = "Increased"
            End If


            ' When the file exists, every table read below except PrintDefault's column and
            ' DueOrder must be present with a row, otherwise the exception reaches the general
            ' catch, which shows it and closes the form.
            If System.IO.File.Exists(setupPath & "POSConfigSettings.xml") = True Then
                dsConfig.ReadXml(setupPath & "POSConfigSettings.xml")
                ' Values are stored encrypted (Save calls EncryptTable), so they are decrypted in
                ' place before use.
                clsCC.DecryptTable(dsConfig)

                cmbPosType.Text = dsConfig.Tables("POSType").Rows(0).Item("POS")
                cmbOnlinePaidEmployee.SelectedValue = dsConfig.Tables("EmployeeFiles").Rows(0).Item("OnlinePaidEmployeeID")
                cmbOnlineEmployee.SelectedValue = dsConfig.Tables("EmployeeFiles").Rows(0).Item("OnlineEmployeeID")
                txtRestLocation.Text = dsConfig.Tables("RestLocation").Rows(0).Item("RL_ID")
                txtEntirePizza.Text = dsConfig.Tables("ModifierSettings").Rows(0).Item("EntirePizzaModText")
                txt1stHalf.Text = dsConfig.Tables("ModifierSettings").Rows(0).Item("FirstHalfModText")
                txt2ndHalf.Text = dsConfig.Tables("ModifierSettings").Rows(0).Item("SecondHalfModText")
                ' The PrintDefault column and the DueOrder table are tested first so files written
                ' without them still load.
                If dsConfig.Tables("ModifierSettings").Columns.Contains("PrintDefault") Then
                    ' Flags are stored as "-1" for checked and "1" for unchecked, as Save writes
                    ' them; any other value reads as unchecked.
                    chbPrintDefault.Checked = dsConfig.Tables("ModifierSettings").Rows(0).Item("PrintDefault").ToString = "-1"
                End If
                chbPackagerPickup.Checked = dsConfig.Tables("PackagerPrinting").Rows(0).Item("PackagerForPickup").ToString = "-1"
                chbPackagerDelivery.Checked = dsConfig.Tables("PackagerPrinting").Rows(0).Item("PackagerForDelivery").ToString = "-1"
                MenuVersion = dsConfig.Tables("MenuXmlVersionNumber").Rows(0).Item("MenuXmlVersion")
                ' "-1" selects the first radio and "1" the second; any other value leaves both
                ' unchecked.
                rdoAldeloPrice.Checked = dsConfig.Tables("PriceIndicator").Rows(0).Item("CustomerPrice").ToString = "-1"
                rdoOnlinePrice.Checked = dsConfig.Tables("PriceIndicator").Rows(0).Item("CustomerPrice").ToString = "1"
                If dsConfig.Tables.Contains("DueOrder") Then
                    cmbDelay.Text = dsConfig.Tables("DueOrder").Rows(0).Item("Delay")
                End If

            Else
                ' With no settings file, print default starts on and the location ID is requested
                ' from the remote command; the last argument joins the machine ID and the location
                ' ID.
                chbPrintDefault.Checked = True
                Dim restLocationId As String = objGetPosUrls.processCommand(Config.XSDFileURL, Config.PostUrl, Config.UserId, Config.Password, "RestaurantLocationId", ConfigurationManager.AppSettings("ConfigVersion"), Config.ClientMachineId & Config.ClientLocationId)
                txtRestLocation.Text = restLocationId
                ' An empty result leaves the text box empty, which Save then rejects.
                If restLocationId = "" Then
                    MessageBox.Show("Possible fix: Remove config file and restart application", "Failed to retrieve config data", MessageBoxButtons.OK)
                End If
            End If
        Catch exp As Reflection.TargetInvocationException
            objCF.WriteLog(exp.Message.ToString)
            ShowPOSMsg("Problems connecting to Aldelo. Possible Solution: REPAIR Aldelo POS installation in Control Panel to address this issue.", "error")
            Me.Close()
        Catch ex As Exception
            objCF.WriteLog(ex.Message.ToString)
            ShowPOSMsg(ex.Message.ToString, "error")
            Me.Close()
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Runs one query for active employees and binds a copy of the result to the second combo, so
    ''' each combo has its own table and choosing in one does not move the other's position.
    ''' </summary>
    Private Sub FillEmployee()
        Dim fillpaid As DataSet = objCF.dsQueryResult("select employeeid, FirstName + ' ' + LastName as Name from EmployeeFiles where EmployeeInActive = False")
        Dim fill As DataSet = fillpaid.Copy
        ' When the query returns no tables, both combos stay unbound and Save then stops on their
        ' empty item counts.
        If Not (fillpaid Is Nothing) And Not (fill Is Nothing) Then
            If Not (fillpaid.Tables.Count <= 0) And Not (fill.Tables.Count <= 0) Then
                cmbOnlinePaidEmployee.DataSource = fillpaid.Tables(0)
                cmbOnlinePaidEmployee.ValueMember = "EmployeeId"
                cmbOnlinePaidEmployee.DisplayMember = "Name"
                cmbOnlineEmployee.DataSource = fill.Tables(0)
                cmbOnlineEmployee.ValueMember = "EmployeeId"
                cmbOnlineEmployee.DisplayMember = "Name"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds the values of the comma-separated "DelayInMins" app setting as strings; "5,10" gives
    ''' the entries "5" and "10", while "5, 10" keeps the leading space in " 10". A missing setting
    ''' makes Split fail, which Load's catch reports before closing the form.
    ''' </summary>
    Private Sub FillDelay()
        Dim MinsInAppConfig As String = ConfigurationManager.AppSettings("DelayInMins")
        Dim SplitMins As String()
        SplitMins = MinsInAppConfig.Split(",")

        cmbDelay.DataSource = SplitMins


    End Sub

    Private Sub GetDatabaseName()
        Dim FillDatabase As New DataSet
        FillDatabase = objCF.dsQueryResult("SELECT CurrentProject.FullName as Name")
    End Sub

    ''' <summary>
    ''' Checks run in order; the first failing one shows its message and returns before anything is
    ''' written.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            If cmbPosType.Text.Trim.Equals("--Select--") Then
                ShowPOSMsg("Select POS Type", "error")
                Exit Sub
            ElseIf txtRestLocation.Text.Trim = "" Then
                ShowPOSMsg("Enter Restaurant Location ID", "error")
                Exit Sub
            ElseIf cmbOnlinePaidEmployee.Items.Count = 0 Then
                ShowPOSMsg("Enter Online-Paid Employee ID", "error")
                Exit Sub
            ElseIf cmbOnlineEmployee.Items.Count = 0 Then
                ShowPOSMsg("Enter Online Employee ID", "error")
                Exit Sub
            ElseIf txtEntirePizza.Text.Trim = "" Then
                ShowPOSMsg("Enter Entire Pizza Modifier Text", "error")
                Exit Sub
            ElseIf txt1stHalf.Text.Trim = "" Then
                ShowPOSMsg("Enter 1st Half Modifier Text", "error")
                Exit Sub
            ElseIf txt2ndHalf.Text.Trim = "" Then
                ShowPOSMsg("Enter 2nd Half Modifier Text", "error")
                Exit Sub
            ElseIf cmbDelay.Items.Count = 0 Then
                ShowPOSMsg("Enter Delay time for Future Order", "error")
                Exit Sub
            End If
            ' Rebuilds the whole dataset from the controls; the dataset name becomes the XML root,
            ' and each table gets one row of string columns, matching what Load reads.
            dsConfig = New DataSet("POSConfigSettings")
            dsConfig.Tables.Add("POSType")
            dsConfig.Tables("POSType").Columns.Add("POS", System.Type.GetType("System.String"))
            dsConfig.Tables("POSType").Rows.Add()
            dsConfig.Tables("POSType").Rows(0).Item("POS") = cmbPosType.Text
            dsConfig.Tables.Add("EmployeeFiles")
            dsConfig.Tables("EmployeeFiles").Columns.Add("OnlinePaidEmployeeID", System.Type.GetType("System.String"))
            dsConfig.Tables("EmployeeFiles").Columns.Add("OnlineEmployeeID", System.Type.GetType("System.String"))
            dsConfig.Tables("EmployeeFiles").Rows.Add()
            dsConfig.Tables("EmployeeFiles").Rows(0).Item("OnlinePaidEmployeeID") = cmbOnlinePaidEmployee.SelectedValue
            dsConfig.Tables("EmployeeFiles").Rows(0).Item("OnlineEmployeeID") = cmbOnlineEmployee.SelectedValue
            dsConfig.Tables.Add("RestLocation")
            dsConfig.Tables("RestLocation").Columns.Add("RL_ID", System.Type.GetType("System.String"))
            dsConfig.Tables("RestLocation").Rows.Add()
            dsConfig.Tables("RestLocation").Rows(0).Item("RL_ID") = txtRestLocation.Text
            dsConfig.Tables.Add("MenuXmlVersionNumber")
            dsConfig.Tables("MenuXmlVersionNumber").Columns.Add("MenuXmlVersion", System.Type.GetType("System.String"))
            dsConfig.Tables("MenuXmlVersionNumber").Rows.Add()
            ' MenuVersion holds the value read at form load, or "0" when no config file existed,
            ' or the version btnCreateMenuxml_Click last wrote.
            dsConfig.Tables("MenuXmlVersionNumber").Rows(0).Item("MenuXmlVersion") = MenuVersion
            dsConfig.Tables.Add("PriceIndicator")
            dsConfig.Tables("PriceIndicator").Columns.Add("CustomerPrice", System.Type.GetType("System.String"))
            dsConfig.Tables("PriceIndicator").Rows.Add()
            ' Online price writes "1"; the other choice writes "-1", which Load maps back to the
            ' first radio.
            dsConfig.Tables("PriceIndicator").Rows(0).Item("CustomerPrice") = IIf(rdoAldeloPrice.Checked = True, "-1", "1")
            dsConfig.Tables.Add("ModifierSettings")
            dsConfig.Tables("ModifierSettings").Columns.Add("EntirePizzaModId", System.Type.GetType("System.String"))
            dsConfig.Tables("ModifierSettings").Columns.Add("EntirePizzaModText", System.Type.GetType("System.String"))
            dsConfig.Tables("ModifierSettings").Columns.Add("FirstHalfModId", System.Type.GetType("System.String"))
            dsConfig.Tables("ModifierSettings").Columns.Add("FirstHalfModText", System.Type.GetType("System.String"))
            dsConfig.Tables("ModifierSettings").Columns.Add("SecondHalfModId", System.Type.GetType("System.String"))
            dsConfig.Tables("ModifierSettings").Columns.Add("SecondHalfModText", System.Type.GetType("System.String"))
            dsConfig.Tables("ModifierSettings").Columns.Add("PrintDefault", System.Type.GetType("System.String"))
            dsConfig.Tables("ModifierSettings").Rows.Add()
            ' The modifier ID columns are always written empty; only the texts come from the form.
            dsConfig.Tables("ModifierSettings").Rows(0).Item("EntirePizzaModId") = String.Empty
            dsConfig.Tables("ModifierSettings").Rows(0).Item("EntirePizzaModText") = txtEntirePizza.Text
            dsConfig.Tables("ModifierSettings").Rows(0).Item("FirstHalfModId") = String.Empty
            dsConfig.Tables("ModifierSettings").Rows(0).Item("FirstHalfModText") = txt1stHalf.Text
            dsConfig.Tables("ModifierSettings").Rows(0).Item("SecondHalfModId") = String.Empty
            dsConfig.Tables("ModifierSettings").Rows(0).Item("SecondHalfModText") = txt2ndHalf.Text
            dsConfig.Tables("ModifierSettings").Rows(0).Item("PrintDefault") = IIf(chbPrintDefault.Checked = True, "-1", "1")
            dsConfig.Tables.Add("PackagerPrinting")
            dsConfig.Tables("PackagerPrinting").Columns.Add("PackagerForPickup", System.Type.GetType("System.String"))
            dsConfig.Tables("PackagerPrinting").Columns.Add("PackagerForDelivery", System.Type.GetType("System.String"))
            dsConfig.Tables("PackagerPrinting").Rows.Add()
            dsConfig.Tables("PackagerPrinting").Rows(0).Item("PackagerForPickup") = IIf(chbPackagerPickup.Checked = True, "-1", "1")
            dsConfig.Tables("PackagerPrinting").Rows(0).Item("PackagerForDelivery") = IIf(chbPackagerDelivery.Checked = True, "-1", "1")
            dsConfig.Tables.Add("DueOrder")
            dsConfig.Tables("DueOrder").Columns.Add("Delay", System.Type.GetType("System.String"))
            dsConfig.Tables("DueOrder").Rows.Add()
            dsConfig.Tables("DueOrder").Rows(0).Item("Delay") = cmbDelay.Text
            ' Encrypt before writing, because Load decrypts after reading; WriteXml replaces the
            ' existing file.
            clsCC.EncryptTable(dsConfig)
            dsConfig.WriteXml(setupPath & "POSConfigSettings.xml")
            ' Auto-confirm is stored in the application configuration, not in the XML, and is
            ' persisted by Config.Update.
            If chbAutoConfirm.Checked = False Then
                Config.AutoConfirm = "false"
            Else
                Config.AutoConfirm = "true"
            End If
            Config.Update()
            ShowPOSMsg("POS Settings Configured Successfully", "information")
            objCF.WriteLog("POS Settings Configured Successfully")
        Catch ex As UnauthorizedAccessException
            Windows.Forms.MessageBox.Show("Application does not have write permission. Please enable write permission to c:/alroNex folder, its sub-folders and files.", "Permission Issue", MessageBoxButtons.OK)
            'implies there were some user permission issues
        Catch exp As Exception
            Windows.Forms.MessageBox.Show(exp.Message)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Shows the order confirmation form before this one closes.
        frmConfirmOrders.Show()
        Me.Close()
    End Sub

    Private Sub btnCreateMenuxml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateMenuxml.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            PanelWait.Visible = True
            lblStatus.Text = ""
            lblStatus.BackColor = Color.Silver
            lblStatus.ForeColor = Color.Black
            ' Lets the wait panel and the cleared label paint before the blocking work below runs
            ' on the UI thread.
            Application.DoEvents()
            '------------------------------------------------------------------------------------
            Dim MessageInvalid As Object = "Please Complete the POS Settings by filling all credentials and saving."
            ' The file must exist, meaning Save has run at least once, and the fields are checked
            ' as they are now on screen, not as they were saved.
            If File.Exists(setupPath & "POSConfigSettings.xml") = False Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf cmbPosType.Text.Trim.Equals("--Select--") Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf txtRestLocation.Text.Trim = "" Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf cmbOnlinePaidEmployee.Items.Count = 0 Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf cmbOnlineEmployee.Items.Count = 0 Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf txtEntirePizza.Text.Trim = "" Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf txt1stHalf.Text.Trim = "" Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf txt2ndHalf.Text.Trim = "" Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf cmbDelay.Items.Count = 0 Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            End If

            '-------------------FOR CHECK MENU URL--------------------------------------
            Dim encoding As New ASCIIEncoding
            ' Only the exact text "Success" continues; any other reply is logged and shown as the
            ' error.
            Dim MenuUrlChk As String = objGetPosUrls.processCommand(Config.XSDFileURL, Config.PostUrl, Config.UserId, Config.Password, "MenuURL", ConfigurationManager.AppSettings("ConfigVersion"), Config.ClientMachineId & Config.ClientLocationId)
            If MenuUrlChk = "Success" Then

                If File.Exists(setupPath & "POSConfigSettings.xml") = False Then
                    ShowPOSMsg("Please Configure The POS Settings First By Entering the Details in the above field and clicking Save/Edit button", "error")
                    objCF.WriteLog("Please Configure The POS Settings First By Entering the Details in the above field and clicking Save/Edit button")
                Else

                    lblStatus.Text = ""
                    lblStatus.BackColor = Color.Silver

                    ds = New DataSet
                    objmenu = New OnlineOrderProcessing.Menus
                    dsConfig = New DataSet
                    Dim configError As String = ""

                    ' The settings are reloaded from storage rather than from the form, so the
                    ' version increment starts from the stored value.
                    dsConfig = objProOnline.dsOnlineConfig(configError)


                    ' Example: a stored "7" becomes 8, and "8" is written back.
                    Dim MenuXmlVersion As Int64 = Convert.ToInt64(dsConfig.Tables("MenuXmlVersionNumber").Rows(0).Item("MenuXmlVersion").ToString)
                    MenuXmlVersion = MenuXmlVersion + 1
                    dsConfig.Tables("MenuXmlVersionNumber").Rows(0).Item("MenuXmlVersion") = MenuXmlVersion.ToString
                    ' The new version is written to disk before the menu is generated, so a failed
                    ' generation still uses it up, and the next attempt produces 9.
                    clsCC.EncryptTable(dsConfig)
                    dsConfig.WriteXml(clsCC.GetDataStartupPath & "CONFIG" & "\\" & "POSConfigSettings.xml")
                    ' Keeps the form's copy in step so a later Save writes 8 rather than the
                    ' version read at load.
                    MenuVersion = MenuXmlVersion.ToString
                    ' Menu files are moved from the current folder to the backup folder before the
                    ' new menu is built.
                    objCF.MoveFiles(clsCC.GetStartupPathForPosData & "\\" & "Menu_XML_File\\Current_Menu_XML", clsCC.GetStartupPathForPosData & "\\" & "Menu_XML_File\\Back_Up_Old_Menu_XML")
                    ' An empty result means the menu was created; any other text counts as
                    ' failure, and the details are in the log.
                    Dim Result As String = objmenu.CreateMenuXMLForMET(ds, MenuXmlVersion.ToString, Config.ClientMachineId, Config.UserId, Config.Password)
                    MenuXmlVersion = 0
                    If Result = "" Then
                        lblStatus.BackColor = Color.Green
                        lblStatus.ForeColor = Color.White
                        lblStatus.Text = "Menu XML Created Successfully"
                    Else
                        lblStatus.BackColor = Color.Red
                        lblStatus.ForeColor = Color.White
                        lblStatus.Text = "Menu XML Creation Failed. Watch the Log file for details."
                        objCF.WriteLog(lblStatus.Text)
                    End If


                End If
            Else
                objCF.WriteLog(MenuUrlChk)
                ShowPOSMsg(MenuUrlChk, "error")
            End If

        Catch ex As UnauthorizedAccessException
            Windows.Forms.MessageBox.Show("Application does not have write permission. Please enable write permission to c:/alroNex folder, its sub-folders and files.", "Permission Issue", MessageBoxButtons.OK)

        Catch exp As Reflection.TargetInvocationException
            lblStatus.BackColor = Color.Red
            lblStatus.ForeColor = Color.White
            lblStatus.Text = "Menu XML Creation Failed. Watch the Log file for details."
            objCF.WriteLog(exp.Message)
            ShowPOSMsg("Problems connecting to Aldelo. Possible Solution: REPAIR Aldelo POS installation in Control Panel to address this issue.", "error")
            Exit Sub
        Catch ex As Exception
            lblStatus.BackColor = Color.Red
            lblStatus.ForeColor = Color.White
            lblStatus.Text = "Menu XML Creation Failed. Watch the Log file for details."
            objCF.WriteLog(ex)
            ShowPOSMsg("An Internal Error Occured During The Operation. Please Check Log File.", "error")

            '----------------------------------------------------------------
        Finally
            PanelWait.Visible = False
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' The chosen path is stored in lblStatus1, and the upload handler reads that label as its
    ''' input; cancelling leaves the label empty.
    ''' </summary>
    Private Sub btnSelectXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectXML.Click
        Try
            lblStatus1.Text = ""
            lblStatus1.BackColor = Color.Silver
            lblStatus1.ForeColor = Color.Black
            Dim openXML As New OpenFileDialog()
            openXML.Title = "Select Menu XML File"
            openXML.Filter = "XML Files|*.xml"
            openXML.Multiselect = False
            ' Opens in the folder where menu creation puts the current menu file.
            openXML.InitialDirectory = clsCC.GetStartupPathForPosData() & "\Menu_XML_File\Current_Menu_XML"


            If openXML.ShowDialog() = Windows.Forms.DialogResult.OK Then

                lblStatus1.Text = openXML.FileName.ToString
            End If
        Catch exp As Exception
            objCF.WriteLog(exp)
        End Try
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        ' Declared outside the Try so Finally can close whatever was opened, however the upload
        ' ends.
        Dim uploadStream As Stream = Nothing
        Dim rdr As StreamReader = Nothing
        Dim response As WebResponse = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            dsMenuXML = New DataSet
            PanelWait.Visible = True
            Application.DoEvents()
            '------------------------------------------------------------------------------------
            Dim MessageInvalid As Object = "Please Complete the POS Settings by filling all credentials and saving."
            If File.Exists(setupPath & "POSConfigSettings.xml") = False Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf cmbPosType.Text.Trim.Equals("--Select--") Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf txtRestLocation.Text.Trim = "" Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf cmbOnlinePaidEmployee.Items.Count = 0 Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf cmbOnlineEmployee.Items.Count = 0 Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf txtEntirePizza.Text.Trim = "" Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf txt1stHalf.Text.Trim = "" Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf txt2ndHalf.Text.Trim = "" Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf cmbDelay.Items.Count = 0 Then
                Me.Cursor = Cursors.Arrow
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            End If

            '-------------------FOR CHECK MENU URL--------------------------------------
            Dim encoding As New ASCIIEncoding
            ' Starts as "error", so the result stays a failure when the name lacks ".xml" or
            ' loading the stored config reports an error.
            Dim Message As String = "error"
            Dim MenuUrlChk As String = objGetPosUrls.processCommand(Config.XSDFileURL, Config.PostUrl, Config.UserId, Config.Password, "MenuURL", ConfigurationManager.AppSettings("ConfigVersion"), Config.ClientMachineId & Config.ClientLocationId)
            If MenuUrlChk = "Success" Then

                If File.Exists(setupPath & "POSConfigSettings.xml") = False Then
                    ShowPOSMsg("Please Configure The POS Settings First By Entering the Details in the above field and clicking Save/Edit button", "error")
                    objCF.WriteLog("Please Configure The POS Settings First By Entering the Details in the above field and clicking Save/Edit button")
                Else

                    objmenu = New OnlineOrderProcessing.Menus

                    ' Requiring a rooted path accepts only a full file path. The status messages
                    ' this routine writes into the same label are not rooted, so they are never
                    ' taken for a file.
                    If lblStatus1.Text.Trim = "" Or Path.IsPathRooted(lblStatus1.Text.Trim) = False Then
                        lblStatus1.BackColor = Color.Red
                        lblStatus1.ForeColor = Color.White
                        lblStatus1.Text = "Please Select A Menu XML File First"
                        objCF.WriteLog(lblStatus1.Text)

                    Else

                        ' A case-insensitive substring test, so a name such as "menu.xml.bak" also
                        ' passes.
                        If lblStatus1.Text.ToLower.Contains(".xml") Then


                            dsMenuXML.ReadXml(lblStatus1.Text)
                            ' GetXml reserializes the dataset, so what is posted is the dataset's
                            ' XML form rather than the file's original bytes.
                            Dim MenuXmlString As String = dsMenuXML.GetXml
                            dsConfig = New DataSet
                            Dim configError As String = ""

                            dsConfig = objProOnline.dsOnlineConfig(configError)
                            If configError = "" Then

                                ' The target is the configured menu URL with the location ID from
                                ' the stored settings appended; for ID 42 the query is "?RL=42".
                                Dim request As WebRequest = System.Net.WebRequest.Create(Config.MenuXmlUrl + "?RL=" + dsConfig.Tables("RestLocation").Rows(0).Item("RL_ID"))

                                request.Method = "POST"
                                request.ContentType = "text/xml"
                                request.Timeout = CInt(ConfigurationManager.AppSettings("MenuUploadTimeout")) 'value is in milliseconds
                                ' ContentLength must equal the UTF-8 byte count, which can exceed
                                ' the string length when non-ASCII characters occur.
                                Dim postBuffer As Byte() = System.Text.Encoding.UTF8.GetBytes(MenuXmlString)
                                request.ContentLength = postBuffer.Length
                                uploadStream = request.GetRequestStream
                                uploadStream.Write(postBuffer, 0, postBuffer.Length)
                                ' The request stream is closed before GetResponse so the body is
                                ' complete when the response is requested.
                                uploadStream.Close()
                                response = request.GetResponse()
                                ' uploadStream is reused for the response so Finally closes it
                                ' along with the reader.
                                uploadStream = response.GetResponseStream()
                                rdr = New StreamReader(uploadStream)
                                ' An empty response body counts as success; any text returned is
                                ' logged as the failure reason.
                                Message = rdr.ReadToEnd()

                            End If

                        End If

                        If Message = "" Then
                            lblStatus1.BackColor = Color.Green
                            lblStatus1.ForeColor = Color.White
                            lblStatus1.Text = "File Uploaded On Server. Thank You."
                        Else
                            lblStatus1.BackColor = Color.Red
                            lblStatus1.ForeColor = Color.White
                            lblStatus1.Text = "File Upload Failed. Watch the Log file for details."
                            objCF.WriteLog(Message)
                        End If
                    End If
                End If
            Else
                objCF.WriteLog(MenuUrlChk)
                ShowPOSMsg(MenuUrlChk, "error")
            End If
        Catch ex As Exception
            lblStatus1.BackColor = Color.Red
            lblStatus1.ForeColor = Color.White
            lblStatus1.Text = "File Upload Failed Due To Connection Problem. Watch the Log file for details. Try Again Later."

            objCF.WriteLog(ex)

            '-----------------------------------------------------------------------------
        Finally
            PanelWait.Visible = False
            If rdr IsNot Nothing Then rdr.Close()
            If uploadStream IsNot Nothing Then uploadStream.Close()
            If response IsNot Nothing Then response.Close()
            Me.Cursor = Cursors.Arrow
        End Try

    End Sub

    ''' <summary>
    ''' Same preconditions as menu creation, then imports the mapping file from the configured
    ''' mapping URL.
    ''' </summary>
    Private Sub btnGetMappDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetMappDet.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            PanelWait.Visible = True
            Application.DoEvents()
            '------------------------------------------------------------------------------------
            Dim MessageInvalid As Object = "Please Complete the POS Settings by filling all credentials and saving."
            If File.Exists(setupPath & "POSConfigSettings.xml") = False Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf cmbPosType.Text.Trim.Equals("--Select--") Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf txtRestLocation.Text.Trim = "" Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf cmbOnlinePaidEmployee.Items.Count = 0 Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf cmbOnlineEmployee.Items.Count = 0 Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf txtEntirePizza.Text.Trim = "" Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf txt1stHalf.Text.Trim = "" Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf txt2ndHalf.Text.Trim = "" Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            ElseIf cmbDelay.Items.Count = 0 Then
                ShowPOSMsg(MessageInvalid, "error")
                Exit Sub
            End If
            ' Cleared so an earlier import's result cannot be shown if this run fails early.
            finalMess = ""
            '-------------------FOR CHECK MAPPING URL--------------------------------------
            Dim MenuMappingUrlChk As String = objGetPosUrls.processCommand(Config.XSDFileURL, Config.PostUrl, Config.UserId, Config.Password, "MappingURL", "", Config.ClientMachineId & Config.ClientLocationId)
            If MenuMappingUrlChk = "Success" Then
                If File.Exists(setupPath & "POSConfigSettings.xml") = False Then
                    ShowPOSMsg("Please Configure The POS Settings First By Entering the Details in the above field and clicking Save/Edit button", "error")
                    objCF.WriteLog("Please Configure The POS Settings First By Entering the Details in the above field and clicking Save/Edit button")
                Else

                    finalMess = objMapXml.GetMappingXML(Config.MappingXmlUrl)
                    If finalMess = "" Then
                        ShowPOSMsg("Mapping File Imported Successfully.", "information")
                        objCF.WriteLog("Mapping File Imported Successfully.")
                    ElseIf finalMess.ToUpper.Equals("NOCHANGE") Then
                        ShowPOSMsg("Mapping File is already there. No Change in Mapping File.", "information")
                        objCF.WriteLog("Mapping File is already there. No Change in Mapping File.")
                    Else
                        ShowPOSMsg("Could Not Import Mapping File. Reason : " + finalMess, "error")
                        objCF.WriteLog("Could Not Import Mapping File. Reason : " + finalMess)

                    End If
                End If
            Else
                objCF.WriteLog(MenuMappingUrlChk)
                ShowPOSMsg(MenuMappingUrlChk, "error")
            End If
        Catch ex As Exception
            objCF.WriteLog(ex)
            ShowPOSMsg("Could Not Import Mapping File. Please Try Again Later.", "error")
        Finally
            PanelWait.Visible = False
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Runs the database field-size change only while the flag is "no"; on success the flag becomes
    ''' "Yes" and is persisted, so later clicks only report that it is done. When UpdateSize returns
    ''' False, nothing is shown and the flag stays "no", so the next click tries again.
    ''' </summary>
    Private Sub btnSplInstructions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSplInstructions.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            PanelWait.Visible = True
            Application.DoEvents()

            ' Compared in lower case, so "No" and "NO" also trigger the update.
            If Config.SplInstrSizeIncreased.ToLower = "no" Then
                Dim success As Boolean = objCF.UpdateSize()
                If success = True Then
                    btnSplInstructions.Text = "Increased"
                    Config.SplInstrSizeIncreased = "Yes"
                    Config.Update()
                    ShowPOSMsg("The appropriate field size was increased successfully.", "Information")
                End If

            Else
                ShowPOSMsg("Field size has already been increased.", "Information")
            End If


        Catch exp As Exception
            ' Any exception from the update is logged, and the flag and the button text stay
            ' unchanged.
            objCF.WriteLog(exp)
            ShowPOSMsg("The Database Field size could not be increased. Please Try Again Later.", "error")

        Finally
            PanelWait.Visible = False
            Me.Cursor = Cursors.Arrow
        End Try

    End Sub

End Class
