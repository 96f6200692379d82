' Handles instant-message traffic and two small XML stores for the order confirmation form. An
' incoming message is parsed into the shared fields strIMOrderId, strIMBroadcast and strIMCommand.
' addIMMessageXML then appends those fields to a rolling IMmessages.xml log through
' updateIMMessageXML, and CreateIMMessageXML rebuilds an empty log when needed. OrderMaster.xml
' keeps one row per day with an order count; CreateOrderCountXML creates it and AddOrderCountXML
' extends it. Pending orders are polled once and then handed to a timer, and the next queued order
' is shown.
Imports System.ComponentModel
Imports System.Xml
Imports BL = RestAdminBL.BusinessLogic
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CBC = CBC_ThermalPrint.clsThermalPrint
Imports jabber
Imports jabber.client
Imports jabber.connection
Imports System.Net.Mail
Imports System.Drawing.Drawing2D
Imports System.Web.Script.Serialization
Imports System.IO
Imports EvdeRix.LoggerClient
Imports System.Management


Partial Public Class frmConfirmOrders
    Inherits System.Windows.Forms.Form

    Public WithEvents tmrTest As System.Windows.Forms.Timer
    Public WithEvents tmrDisplayThankU As System.Windows.Forms.Timer
    Public WithEvents tmrSendToPrinter As System.Windows.Forms.Timer

    ''' <summary>
    ''' Parses one message into the three shared fields that addIMMessageXML later writes out. The
    ''' fields are cleared first, so a message that fails to parse leaves them empty instead of
    ''' holding the previous message's values. The XPath is absolute, so the document element must
    ''' be IMXmlds.
    ''' </summary>
    Public Sub IM_ReadXmlMsg(ByVal pstrXml As String)
        Dim xmlDoc As New Xml.XmlDocument
        ' With no resolver, DTDs and external entities named in the message are not fetched while
        ' loading.
        xmlDoc.XmlResolver = Nothing
        strIMOrderId = String.Empty
        strIMBroadcast = String.Empty
        strIMCommand = String.Empty
        Try

            xmlDoc.LoadXml(pstrXml)
            Dim root As XmlElement = xmlDoc.DocumentElement

            ' Each lookup takes only the first match. If a node is absent, Item(0) is Nothing and
            ' the exception is swallowed. Fields already assigned keep the new values, while later
            ' ones stay empty.
            Dim nodes As XmlNodeList = root.SelectNodes("/IMXmlds/IMXmlTable/OrderId")
            strIMOrderId = nodes.Item(0).InnerText

            nodes = root.SelectNodes("/IMXmlds/IMXmlTable/BroadCast")
            strIMBroadcast = nodes.Item(0).InnerText

            nodes = root.SelectNodes("/IMXmlds/IMXmlTable/Command")
            strIMCommand = nodes.Item(0).InnerText

        Catch ex As Exception

        End Try
    End Sub

    Private Sub tmrIMMsgStatus_Tick(sender As Object, e As EventArgs) Handles tmrIMMsgStatus.Tick

        ' The Jabber connection setup runs again on every tick.
        InitJabberNet()

    End Sub

    ''' <summary>
    ''' Polls the pending-order command once, then gives later polling to tmrPollOnRequest. With
    ''' NoofMessages at 1 or more, the loop runs i=1 (poll) and i=2 (start the timer and exit). With
    ''' NoofMessages at 0 or below, the body never runs, so neither the poll nor the timer happens.
    ''' </summary>
    Public Sub IMGetPendingOrderLoop()

        Dim cpo As PCLCMD_GetPendingOrders = New PCLCMD_GetPendingOrders()
        Dim i As Integer
        Dim strRes As String = String.Empty

        blnCheckLoopGoing = True

        For i = 1 To NoofMessages * 2
            If i > 1 Then
                tmrPollOnRequest.Enabled = True
                tmrPollOnRequest.Start()
                Exit For
            End If
            ' The poll time is recorded before the call, so it is set even when the command fails.
            strLastPolled = Now()
            strRes = cpo.processCommand()
            If strRes = "Success" Then
                ' Get next order from Q for display.
                Dim row As DataRow = OrderQ.readNextOrder()
                If row Is Nothing Then
                    ' An empty queue sends the tab control back to its first page.
                    tbOrder.SelectedIndex = 0

                Else
                    DisplayOrderOnUI(row)
                End If
            Else
                ' Any result other than Success is kept on StatusStack rather than shown here.
                StatusStack.Push(strRes)
            End If
        Next
    End Sub

    'Create xml
    Public Sub addIMMessageXML(Optional ByVal blnRebuild As Boolean = True)
        ' Appends the current shared IM fields as one message row and caps the log at 50 rows.
        Try

            Dim dr As DataRow
            Dim ds As New DataSet
            Dim strFilePath As String = CommonClass.GetDataStartupPath & "DATA\IMMESSAGES\IMmessages.xml"

            Dim doc As New XmlDocument()
            doc.Load(strFilePath)
            ds.ReadXml(strFilePath)
            If ds.Tables(0).Rows.Count > 49 Then
                dr = ds.Tables(0).Rows(0)
                ' With 50 rows, the oldest is removed and 49 are written. updateIMMessageXML then
                ' adds the new row, giving 50 again.
                ds.Tables(0).Rows.Remove(dr)
                ds.Tables(0).Rows(0).AcceptChanges()
                ds.Tables(0).AcceptChanges()
                ds.AcceptChanges()
                Dim node As XmlElement = doc.GetElementsByTagName("Message")(0)
                doc.DocumentElement.RemoveChild(node)
                ' The trimmed table is written back at once, because updateIMMessageXML reads the
                ' file again rather than using this ds.
                ds.Tables(0).DefaultView.ToTable.WriteXml(strFilePath, XmlWriteMode.WriteSchema)
            End If
            dr = ds.Tables(0).NewRow()
            dr.Item("OrderId") = strIMOrderId
            dr.Item("Broadcast") = strIMBroadcast
            dr.Item("Command") = strIMCommand
            ' This row is never added to ds; it only carries the three values, which
            ' updateIMMessageXML copies into a row of its own table.
            updateIMMessageXML(dr)

        Catch ex As UnauthorizedAccessException
            MessageBox.Show("Application does not have write permission. Please enable write permission to c:/iM360 folder, its sub-folders and files.", "Permission Issue", MessageBoxButtons.OK)
        Catch ex As Exception

            ' Only an empty or rootless file is rebuilt with the schema and the add retried, once:
            ' a file that stays rootless, or a missing file or folder, ends in the message box. This
            ' check relies on the exception's message text.
            If blnRebuild AndAlso ex.Message.ToLower.Contains("root element is missing") = True Then

                CreateIMMessageXML()
                addIMMessageXML(False)
            Else
                MessageBox.Show(ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the message file, appends a copy of dr's three columns and writes the whole table back
    ''' with its schema. A Nothing dr just rewrites the file unchanged. When the file is missing, ds
    ''' has no table, so Tables(0) throws and the error is logged without anything being written.
    ''' </summary>
    Public Sub updateIMMessageXML(ByVal dr As DataRow)
        Dim ds As New DataSet

        Dim strDataFilePath As String = CommonClass.GetDataStartupPath & "DATA\IMMESSAGES\IMmessages.xml"

        Try
            If System.IO.File.Exists(strDataFilePath) Then
                ds.ReadXml(strDataFilePath)
            End If
            If Not IsNothing(dr) Then
                Dim drData As DataRow
                drData = ds.Tables(0).NewRow

                drData("OrderId") = dr("OrderId")
                drData("Broadcast") = dr("Broadcast")
                drData("Command") = dr("Command")


                ds.Tables(0).Rows.Add(drData)
            End If


            ' The names are reset before every write to match the ones CreateIMMessageXML gives a
            ' fresh file.
            ds.DataSetName = "IMMessages"
            ds.Tables(0).TableName = "Message"


            ds.Tables(0).DefaultView.ToTable.WriteXml(strDataFilePath, XmlWriteMode.WriteSchema)

        Catch ex As UnauthorizedAccessException
            MessageBox.Show("Application does not have write permission. Please enable write permission to c:/iM360 folder, its sub-folders and files.", "Permission Issue", MessageBoxButtons.OK)
        Catch ex As Exception
            CommonClass.CreateErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes an empty message file that holds only the schema of three string columns. The schema
    ''' lets a later ReadXml produce Tables(0) with these columns even when there are no Message
    ''' rows.
    ''' </summary>
    Public Sub CreateIMMessageXML()
        Try

            Dim dtMessages As New DataTable()

            Dim ds As New DataSet
            dtMessages.Columns.Add(New DataColumn("OrderId", Type.GetType("System.String")))
            dtMessages.Columns.Add(New DataColumn("Broadcast", Type.GetType("System.String")))
            dtMessages.Columns.Add(New DataColumn("Command", Type.GetType("System.String")))
            dtMessages.AcceptChanges()

            ds.Tables.Add(dtMessages)
            ds.AcceptChanges()
            ds.DataSetName = "IMMessages"
            ds.Tables(0).TableName = "Message"

            ' WriteXml does not create folders, so the IMMESSAGES folder is made first.
            If (Not System.IO.Directory.Exists(CommonClass.GetDataStartupPath & "DATA\IMMESSAGES")) Then
                System.IO.Directory.CreateDirectory(CommonClass.GetDataStartupPath & "DATA\IMMESSAGES")

            End If

            ' Spelled as where it is read: Linux file names are case-sensitive.
            ds.WriteXml(CommonClass.GetDataStartupPath & "DATA\IMMESSAGES\IMmessages.xml", XmlWriteMode.WriteSchema)

        Catch ex As UnauthorizedAccessException
            MessageBox.Show("Application does not have write permission. Please enable write permission to c:/iM360 folder, its sub-folders and files.", "Permission Issue", MessageBoxButtons.OK)
        Catch ex As Exception
            CommonClass.CreateErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same pattern for the daily order counts. It writes an empty OrderDetails table with
    ''' a string Date and a decimal OrderCount, plus its schema, under DATA\CountMaster, creating
    ''' the folder first.
    ''' </summary>
    Private Sub CreateOrderCountXML()
        Dim dt As New DataTable
        Dim ds As New DataSet
        Try

            dt.Columns.Add(New DataColumn("Date", Type.GetType("System.String")))
            dt.Columns.Add(New DataColumn("OrderCount", Type.GetType("System.Decimal")))
            dt.AcceptChanges()

            ds.Tables.Add(dt)
            ds.AcceptChanges()

            ds.DataSetName = "OrderMast"
            ds.Tables(0).TableName = "OrderDetails"


            If (Not System.IO.Directory.Exists(CommonClass.GetDataStartupPath & "DATA\CountMaster")) Then
                System.IO.Directory.CreateDirectory(CommonClass.GetDataStartupPath & "DATA\CountMaster")

            End If
            ds.WriteXml(CommonClass.GetDataStartupPath & "DATA\CountMaster\OrderMaster.xml", XmlWriteMode.WriteSchema)

        Catch ex As UnauthorizedAccessException
            MessageBox.Show("Application does not have write permission. Please enable write permission to c:/iM360 folder, its sub-folders and files.", "Permission Issue", MessageBoxButtons.OK)
        Catch ex As Exception
            CommonClass.CreateErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a new row for today with a count of zero and keeps the file to at most seven rows.
    ''' Every path returns 0; failures are shown or logged instead of thrown.
    ''' </summary>
    Public Shared Function AddOrderCountXML()

        Dim dr As DataRow
        Dim ds As New DataSet

        Dim strFilePath As String = CommonClass.GetDataStartupPath & "DATA\CountMaster\OrderMaster.xml"


        Dim doc As New XmlDocument()
        Try
            doc.Load(strFilePath)
            ds.ReadXml(strFilePath)

            ' Only keep x days in the Xml.
            If ds.Tables(0).Rows.Count > 6 Then
                ' With 7 rows, the oldest is removed and 6 are written. Today's row then brings
                ' the count back to 7.
                dr = ds.Tables(0).Rows(0)
                ds.Tables(0).Rows.Remove(dr)
                ds.Tables(0).Rows(0).AcceptChanges()
                ds.Tables(0).AcceptChanges()
                ds.AcceptChanges()
                Dim node As XmlElement = doc.GetElementsByTagName("OrderDetails")(0)
                doc.DocumentElement.RemoveChild(node)
                ds.Tables(0).DefaultView.ToTable.WriteXml(strFilePath, XmlWriteMode.WriteSchema)
            End If
            dr = ds.Tables(0).NewRow()
            ' Date is a string column, so today's date is stored in its string form. Nothing
            ' checks for an existing row, so two calls on one day add two rows with the same date.
            dr.Item("Date") = System.DateTime.Now.Date
            dr.Item("OrderCount") = 0
            ' Add next day
            ds.Tables(0).Rows.Add(dr)
            ds.DataSetName = "OrderMast"
            ds.Tables(0).TableName = "OrderDetails"
            ds.Tables(0).DefaultView.ToTable.WriteXml(strFilePath, XmlWriteMode.WriteSchema)

        Catch ex As UnauthorizedAccessException
            MessageBox.Show("Application does not have write permission. Please enable write permission to c:/iM360 folder, its sub-folders and files.", "Permission Issue", MessageBoxButtons.OK)
        Catch ex As Exception
            CommonClass.CreateErrorLog(ex)
        End Try

        Return 0

    End Function

End Class
