' Keeps pending orders in a shared in-memory queue of DataRows, mirrored to OrderIndex.xml in the
' data folder. fillQByXML must run first because it creates OrderDataQ. addOrder and CompleteOrder
' change the queue and then call updateXML, which rewrites the whole index from the queue.
' Completing an order dequeues the head, writes its status into the order's own XML file, and
' appends it to OldOrderIndex.xml, which keeps only rows queued in the last 15 days. CancelOrder
' changes an order's status in the order file and the old-orders file.
Imports System.Data
Imports System.Globalization
Public Class OrderQ
    ''' <summary>
    ''' Holds Nothing until fillQByXML assigns it, and the other members use it without checking for
    ''' Nothing.
    ''' </summary>
    Public Shared OrderDataQ As Queue

    Public Shared Sub fillQByXML()


        Dim odsOrders As New DataSet
        Dim strXMLFileName As String = String.Empty
        ' Replaces any existing queue, so reloading starts from the file contents only.
        OrderDataQ = New Queue
        strXMLFileName = CommonClass.GetStartupPathForDataFiles & "OrderIndex.xml"
        If System.IO.File.Exists(strXMLFileName) Then
            odsOrders.ReadXml(strXMLFileName)
            If odsOrders.Tables.Count > 0 Then
                ' Rows are enqueued in file order, so the first order in OrderIndex.xml is the
                ' first one returned by readNextOrder and CompleteOrder.
                For Each drOrderRow As DataRow In odsOrders.Tables(0).Rows
                    OrderDataQ.Enqueue(drOrderRow)
                Next
            End If
        End If

    End Sub

    Public Shared Sub addOrder(ByVal drOrderRow As DataRow)
        ''Need to read the XML before adding
        Dim tempStack As Queue = OrderDataQ

        If Not drOrderRow Is Nothing Then

            tempStack.Enqueue(drOrderRow)

            ' The index is rewritten after the row is queued, so OrderIndex.xml includes the new
            ' order.
            updateXML()
            OrderDataQ = tempStack

            ''Log a message to the view
            frmConfirmOrders.StatusStack.Push(Convert.ToString("New order arrived #" & drOrderRow("OrderNumber")))

            ' Sound plays only when the setting is exactly the lowercase string "true". If the wav
            ' file named by SOUND_TYPE plus "newOrder.wav" is absent, the system asterisk sound
            ' plays instead.
            If Config.SOUND_ON = "true" Then
                If System.IO.File.Exists(System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, Config.SOUND_TYPE & "newOrder.wav")) Then
                    My.Computer.Audio.Play(System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, Config.SOUND_TYPE & "newOrder.wav"))
                Else
                    My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Asterisk)

                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Rebuilds OrderIndex.xml from the queue, oldest order first. Errors are shown in a message
    ''' box and not rethrown, so callers go on with the in-memory queue even if the write fails.
    ''' </summary>
    Private Shared Sub updateXML()

        Try

            Dim dt As New DataTable
            Dim odsOrders As New DataSet
            Dim strXMLString As String = String.Empty
            Dim strXMLFileName As String = String.Empty
            Dim drOrderRow As DataRow = Nothing


            dt.Columns.Add(New DataColumn("OrderNumber", Type.GetType("System.String")))
            dt.Columns.Add(New DataColumn("Status", Type.GetType("System.String")))
            dt.Columns.Add(New DataColumn("QueueTime", Type.GetType("System.DateTime")))

            Dim enumerator As System.Collections.IEnumerator = OrderDataQ.GetEnumerator()

            'create data table to save the queue
            While enumerator.MoveNext()
                drOrderRow = DirectCast(enumerator.Current, DataRow)
                ' LoadDataRow copies values by position from ItemArray, so each queued row must
                ' hold OrderNumber, Status and QueueTime in that order. True accepts each loaded
                ' row.
                dt.LoadDataRow(drOrderRow.ItemArray, True)

            End While


            odsOrders.Tables.Add(dt)
            ' The dataset and table names become the XML root and row element names, giving one
            ' Order element per order inside OrderData.
            odsOrders.DataSetName = "OrderData"
            odsOrders.Tables(0).TableName = "Order"
            ' GetXml writes no schema, so when the file is read back with ReadXml, the column
            ' types are inferred.
            strXMLString = odsOrders.GetXml

            strXMLFileName = CommonClass.GetStartupPathForDataFiles & "OrderIndex.xml"
            Dim objStreamWriter As New System.IO.StreamWriter(strXMLFileName)
            objStreamWriter.WriteLine(strXMLString)
            objStreamWriter.Close()


        Catch ex As UnauthorizedAccessException
            Windows.Forms.MessageBox.Show("Application does not have write permission. Please enable write permission to c:/iM360 folder, its sub-folders and files.", _
              "Permission Issue", Windows.Forms.MessageBoxButtons.OK)

        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' read the next order in the queue if not already completed
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function readNextOrder() As DataRow
        ' Peek leaves the order in the queue; only CompleteOrder removes it. Returns Nothing when
        ' the queue is empty.
        If (NofOrders > 0) Then
            readNextOrder = OrderDataQ.Peek
        Else
            readNextOrder = Nothing
        End If

    End Function

    ''' <summary>
    ''' Says how many orders are remaining ready to be confirmed
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function NofOrders() As Integer
        NofOrders = OrderDataQ.Count
    End Function

    ''' <summary>
    ''' Mark previous order as complete  and get next order to be worked upon
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CompleteOrder(ByVal sStatus As String) As DataRow
        Dim drOrderRow As DataRow = Nothing

        ' Checking Count first avoids Dequeue's exception on an empty queue. In that case Nothing
        ' is returned and no file is touched.
        If OrderDataQ.Count > 0 Then
            drOrderRow = OrderDataQ.Dequeue
        End If

        If Not drOrderRow Is Nothing Then
            ' The order file is updated first. Then the index is rewritten without the dequeued
            ' row, and then the row is recorded in the old-orders file with the new status.
            updateOrderXML(drOrderRow("OrderNumber").ToString, sStatus)
            updateXML()
            UpdateOldOrdersXML(drOrderRow, sStatus)
        End If

        Return drOrderRow
    End Function

    ''' <summary>
    ''' Change order status in order xml file for given order number
    ''' </summary>
    ''' <param name="sOrderNumber"></param>
    ''' <param name="sStatus"></param>
    ''' <remarks></remarks>
    Private Shared Sub updateOrderXML(ByVal sOrderNumber As String, ByVal sStatus As String)

        Dim sXMLFileName As String = String.Empty
        Dim odsOrder As New DataSet
        Dim sOrderStringData As String = String.Empty

        ' If no file exists at this path, the dataset stays empty, and its empty XML is still
        ' saved under the order number below.
        sXMLFileName = FileIO.RetrieveFile(sOrderNumber, ".xml")
        If System.IO.File.Exists(sXMLFileName) Then
            odsOrder.ReadXml(sXMLFileName)
        End If

        'Set status in the dataset and save xml to file
        If odsOrder.Tables.Count > 0 Then
            ' Only the first row of the first table gets the new status.
            odsOrder.Tables(0).Rows(0).Item("Status") = sStatus
            odsOrder.AcceptChanges()
        End If
        sOrderStringData = odsOrder.GetXml

        FileIO.SaveFileOnDisk(sOrderNumber, ".xml", sOrderStringData)

    End Sub

    ''' <summary>
    ''' Keep track of old orders in the file oldOrderIndex.xml file so that there is no duplicate order service
    ''' </summary>
    ''' <param name="dr"></param>
    ''' <param name="sStatus"></param>
    ''' <remarks></remarks>
    Public Shared Sub UpdateOldOrdersXML(ByVal dr As DataRow, ByVal sStatus As String)

        Dim dtCollection As New DataTable("OldOrder")
        Dim odsOrders As New DataSet
        Dim sXMLFileName As String = CommonClass.GetStartupPathForDataFiles & "OldOrderIndex.xml"

        Dim drOrderRow As DataRow = Nothing
        Dim condition As String

        Try
            If System.IO.File.Exists(sXMLFileName) Then
                odsOrders.ReadXml(sXMLFileName)
            End If


            ' When there is no file yet, an empty OldOrder table with a DateTime QueueTime is
            ' added, so the later steps always find Tables(0).
            If odsOrders.Tables.Count <= 0 Then
                dtCollection.Columns.Add(New DataColumn("OrderNumber", Type.GetType("System.String")))
                dtCollection.Columns.Add(New DataColumn("Status", Type.GetType("System.String")))
                dtCollection.Columns.Add(New DataColumn("QueueTime", Type.GetType("System.DateTime")))
                odsOrders.Tables.Add(dtCollection)

            End If

            ' When QueueTime was read back with a type other than DateTime, the rows are copied
            ' into dtCollection as DateTime. The table is written with a schema and read again, so
            ' the date filter below compares dates rather than text.
            If Not odsOrders.Tables(0).Columns("QueueTime").DataType.ToString() = (Type.GetType("System.DateTime")).ToString Then
                dtCollection.Columns.Add(New DataColumn("OrderNumber", Type.GetType("System.String")))
                dtCollection.Columns.Add(New DataColumn("Status", Type.GetType("System.String")))
                dtCollection.Columns.Add(New DataColumn("QueueTime", Type.GetType("System.DateTime")))
                Dim dr_old As DataRow
                For Each dr_old In odsOrders.Tables(0).Rows
                    Dim new_drOrders As DataRow
                    new_drOrders = dtCollection.NewRow
                    new_drOrders("OrderNumber") = dr_old("OrderNumber")
                    new_drOrders("Status") = dr_old("Status")
                    ' The round-trip "o" string is parsed back into the DateTime column when it is
                    ' assigned.
                    new_drOrders("QueueTime") = Convert.ToDateTime(dr_old("QueueTime")).ToString("o")
                    dtCollection.Rows.Add(new_drOrders)
                Next dr_old
                dtCollection.WriteXml(sXMLFileName, XmlWriteMode.WriteSchema)
                odsOrders.Tables.Clear()
                odsOrders.ReadXml(sXMLFileName)
            End If

            If Not IsNothing(dr) Then
                ' The new row takes the status passed in but keeps the original QueueTime, so its
                ' age counts from when it was queued.
                drOrderRow = odsOrders.Tables(0).NewRow
                drOrderRow("OrderNumber") = dr("OrderNumber")
                drOrderRow("Status") = sStatus
                drOrderRow("QueueTime") = dr("QueueTime")
                odsOrders.Tables(0).Rows.Add(drOrderRow)
            End If

            odsOrders.DataSetName = "OldOrdersData"
            odsOrders.Tables(0).TableName = "OldOrder"

            ' Example: run at noon on the 20th, the filter keeps rows queued after noon on the 5th
            ' and up to now. Older rows and future-dated rows are dropped when the file is
            ' rewritten. Invariant formatting fits the #date# literal syntax that RowFilter
            ' expects.
            condition = "QueueTime <= #" + DateTime.Now.ToString(DateTimeFormatInfo.InvariantInfo) + "# and QueueTime > #" + DateTime.Now.AddDays(-15).ToString(DateTimeFormatInfo.InvariantInfo) + "#"
            odsOrders.Tables(0).DefaultView.RowFilter = condition
            odsOrders.Tables(0).DefaultView.RowStateFilter = DataViewRowState.CurrentRows
            ' ToTable copies only the filtered rows, and WriteSchema keeps QueueTime typed as
            ' DateTime for the next read.
            odsOrders.Tables(0).DefaultView.ToTable().WriteXml(sXMLFileName, XmlWriteMode.WriteSchema)
        Catch ex As UnauthorizedAccessException
            Windows.Forms.MessageBox.Show("Application does not have write permission. Please enable write permission to c:/iM360 folder, its sub-folders and files.", _
              "Permission Issue", Windows.Forms.MessageBoxButtons.OK)

        Catch ex As Exception
            ' Other errors are only logged, so the queue and the order file stay updated even when
            ' this file is not.
            CommonClass.CreateErrorLog(ex)
        End Try


    End Sub

    ''' <summary>
    ''' To cancel an order that is already confirmed(so updated in orderindex.xml)
    ''' </summary>
    ''' <param name="OrderNumber"></param>
    ''' <param name="sStatus"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CancelOrder(ByVal OrderNumber As String, ByVal sStatus As String) As Integer
        ' Always returns 1, and the order is neither looked up in nor removed from the queue.
        updateOrderXML(OrderNumber, sStatus)
        UpdateOldOrderXMLStatus(OrderNumber, sStatus)
        Return 1
    End Function

    ''' <summary>
    ''' To change status of order in the oldOrderIndex.xml file
    ''' </summary>
    ''' <param name="OrderNumber"></param>
    ''' <param name="sStatus"></param>
    ''' <remarks></remarks>
    Private Shared Sub UpdateOldOrderXMLStatus(ByVal OrderNumber As String, ByVal sStatus As String)

        Dim sXMLFileName As String = CommonClass.GetStartupPathForDataFiles & "OldOrderIndex.xml"
        Dim odsOldOrders As New DataSet

        If System.IO.File.Exists(sXMLFileName) Then
            odsOldOrders.ReadXml(sXMLFileName)
        End If

        'Set status in the dataset and save xml to file
        If odsOldOrders.Tables.Count > 0 Then
            For Each dr As DataRow In odsOldOrders.Tables(0).Rows
                ' Every row with a matching order number gets the new status, not just the first.
                If dr.Item("OrderNumber") = OrderNumber Then
                    dr.Item("Status") = sStatus
                End If
            Next

            odsOldOrders.Tables(0).AcceptChanges()
            ' This dataset was just loaded and its view has no filter, so ToTable writes all rows
            ' back.
            odsOldOrders.Tables(0).DefaultView.ToTable().WriteXml(sXMLFileName, XmlWriteMode.WriteSchema)
        End If


    End Sub

End Class
