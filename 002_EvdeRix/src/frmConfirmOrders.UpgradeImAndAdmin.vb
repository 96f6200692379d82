Imports System.IO
Imports System.Text
Imports System.Drawing.Printing
Imports System.Math
Imports System.Xml
Imports System.Net.Mail
Imports System.Configuration
Imports ComponentAce.Compression.Archiver
Imports ComponentAce.Compression.ZipForge
Imports System.Security.Cryptography
Imports RestAdminBL
Imports System.Net.Sockets
Imports bedrock
Imports bedrock.net
Imports bedrock.util
Imports jabber
Imports jabber.connection
Imports jabber.client
Imports jabber.protocol
Imports jabber.protocol.client

Partial Public Class frmConfirmOrders
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the current and newest version numbers, and when a newer one exists it downloads the
    ''' zip for that version, extracts its .msi, and runs it. After the installer exits it records
    ''' the new version. Everything runs on the UI thread with the wait cursor shown.
    ''' </summary>
    Private Sub UpgradeApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpgradeApp.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim getVersion As New PCLCMD_GetVersionDetails
            Dim strResult As String = getVersion.processCommand
            ' A reply containing GetPendingOrders_Response is treated as an error reply, and its
            ' EventDescription is shown instead.
            If strResult.Contains("GetPendingOrders_Response") = False Then
                Dim ascii As New System.Text.ASCIIEncoding()
                ' The reply text is turned into ASCII bytes so DataSet.ReadXml can parse it. It
                ' needs a table named "Table" with CurrentVersion and NewVersion columns, and only
                ' the first row is read.
                Dim mStream As New System.IO.MemoryStream(ascii.GetBytes(strResult))
                Dim dsVersion As DataSet = New DataSet()
                dsVersion.ReadXml(mStream)
                If dsVersion.Tables.Contains("Table") AndAlso (dsVersion.Tables("Table").Rows.Count > 0) Then
                    Dim dblCurVer As Double
                    Dim dblNewVer As Double
                    ' The text values are converted to Double and compared as numbers, so
                    ' CurrentVersion "2.1" against NewVersion "2.3" starts an upgrade.
                    dblCurVer = dsVersion.Tables("Table").Rows(0).Item("CurrentVersion").ToString
                    dblNewVer = dsVersion.Tables("Table").Rows(0).Item("NewVersion").ToString
                    ' An equal or lower NewVersion does nothing and shows no message.
                    If (dblCurVer < dblNewVer) Then
                        'Download the latest upgrade
                        Dim strDownloadUrl As String = ConfigurationManager.AppSettings("PrinterApDownloadUrl") & "/prap" & dblNewVer.ToString & ".zip"

                        ' If the folder exists, delete it
                        Dim downloadFolder As String = Application.StartupPath & "\downloads\"

                        ' Clearing the folder first keeps files from an earlier upgrade out of the
                        ' new extraction.
                        If My.Computer.FileSystem.DirectoryExists(downloadFolder) Then
                            My.Computer.FileSystem.DeleteDirectory(downloadFolder, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                        End If
                        My.Computer.FileSystem.CreateDirectory(downloadFolder) ' Mono's DownloadFile doesn't create it as .NET's does
                        ' The URL and the local name share one pattern: NewVersion 2.3 fetches
                        ' <PrinterApDownloadUrl>/prap2.3.zip into downloads\prap2.3.zip.
                        My.Computer.Network.DownloadFile(strDownloadUrl, downloadFolder & "prap" & dblNewVer.ToString & ".zip")
                        Dim zipArchiver As New ZipForge
                        Dim strArguments As String
                        Try
                            ' The archive is opened in place and closed once the single entry has
                            ' been extracted.
                            zipArchiver.FileName = downloadFolder & "prap" & dblNewVer.ToString & ".zip"
                            zipArchiver.OpenArchive(System.IO.FileMode.Open)
                            ' BaseDir makes extraction land in downloads\prap2.3, which is the
                            ' folder msiPath points into below.
                            zipArchiver.BaseDir = downloadFolder & "prap" & dblNewVer.ToString
                            ' Only the entry named prap<version>.msi is extracted, so that name
                            ' must exist at the zip's root.
                            zipArchiver.ExtractFiles("prap" & dblNewVer.ToString & ".msi")
                            zipArchiver.CloseArchive()
                        Catch e2 As ComponentAce.Compression.Archiver.ArchiverException
                            ' Archive errors end the upgrade here, before anything is installed or
                            ' any version is recorded.
                            MessageBox.Show(String.Format("Message: {0} Error code: {1}", e2.Message, e2.ErrorCode))
                            Exit Sub
                        End Try


                        ' Must match BaseDir plus the extracted file name above, or Process.Start
                        ' finds no file.
                        Dim msiPath As String = downloadFolder & "prap" & dblNewVer.ToString & "\prap" & dblNewVer.ToString & ".msi"
                        ' /qb+ is the msiexec switch for a basic progress UI with a final
                        ' completion dialog. It reaches msiexec through the .msi file association
                        ' used by Process.Start.
                        strArguments = "/qb+"

                        Dim installer As Process = Process.Start(msiPath, strArguments)
                        ' The form is blocked until the installer exits, so the version is only
                        ' recorded after installation has ended.
                        installer.WaitForExit()
                        '-------------------------------------------------------------------------------
                        Dim sver As New PCLCMD_SetVersionDetails
                        ' Storing NewVersion as current makes the next check compare against it,
                        ' so the same package is not offered again.
                        sver.processCommand(dblNewVer)
                    End If
                End If
            Else
                ' The error-reply branch; GetEventDescription throws if the reply lacks the
                ' expected nodes, which the outer Catch then logs.
                MessageBox.Show(GetEventDescription(strResult))
            End If

        Catch ex As Exception
            ' Download, install and parsing failures are logged and shown. Finally restores the
            ' cursor even after the Exit Sub in the archive handler.
            CommonClass.CreateErrorLog(ex)
            MessageBox.Show(ex.Message)
        Finally
            Cursor = Cursors.Arrow
        End Try
    End Sub
    ''' <summary>
    ''' Parses a pAppCommand reply and returns the text of its first Data/EventDescription node.
    ''' </summary>
    Private Function GetEventDescription(ByVal sXML As String) As String
        Dim retVal As String
        Dim description As String
        Dim doc As New XmlDocument()
        ' With no resolver, external DTDs and entities in the reply are never fetched.
        doc.XmlResolver = Nothing
        retVal = String.Empty

        doc.LoadXml(sXML)
        Dim el As XmlElement = doc.DocumentElement
        Dim nodelist As XmlNodeList
        nodelist = el.SelectNodes("/pAppCommand/Data/EventId")
        ' CShort throws on a non-numeric or missing EventId, so a reply without a numeric EventId
        ' raises an exception to the caller.
        retVal = CShort(nodelist.Item(0).InnerText)
        nodelist = el.SelectNodes("/pAppCommand/Data/EventDescription")
        ' Item(0) is Nothing when the node is absent, which makes this line throw.
        description = nodelist.Item(0).InnerText
        Return description

    End Function


    ''' <summary>
    ''' Starts or restarts the XMPP connection when the client is not already signed in as this
    ''' machine, and makes sure the heartbeat timer runs. Sign-in results arrive later through the
    ''' handlers below.
    ''' </summary>
    Private Sub InitJabberNet()
        Dim blnAuthenticated As Boolean = jabberClient1.IsAuthenticated
        Dim expectedUser As String = Config.ClientMachineId & Config.ClientLocationId
        ' A client authenticated under another identity, for example after the location id
        ' changed, is treated as signed out so it reconnects as the expected user.
        If expectedUser <> jabberClient1.User Then
            blnAuthenticated = False
        End If

        ' Connection needs a configured network host, no valid session, and a defined location;
        ' otherwise only the timer step runs.
        If Not Config.JabberNetworkHost Is Nothing And Not blnAuthenticated And Config.ClientLocationId <> "UNDEFINED" Then
            ' User and password are both machine id followed by location id, for example "M01" and
            ' "L22" give "M01L22".
            jabberClient1.User = Config.ClientMachineId & Config.ClientLocationId
            jabberClient1.Server = Config.JabberServerName
            jabberClient1.Password = Config.ClientMachineId & Config.ClientLocationId
            jabberClient1.NetworkHost = Config.JabberNetworkHost
            ' Port 5223 with SSL set is the XMPP convention for TLS from the start of the
            ' connection, rather than upgrading later.
            jabberClient1.Port = 5223
            jabberClient1.SSL = True

            ' Server certificates that chain to an untrusted root are not accepted.
            AsyncSocket.UntrustedRootOK = False

            ' The handlers are added on the first call only: each AddHandler adds one more call per event.
            If jid Is Nothing Then
                With jabberClient1
                    AddHandler .OnMessage, AddressOf JabberClient1_OnMessage
                    AddHandler .OnError, AddressOf JabberClient1_OnError
                    AddHandler .OnConnect, AddressOf JabberClient1_OnConnect

                    AddHandler .OnAuthenticate, AddressOf JabberClient1_OnAuthenticate
                    AddHandler .OnDisconnect, AddressOf jabberClient1_OnDisconnect
                    AddHandler .OnAuthError, AddressOf jabberClient1_OnAuthError
                    AddHandler .OnRegistered, AddressOf jabberClient1_OnRegistered
                End With
            End If
            ' The jid is rebuilt on every connect. It is the From address of the presence sent in
            ' OnAuthenticate and the account passed to Register, and being non-Nothing marks the
            ' handlers as attached.
            jid = New JID(jabberClient1.User, jabberClient1.Server, Nothing)
            ' Connect returns at once; progress comes back through OnConnect, OnAuthenticate,
            ' OnAuthError and OnDisconnect.
            jabberClient1.Connect()

        End If

        ' The heartbeat timer is started on the first call whether or not a connection was
        ' attempted. Its interval comes from the CheckIMHeartBeat setting, in milliseconds.
        If Not tmrIMMsgStatus.Enabled Then
            tmrIMMsgStatus.Enabled = True
            tmrIMMsgStatus.Start()
            tmrIMMsgStatus.Interval = ConfigurationManager.AppSettings.Get("CheckIMHeartBeat").ToString()
        End If

    End Sub

    Private Sub JabberClient1_OnConnect(ByVal sender As Object, ByVal stream As jabber.connection.StanzaStream)
        ' The client raises events off the UI thread, so each handler re-posts itself through its
        ' matching delegate to run on the form's thread with the same arguments.
        If Me.InvokeRequired Then
            Dim d As New OnConnect(AddressOf JabberClient1_OnConnect)
            Me.BeginInvoke(d, New Object() {sender, stream})
        Else
            ' While IM is connected, orders arrive as "poll" messages, so the pending-order
            ' polling timer is turned off.
            blnIMRunning = True
            tmrGetPendingOrder.Enabled = False
            tmrGetPendingOrder.Stop()

        End If
    End Sub
    Private Sub JabberClient1_OnAuthenticate(ByVal sender As Object)
        If Me.InvokeRequired Then
            Dim d As New OnAuthenticate(AddressOf JabberClient1_OnAuthenticate)
            Me.BeginInvoke(d, New Object() {sender})
        Else
            Try
                ' After sign-in, an available presence is sent to
                ' JabberSenderName@JabberServerName from this machine's jid. A failure is only
                ' logged.
                Dim pres As New jabber.protocol.client.Presence(jabberClient1.Document)
                pres.To = New JID(Config.JabberSenderName & "@" & Config.JabberServerName)
                pres.From = jid
                pres.Type = jabber.protocol.client.PresenceType.available
                jabberClient1.Write(pres)
            Catch ex As Exception
                CommonClass.CreateErrorLog(ex)
            End Try
        End If
    End Sub
    Private Sub JabberClient1_OnError(ByVal sender As Object, ByVal ex As Exception)
        If Me.InvokeRequired Then
            Dim d As New OnError(AddressOf JabberClient1_OnError)
            Me.BeginInvoke(d, New Object() {sender, ex})
        Else
            ' Client errors are only logged; nothing here reconnects.
            CommonClass.CreateErrorLog(ex)
        End If
    End Sub
    Private Sub jabberClient1_OnDisconnect(ByVal sender As Object)
        If Me.InvokeRequired Then
            Dim d As New OnDisconnect(AddressOf jabberClient1_OnDisconnect)
            Me.BeginInvoke(d, New Object() {sender})
        Else
            ' The status text appears only when DisplayConnectivityStatus is "on" in any letter
            ' case. Stopping tmrShowStatus keeps the text from being replaced.
            blnIMRunning = False
            If Not Config.DisplayConnectivityStatus Is Nothing AndAlso Config.DisplayConnectivityStatus.ToLower().Equals("on") Then
                Me.UcStatusBar1.lblStatus.Text = "No Internet Connectivity! Online Orders will not be received!"
                Me.tmrShowStatus.Stop()
            End If
        End If
    End Sub
    Private Sub jabberClient1_OnAuthError(ByVal sender As Object, ByVal rp As XmlElement)
        If Me.InvokeRequired Then
            Dim d As New OnAuthError(AddressOf jabberClient1_OnAuthError)
            Me.BeginInvoke(d, New Object() {sender, rp})
        Else
            ' A not-authorized reply while a location is set leads to registering the account
            ' under the current jid.
            If rp.InnerXml.ToLower.Contains("not-authorized") And Config.ClientLocationId.ToUpper <> "UNDEFINED" Then
                jabberClient1.Register(jid)
            End If
        End If
    End Sub
    Private Sub jabberClient1_OnRegistered(ByVal sender As Object, ByVal iq As jabber.protocol.client.IQ)
        If Me.InvokeRequired Then
            Dim d As New OnRegistered(AddressOf jabberClient1_OnRegistered)
            Me.BeginInvoke(d, New Object() {sender, iq})
        Else
            ' Only a successful registration triggers a new connect with the same credentials;
            ' other IQ types are ignored.
            If iq.Type = jabber.protocol.client.IQType.result Then
                jabberClient1.User = Config.ClientMachineId & Config.ClientLocationId
                jabberClient1.Password = Config.ClientMachineId & Config.ClientLocationId
                jabberClient1.Connect()
            End If
        End If

    End Sub
    Private Sub JabberClient1_OnMessage(ByVal sender As Object, ByVal msg As jabber.protocol.client.Message)

        If (Me.InvokeRequired) Then
            Dim d As New OnMessage(AddressOf JabberClient1_OnMessage)
            Me.BeginInvoke(d, New Object() {sender, msg})

        Else
            My.Application.DoEvents()
            ' strIMCommand and strIMOrderId are tested next, so IM_ReadXmlMsg must run on this
            ' message's body first.
            IM_ReadXmlMsg(msg.Body)

            ' Commands match in any letter case: "poll" counts and records the message and runs
            ' the pending-order loop, "msg" shows strIMOrderId, and anything else is ignored.
            If LCase(strIMCommand) = "poll" Then
                NoofMessages = NoofMessages + 1
                addIMMessageXML()
                IMGetPendingOrderLoop()
            ElseIf LCase(strIMCommand) = "msg" Then
                MsgBox(strIMOrderId)
            End If

            My.Application.DoEvents()
        End If

    End Sub

    Private Sub btnOpenCloseRest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenCloseRest.Click

        ' Admin name or password equal to "UNDEFINED" in any case blocks the dialog, while the
        ' location id must differ from "UNDEFINED" exactly.
        If Config.AdminUsername.ToUpper() = "UNDEFINED" Or Config.AdminPassword.ToUpper() = "UNDEFINED" Then
            MsgBox("Admin user details are not saved.")
        Else
            If Config.ClientLocationId = "UNDEFINED" Then
                MsgBox("Set Location Id")
            Else
                Dim f As New frmManageCalendar
                f.ShowDialog()
            End If
        End If

    End Sub

    Private Sub btnSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchedule.Click

        ' Same admin and location checks as the calendar button; AppName "EVRAVEX" selects its own
        ' schedule form.
        If Config.AdminUsername.ToUpper() = "UNDEFINED" Or Config.AdminPassword.ToUpper() = "UNDEFINED" Then
            MsgBox("Admin user details are not saved.")
        Else
            If Config.ClientLocationId = "UNDEFINED" Then
                MsgBox("Set Location Id")
            Else
                If Config.AppName = "EVRAVEX" Then
                    Dim FEvravex As New frmManageScheduleEVRAVEX
                    FEvravex.ShowDialog()
                Else
                    Dim f As New frmManageSchedule
                    f.ShowDialog()
                End If
            End If
        End If

    End Sub

    Private Sub grdOldOrders_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdOldOrders.CellContentClick
        Dim datagrid As DataGridView = sender
        ' Only button-column clicks on data rows act; header clicks have a RowIndex of -1.
        If TypeOf datagrid.Columns(e.ColumnIndex) Is DataGridViewButtonColumn AndAlso e.RowIndex >= 0 Then
            If Config.AdminUsername.ToUpper() = "UNDEFINED" Or Config.AdminPassword.ToUpper() = "UNDEFINED" Then
                MsgBox("Admin user details are not saved.")
            Else
                Dim orderNum As String = datagrid.Rows(e.RowIndex).Cells("OrderNumber").Value.ToString()


                If MsgBox("Are you sure to cancel order # " + orderNum + "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The server cancels by numeric OrderId, while the grid shows the order
                    ' number, so the id is looked up from the saved order XML.
                    Dim obj_OrderId As Object = GetOrderId(orderNum)
                    Dim ds_CancelStatus As DataSet = New OrderBL().CancelOrder(Config.AdminUsername, Config.AdminPassword, Config.ClientLocationId, Config.AdminWebServiceURL, obj_OrderId)
                    ' A Code of "0", or a message containing "cancelled", marks the local queue
                    ' entry Cancelled so it matches the server. The message is shown in every
                    ' case.
                    If ds_CancelStatus.Tables(0).Rows(0)("Code") = "0" Then
                        OrderQ.CancelOrder(orderNum, "Cancelled")
                    ElseIf ds_CancelStatus.Tables(0).Rows(0)("Message").ToString().Contains("cancelled") Then
                        OrderQ.CancelOrder(orderNum, "Cancelled")
                    End If

                    MsgBox(ds_CancelStatus.Tables(0).Rows(0)("Message"))

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the OrderId from the first row of the order's saved XML file, or 0 when the file
    ''' does not exist.
    ''' </summary>
    Private Shared Function GetOrderId(ByVal OrderNum As String) As Object
        Dim orderXmlPath As String = FileIO.RetrieveFile(OrderNum.Trim, ".xml")
        Dim ds As DataSet = New DataSet
        Dim OrderId As Long = 0

        If System.IO.File.Exists(orderXmlPath) Then
            ds.ReadXml(orderXmlPath)
            OrderId = ds.Tables(0).Rows(0).Item("OrderId")
        End If

        Return (OrderId)

    End Function

    ''' <summary>
    ''' Signatures match the client event handlers so BeginInvoke can call them with the original
    ''' arguments.
    ''' </summary>
    Public Delegate Sub OnAuthError(ByVal sender As Object, ByVal rp As XmlElement)
    Public Delegate Sub OnAuthenticate(ByVal sender As Object)
    Public Delegate Sub OnConnect(ByVal sender As Object, ByVal stream As jabber.connection.StanzaStream)
    Public Delegate Sub OnDisconnect(ByVal sender As Object)
    Public Delegate Sub OnError(ByVal sender As Object, ByVal ex As Exception)
    Public Delegate Sub OnMessage(ByVal sender As Object, ByVal msg As jabber.protocol.client.Message)
    Public Delegate Sub OnRegistered(ByVal sender As Object, ByVal iq As jabber.protocol.client.IQ)

End Class
