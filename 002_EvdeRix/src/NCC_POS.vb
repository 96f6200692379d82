Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Xml
Imports BL
Imports Newtonsoft.Json
Imports WelmeLia
Imports FileIO = EvdeRix.FileIO
Imports System.Text.RegularExpressions

Public Class NCC_POS

    ''' <summary>
    ''' Entry point for sending an order. The order XML is fetched already built from the POSCatcher
    ''' service rather than assembled locally. It is sent over TCP only when the XML is non-empty
    ''' and a server IP is configured. Any exception is logged and swallowed, so the caller gets no
    ''' signal that sending failed.
    ''' </summary>
    Public Sub SendOrder(ByVal dsOrder As DataSet)
        Dim strXML As String = ""
        ' This read is outside the Try, so a DataSet with no tables or no rows throws straight to
        ' the caller instead of being logged.
        Dim strOrderId As String = dsOrder.Tables(0).Rows(0)("OrderId")
        Try
            ' Both the request and the POS response are written to the error log.
            strXML = GetPOSOrder_XML(strOrderId)
            If strXML.Length > 0 And Config.ServerIP.Length > 0 Then
                CommonClass.UpdateErrorLog("Request : " & strXML)
                SendPOSMessage(strXML)
            End If
        Catch ex As Exception
            CommonClass.CreateErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a SUBMIT_ORDER request as raw text. The order fields become the header, and each
    ''' item, modifier, comment, charge, delivery detail, discount and tender becomes a LINE_ITEM. A
    ''' single running counter, iItemId, numbers the lines; its final value also becomes ITEM_COUNT.
    ''' The result is saved to disk under the order number and returned.
    ''' </summary>
    Private Function CreateXML(ByVal dsOrder As DataSet) As String
        Dim MenuItemId As String = "-1"
        Dim sComments As String = ""
        Dim sLeftComments As String = ""
        Dim dtOrder As DataTable = dsOrder.Tables("Order")
        Dim dtOrderItem As DataTable = dsOrder.Tables("OrderItem")
        ' The add-on tables are optional. When absent, they stay as empty tables so the Rows.Count
        ' checks below skip add-on handling instead of failing.
        Dim dtOrderItemAddOn As New DataTable
        Dim dtAddOnOption As New DataTable
        If dsOrder.Tables.Contains("OrderItemAddOn") Then dtOrderItemAddOn = dsOrder.Tables("OrderItemAddOn")
        If dsOrder.Tables.Contains("MenuAddOnOption") Then dtAddOnOption = dsOrder.Tables("MenuAddOnOption")
        Dim dtMenuItem As DataTable = dsOrder.Tables("NCCMenu")
        Dim sbXML As New StringBuilder()
        Dim sbModifier As New StringBuilder()
        Dim iOrderItemAddOnCount As Integer = 0
        Dim iAddOnOptionCount As Integer = 0
        Dim iItemId As Integer = 0
        sbXML.AppendLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
        sbXML.AppendLine("<REQUEST>")
        sbXML.AppendLine("<COMMAND>SUBMIT_ORDER</COMMAND>")
        ' Each order row writes its own header tags. A DataSet with several Order rows would
        ' therefore repeat LOGIN_CODE, ORDER_TYPE and the other header fields.
        For Each dr As DataRow In dtOrder.Rows
            sbXML.AppendLine("<LOGIN_CODE>" & Config.EmployeeId & "</LOGIN_CODE>")
            ' Any RestService value other than "Pickup" is sent as a delivery order type.
            If dr("RestService") = "Pickup" Then
                sbXML.AppendLine("<ORDER_TYPE>" & Config.PickupPLU & "</ORDER_TYPE>")
            Else
                sbXML.AppendLine("<ORDER_TYPE>" & Config.DeliveryPLU & "</ORDER_TYPE>")
            End If
            sbXML.AppendLine("<GUESTS>1</GUESTS>")
            sbXML.AppendLine("<GUEST_INFO>" + dr("FName") + " " + dr("LName") + "</GUEST_INFO>")
            ' FormatNumber rounds to two decimals and, by default, adds digit grouping in the
            ' current culture, e.g. 1234.5 becomes "1,234.50".
            sbXML.AppendLine("<CASH_TIP>" + FormatNumber(CDbl(dr("TipAmt")), 2) + "</CASH_TIP>")
            sbXML.AppendLine("<TRANS_AMT>" + FormatNumber(CDbl(dr("TotalAmt")), 2) + "</TRANS_AMT>")
            ' ServiceDelay is negated so that adding it moves the requested time earlier.
            Dim delayMinutes As Integer = -1 * Convert.ToInt16(dr("ServiceDelay"))
            ' When OrderTimeSelection is "0", the creation date and time are sent. Otherwise the
            ' customer due time is sent, pulled back by the delay: a due time of 18:30 with
            ' ServiceDelay 20 gives 18:10.
            If (dr("OrderTimeSelection") = "0") Then
                sbXML.AppendLine("<REQUESTED_TIMESTAMP>" + Convert.ToDateTime((dr("CreatedOnDateforRest") + " " + dr("CreatedOnTimeforRest"))).ToString("yyyy-MM-dd HH:mm") + "</REQUESTED_TIMESTAMP>")
            Else
                Dim ScheduledDateTime As DateTime = Convert.ToDateTime(dr("DueOnDateforCust") + " " + dr("DueOnTimeforCust"))
                ScheduledDateTime = ScheduledDateTime.AddMinutes(delayMinutes)
                sbXML.AppendLine("<REQUESTED_TIMESTAMP>" + ScheduledDateTime.ToString("yyyy-MM-dd HH:mm") + "</REQUESTED_TIMESTAMP>")
            End If
        Next
        ' The total line count is only known after every line is written, so a placeholder is
        ' inserted here and replaced at the end.
        sbXML.AppendLine("<ITEM_COUNT>##lineitemcount##</ITEM_COUNT>")
        sbXML.AppendLine("<ITEMS>")
        ' For each order item, the lines appear in this order: the item, an optional portion line,
        ' its add-on modifiers, chunked special instructions, and a chunked group name.
        For Each drItem As DataRow In dtOrderItem.Rows
            iItemId = iItemId + 1
            sbModifier.Clear()
            Dim drMenuItem() As DataRow
            Dim drOrderItemAddOn() As DataRow
            ' Only the add-on rows belonging to this OrderItemId are selected.
            If dtOrderItemAddOn.Rows.Count > 0 Then
                drOrderItemAddOn = dtOrderItemAddOn.Select("OrderItemId = " + drItem("OrderItemId"))
            End If
            sbXML.AppendLine("<LINE_ITEM>")
            sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
            ' The OrderItemId is the fallback ITEM_ID. It is replaced by NCC_ItemId only when the
            ' NCCMenu table has a row for this MenuItemId.
            MenuItemId = drItem("OrderItemId")
            If dtMenuItem.Rows.Count > 0 Then
                drMenuItem = dtMenuItem.Select("MenuItemId = " + drItem("MenuItemId"))
                If drMenuItem.Length > 0 Then
                    MenuItemId = drMenuItem(0)("NCC_ItemId").ToString
                End If
            End If
            sbXML.AppendLine("<ITEM_ID>" & MenuItemId & "</ITEM_ID>")
            ' The menu item name has "&" escaped so the XML stays well-formed. Most other
            ' free-text fields below are inserted without escaping.
            sbXML.AppendLine("<ITEM_DESC>" & drItem("MenuItemName").ToString.Replace("&", "&amp;") & "</ITEM_DESC>")
            sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
            sbXML.AppendLine("<MODIFIER_LEVEL>0</MODIFIER_LEVEL>")
            sbXML.AppendLine("<SEAT>1</SEAT>")
            sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
            sbXML.AppendLine("<QTY>" + drItem("OrderQty") + "</QTY>")
            sbXML.AppendLine("<PRICE>" & FormatNumber(CDbl(drItem("UnitPrice")), 2) & "</PRICE>")
            sbXML.AppendLine("</LINE_ITEM>")
            ' A non-blank portion is sent as a separate level-1 modifier line with the AddOn PLU
            ' and a zero price.
            If dtOrderItem.Columns.Contains("PortionName") Then
                If Not drItem("PortionName").ToString.Trim.Length = 0 Then
                    iItemId = iItemId + 1
                    sbXML.AppendLine("<LINE_ITEM>")
                    sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                    sbXML.AppendLine("<ITEM_ID>" & Config.AddOnPLU & "</ITEM_ID>")
                    sbXML.AppendLine("<ITEM_DESC>" + drItem("PortionName") + "</ITEM_DESC>")
                    sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                    sbXML.AppendLine("<MODIFIER_LEVEL>1</MODIFIER_LEVEL>")
                    sbXML.AppendLine("<SEAT>1</SEAT>")
                    sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                    sbXML.AppendLine("<QTY>1</QTY>")
                    sbXML.AppendLine("<PRICE>0</PRICE>")
                    sbXML.AppendLine("</LINE_ITEM>")
                End If
            End If
            ' The counters are reset per item, because they index the selected arrays for this
            ' item only.
            iAddOnOptionCount = 0
            iOrderItemAddOnCount = 0
            Dim sFullHalf As String = ""
            If Not drOrderItemAddOn Is Nothing Then
                If (drOrderItemAddOn.Length > 0) Then
                    iAddOnOptionCount = 0
                    Dim drAddOnOption() As DataRow
                    ' The outer loop walks this item's chosen add-ons. For each one, the inner
                    ' loop walks the matching option rows, and every option row produces one
                    ' modifier line.
                    While iOrderItemAddOnCount < drOrderItemAddOn.Length
                        iAddOnOptionCount = 0
                        ' Option rows are matched on both the add-on id and the order item, so the
                        ' same add-on on another item is not picked up.
                        drAddOnOption = dtAddOnOption.Select("MenuItemAddOnId = " + drOrderItemAddOn(iOrderItemAddOnCount)("MenuItemAddOnId") + " and OrderItemId=" + drItem("OrderItemId"))
                        While iAddOnOptionCount < drAddOnOption.Length
                            sFullHalf = ""
                            iItemId = iItemId + 1
                            sbModifier.AppendLine("<LINE_ITEM>")
                            sbModifier.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                            sbModifier.AppendLine("<ITEM_ID>" + Config.AddOnPLU + "</ITEM_ID>")
                            ' Label1 becomes a short suffix: "full" gives " (F)", "right half"
                            ' gives " (RH)" and "left half" gives " (LH)". The comparison is
                            ' case-insensitive; other values add nothing.
                            If dtAddOnOption.Columns.Contains("Label1") Then
                                If Not drAddOnOption(iAddOnOptionCount)("Label1").ToString.Trim.Length = 0 Then
                                    If drAddOnOption(iAddOnOptionCount)("Label1").ToString.ToLower = "full" Then
                                        sFullHalf = " (F)"
                                    ElseIf drAddOnOption(iAddOnOptionCount)("Label1").ToString.ToLower = "right half" Then
                                        sFullHalf = " (RH)"
                                    ElseIf drAddOnOption(iAddOnOptionCount)("Label1").ToString.ToLower = "left half" Then
                                        sFullHalf = " (LH)"
                                    End If
                                End If
                            End If
                            If dtAddOnOption.Columns.Contains("Label2") Then
                                If Not drAddOnOption(iAddOnOptionCount)("Label2").ToString.Trim.Length = 0 Then
                                    ' Label2 is appended directly after the Label1 suffix, or
                                    ' after a single space if there was none. For example, "Left
                                    ' Half" with "Extra" yields " (LH)Extra".
                                    If sFullHalf.Length = 0 Then
                                        sFullHalf = " "
                                    End If
                                    sFullHalf = sFullHalf + drAddOnOption(iAddOnOptionCount)("Label2").ToString
                                End If
                            End If
                            sbModifier.AppendLine("<ITEM_DESC>" + drAddOnOption(iAddOnOptionCount)("AddOnOptionName").ToString.Replace("&", "&amp;") + sFullHalf + "</ITEM_DESC>")
                            sbModifier.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                            sbModifier.AppendLine("<MODIFIER_LEVEL>1</MODIFIER_LEVEL>")
                            sbModifier.AppendLine("<SEAT>1</SEAT>")
                            sbModifier.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                            sbModifier.AppendLine("<QTY>" + drItem("OrderQty") + "</QTY>")
                            ' The option price is multiplied by the item quantity: 1.50 with
                            ' OrderQty 3 is sent as 4.50. Zero or negative amounts are sent as 0.
                            If CDbl(drAddOnOption(iAddOnOptionCount)("AddOnOptionAmt")) > 0 Then
                                sbModifier.AppendLine("<PRICE>" & FormatNumber((CDbl(drAddOnOption(iAddOnOptionCount)("AddOnOptionAmt")) * Convert.ToInt32(drItem("OrderQty"))), 2) & "</PRICE>")
                            Else
                                sbModifier.AppendLine("<PRICE>0</PRICE>")
                            End If
                            sbModifier.AppendLine("</LINE_ITEM>")
                            iAddOnOptionCount = iAddOnOptionCount + 1
                        End While
                        iOrderItemAddOnCount = iOrderItemAddOnCount + 1
                    End While
                    ' The modifier lines are buffered separately and added after the item and
                    ' portion lines. The buffer is cleared at the top of each item.
                    sbXML.AppendLine(sbModifier.ToString)
                End If
            End If
            ' Long text is split into chunks, and each chunk becomes its own comment line. The
            ' same chunking loop is repeated below for group names, addresses, delivery
            ' instructions and order-level instructions.
            If dtOrderItem.Columns.Contains("SpecialInstructions") Then
                If Not drItem("SpecialInstructions").ToString.Trim.Length = 0 Then

                    sComments = CStr(drItem("SpecialInstructions"))
                    sLeftComments = ""
                    ' Text longer than 18 characters is cut at the last space at or before
                    ' position 16. The cut piece is then removed from the remainder. For example,
                    ' "Please cut into eight slices" gives the chunks "Please cut into" and "eight
                    ' slices".
                    While sComments.Length > 0
                        sComments = sComments.Trim
                        If sComments.Length > 18 Then
                            sLeftComments = TruncateAtWord(sComments, 16)
                            ' Replace removes every occurrence of the chunk from the remaining
                            ' text, not just the leading one.
                            sComments = sComments.Replace(sLeftComments, "")
                        Else
                            sLeftComments = sComments
                            sComments = ""
                        End If
                        iItemId = iItemId + 1
                        sbXML.AppendLine("<LINE_ITEM>")
                        sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                        sbXML.AppendLine("<ITEM_ID>" & Config.CommentPLU & "</ITEM_ID>")
                        sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                        sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                        sbXML.AppendLine("<ITEM_DESC>" & sLeftComments & "</ITEM_DESC>")
                        sbXML.AppendLine("<MODIFIER_LEVEL>1</MODIFIER_LEVEL>")
                        sbXML.AppendLine("<QTY>1</QTY>")
                        sbXML.AppendLine("<AMOUNT>0</AMOUNT>")
                        sbXML.AppendLine("</LINE_ITEM>")
                    End While
                End If
            End If
            ' The group name first gets a fixed "Group Name" header line at level 1. The name
            ' itself is then split into chunked lines at level 2.
            If dtOrderItem.Columns.Contains("NameOfThePerson") Then
                If Not drItem("NameOfThePerson").ToString.Trim.Length = 0 Then

                    sComments = CStr(drItem("NameOfThePerson"))
                    sLeftComments = ""
                    iItemId = iItemId + 1
                    sbXML.AppendLine("<LINE_ITEM>")
                    sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                    sbXML.AppendLine("<ITEM_ID>" & Config.GroupPLU & "</ITEM_ID>")
                    sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                    sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                    sbXML.AppendLine("<ITEM_DESC>Group Name</ITEM_DESC>")
                    sbXML.AppendLine("<MODIFIER_LEVEL>1</MODIFIER_LEVEL>")
                    sbXML.AppendLine("<QTY>1</QTY>")
                    sbXML.AppendLine("<AMOUNT>0</AMOUNT>")
                    sbXML.AppendLine("</LINE_ITEM>")

                    While sComments.Length > 0
                        sComments = sComments.Trim
                        If sComments.Length > 18 Then
                            sLeftComments = TruncateAtWord(sComments, 16)
                            sComments = sComments.Replace(sLeftComments, "")
                        Else
                            sLeftComments = sComments
                            sComments = ""
                        End If
                        iItemId = iItemId + 1
                        sbXML.AppendLine("<LINE_ITEM>")
                        sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                        sbXML.AppendLine("<ITEM_ID>" & Config.GroupPLU & "</ITEM_ID>")
                        sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                        sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                        sbXML.AppendLine("<ITEM_DESC>" & sLeftComments & "</ITEM_DESC>")
                        sbXML.AppendLine("<MODIFIER_LEVEL>2</MODIFIER_LEVEL>")
                        sbXML.AppendLine("<QTY>1</QTY>")
                        sbXML.AppendLine("<AMOUNT>0</AMOUNT>")
                        sbXML.AppendLine("</LINE_ITEM>")
                    End While
                End If
            End If
        Next
        Dim sPaymentType As String = ""
        For Each dr As DataRow In dtOrder.Rows
            sPaymentType = CStr(dr("PaymentType"))
            If sPaymentType = "$$" Then
                sPaymentType = "Cash"
            End If
            If sPaymentType = "CC" Then
                sPaymentType = "Credit Card"
            End If
            ' A positive service fee becomes a charge line carrying the fee as its AMOUNT.
            If Convert.ToDecimal((dr("RestSrvcFee"))) > 0 Then
                iItemId = iItemId + 1
                sbXML.AppendLine("<LINE_ITEM>")
                sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                sbXML.AppendLine("<ITEM_ID>" & Config.ChargePLU & "</ITEM_ID>")
                sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                sbXML.AppendLine("<ITEM_DESC>Service Charge</ITEM_DESC>")
                sbXML.AppendLine("<QTY>1</QTY>")
                sbXML.AppendLine("<AMOUNT>" + FormatNumber(CDbl(dr("RestSrvcFee")), 2) + "</AMOUNT>")
                sbXML.AppendLine("</LINE_ITEM>")
            End If
            ' Delivery orders add a block of address lines. It runs: a dashed separator, the
            ' chunked street and city, another separator, the chunked delivery instructions, and
            ' then the phone lines.
            If Not dr("RestService") = "Pickup" Then
                sComments = CStr(dr("DelveryAddr1"))
                sLeftComments = ""
                ' The city is appended only when it is non-blank, so the address never ends with a
                ' stray space.
                If dr("DeliveryCity").ToString.Trim.Length() > 0 Then
                    sComments = sComments + " " + dr("DeliveryCity")
                End If
                iItemId = iItemId + 1
                sbXML.AppendLine("<LINE_ITEM>")
                sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                sbXML.AppendLine("<ITEM_ID>" & Config.AddressPLU & "</ITEM_ID>")
                sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                sbXML.AppendLine("<MODIFIER_LEVEL>1</MODIFIER_LEVEL>")
                sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                sbXML.AppendLine("<ITEM_DESC>-----------------</ITEM_DESC>")
                sbXML.AppendLine("<QTY>1</QTY>")
                sbXML.AppendLine("<AMOUNT>0</AMOUNT>")
                sbXML.AppendLine("</LINE_ITEM>")
                While sComments.Length > 0
                    sComments = sComments.Trim
                    If sComments.Length > 18 Then
                        sLeftComments = TruncateAtWord(sComments, 16)
                        sComments = sComments.Replace(sLeftComments, "")
                    Else
                        sLeftComments = sComments
                        sComments = ""
                    End If
                    iItemId = iItemId + 1
                    sbXML.AppendLine("<LINE_ITEM>")
                    sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                    sbXML.AppendLine("<ITEM_ID>" & Config.AddressPLU & "</ITEM_ID>")
                    sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                    sbXML.AppendLine("<MODIFIER_LEVEL>1</MODIFIER_LEVEL>")
                    sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                    sbXML.AppendLine("<ITEM_DESC>" & sLeftComments & "</ITEM_DESC>")
                    sbXML.AppendLine("<QTY>1</QTY>")
                    sbXML.AppendLine("<AMOUNT>0</AMOUNT>")
                    sbXML.AppendLine("</LINE_ITEM>")
                End While

                iItemId = iItemId + 1
                sbXML.AppendLine("<LINE_ITEM>")
                sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                sbXML.AppendLine("<ITEM_ID>" & Config.AddressPLU & "</ITEM_ID>")
                sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                sbXML.AppendLine("<MODIFIER_LEVEL>1</MODIFIER_LEVEL>")
                sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                sbXML.AppendLine("<ITEM_DESC>-----------------</ITEM_DESC>")
                sbXML.AppendLine("<QTY>1</QTY>")
                sbXML.AppendLine("<AMOUNT>0</AMOUNT>")
                sbXML.AppendLine("</LINE_ITEM>")


                ' Blank delivery instructions leave the loop with zero passes, so only the
                ' separators are emitted.
                sComments = CStr(dr("DeliveryInstructions"))
                sLeftComments = ""
                While sComments.Length > 0
                    sComments = sComments.Trim
                    If sComments.Length > 18 Then
                        sLeftComments = TruncateAtWord(sComments, 16)
                        sComments = sComments.Replace(sLeftComments, "")
                    Else
                        sLeftComments = sComments
                        sComments = ""
                    End If
                    iItemId = iItemId + 1
                    sbXML.AppendLine("<LINE_ITEM>")
                    sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                    sbXML.AppendLine("<ITEM_ID>" & Config.AddressPLU & "</ITEM_ID>")
                    sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                    sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                    sbXML.AppendLine("<ITEM_DESC>" & sLeftComments & "</ITEM_DESC>")
                    sbXML.AppendLine("<MODIFIER_LEVEL>1</MODIFIER_LEVEL>")
                    sbXML.AppendLine("<QTY>1</QTY>")
                    sbXML.AppendLine("<AMOUNT>0</AMOUNT>")
                    sbXML.AppendLine("</LINE_ITEM>")
                End While
                ' A non-blank phone produces two lines: a "Telephone" label, then the trimmed
                ' number with QTY 2.
                If Not dr("DeliveryTelephone").ToString.Trim.Length = 0 Then
                    iItemId = iItemId + 1
                    sbXML.AppendLine("<LINE_ITEM>")
                    sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                    sbXML.AppendLine("<ITEM_ID>" & Config.PhonePLU & "</ITEM_ID>")
                    sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                    sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                    sbXML.AppendLine("<ITEM_DESC>Telephone</ITEM_DESC>")
                    sbXML.AppendLine("<MODIFIER_LEVEL>1</MODIFIER_LEVEL>")
                    sbXML.AppendLine("<QTY>1</QTY>")
                    sbXML.AppendLine("<AMOUNT>0</AMOUNT>")
                    sbXML.AppendLine("</LINE_ITEM>")

                    iItemId = iItemId + 1
                    sbXML.AppendLine("<LINE_ITEM>")
                    sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                    sbXML.AppendLine("<ITEM_ID>" & Config.PhonePLU & "</ITEM_ID>")
                    sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                    sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                    sbXML.AppendLine("<ITEM_DESC>" + dr("DeliveryTelephone").ToString.Trim + "</ITEM_DESC>")
                    sbXML.AppendLine("<MODIFIER_LEVEL>1</MODIFIER_LEVEL>")
                    sbXML.AppendLine("<QTY>2</QTY>")
                    sbXML.AppendLine("<AMOUNT>0</AMOUNT>")
                    sbXML.AppendLine("</LINE_ITEM>")

                End If
            End If
            ' Order-level special instructions get a dashed separator under the Address PLU. They
            ' are then chunked into comment lines.
            If Not dr("SpecialInstructions").ToString.Trim.Length = 0 Then
                sComments = CStr(dr("SpecialInstructions"))
                sLeftComments = ""
                iItemId = iItemId + 1
                sbXML.AppendLine("<LINE_ITEM>")
                sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                sbXML.AppendLine("<ITEM_ID>" & Config.AddressPLU & "</ITEM_ID>")
                sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                sbXML.AppendLine("<MODIFIER_LEVEL>1</MODIFIER_LEVEL>")
                sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                sbXML.AppendLine("<ITEM_DESC>-----------------</ITEM_DESC>")
                sbXML.AppendLine("<QTY>1</QTY>")
                sbXML.AppendLine("<AMOUNT>0</AMOUNT>")
                sbXML.AppendLine("</LINE_ITEM>")
                While sComments.Length > 0
                    sComments = sComments.Trim
                    If sComments.Length > 18 Then
                        sLeftComments = TruncateAtWord(sComments, 16)
                        sComments = sComments.Replace(sLeftComments, "")
                    Else
                        sLeftComments = sComments
                        sComments = ""
                    End If
                    iItemId = iItemId + 1
                    sbXML.AppendLine("<LINE_ITEM>")
                    sbXML.AppendLine("<ITEM_TYPE>PLU</ITEM_TYPE>")
                    sbXML.AppendLine("<ITEM_ID>" & Config.CommentPLU & "</ITEM_ID>")
                    sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                    sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                    sbXML.AppendLine("<ITEM_DESC>" & sLeftComments & "</ITEM_DESC>")
                    sbXML.AppendLine("<MODIFIER_LEVEL>1</MODIFIER_LEVEL>")
                    sbXML.AppendLine("<QTY>1</QTY>")
                    sbXML.AppendLine("<AMOUNT>0</AMOUNT>")
                    sbXML.AppendLine("</LINE_ITEM>")
                End While
            End If
            ' A DiscountAmt that cannot be converted is ignored silently and no discount line is
            ' written. The discount line does not advance iItemId, so it shares the previous
            ' line's index and is not counted in ITEM_COUNT.
            Try
                If Convert.ToDecimal(dr("DiscountAmt")) > 0 Then
                    sbXML.AppendLine("<LINE_ITEM>")
                    sbXML.AppendLine("<ITEM_TYPE>SUBTOTAL_DISCOUNT</ITEM_TYPE>")
                    sbXML.AppendLine("<ITEM_ID>1</ITEM_ID>")
                    sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                    sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                    sbXML.AppendLine("<AMOUNT>" & FormatNumber(CDbl(dr("DiscountAmt")), 2) & "</AMOUNT>")
                    sbXML.AppendLine("</LINE_ITEM>")
                End If
            Catch ex As Exception

            End Try
            ' And binds tighter than Or here. A tender line is therefore written for every order
            ' outside location 12930, but at that location only for CC payments.
            If dr("PaymentType") = "CC" And Config.ClientLocationId = "12930" Or Config.ClientLocationId <> "12930" Then
                iItemId = iItemId + 1
                sbXML.AppendLine("<LINE_ITEM>")
                sbXML.AppendLine("<ITEM_TYPE>TENDER</ITEM_TYPE>")
                sbXML.AppendLine("<ITEM_INDEX>" & iItemId.ToString & "</ITEM_INDEX>")
                sbXML.AppendLine("<NEW_ITEM>YES</NEW_ITEM>")
                ' CC payments use the CC PLU. Every other payment type is tendered as Cash for the
                ' order total.
                If dr("PaymentType") = "CC" Then
                    sbXML.AppendLine("<ITEM_ID>" & Config.CCPLU & "</ITEM_ID>")
                    sbXML.AppendLine("<ITEM_DESC>CC</ITEM_DESC>")
                Else
                    sbXML.AppendLine("<ITEM_ID>" & Config.CashPLU & "</ITEM_ID>")
                    sbXML.AppendLine("<ITEM_DESC>Cash</ITEM_DESC>")
                End If
                sbXML.AppendLine("<AMOUNT>" + FormatNumber(CDbl(dr("TotalAmt")), 2) + "</AMOUNT>")
                sbXML.AppendLine("</LINE_ITEM>")
            End If
        Next
        sbXML.AppendLine("</ITEMS>")
        sbXML.AppendLine("</REQUEST>")
        ' ITEM_COUNT receives the last index used. This equals the number of lines that advanced
        ' the counter.
        sbXML.Replace("##lineitemcount##", iItemId.ToString)
        ' A copy of the request is saved under the order number with a .txt extension, encoded as
        ' UTF-16.
        FileIO.SaveFileOnDisk(dtOrder.Rows(0)("OrderNumber"), ".txt", System.Text.Encoding.Unicode.GetBytes(sbXML.ToString))
        Return sbXML.ToString()
    End Function

    ''' <summary>
    ''' Asks the POSCatcher service for the order details. The JSON request is encrypted, posted to
    ''' the configured URL, and the XML reply is parsed into a DataSet.
    ''' </summary>
    Private Function GetPOSOrderDetails(ByVal OrderId As String) As DataSet
        ' This setting is process-wide, so every later ServicePointManager-based connection also
        ' uses TLS 1.2.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim dsPOSOrder As New DataSet
        Dim strRequest As String = ""
        Dim retXML As String = ""
        Dim strUrl As String
        Dim objPOSCatcherReq As New POSCatcherRequest
        objPOSCatcherReq.AdminTokenId = Config.AdminTokenId
        objPOSCatcherReq.OrderId = OrderId
        objPOSCatcherReq.CommandName = "GetOrderDetails"
        objPOSCatcherReq.POSType = "NCC"
        strRequest = JsonConvert.SerializeObject(objPOSCatcherReq)
        strUrl = Config.POSCatchURL.ToString
        strRequest = talsaTiaCrypt.Encrypt(strRequest)
        retXML = Transform.PostXML(strUrl, strRequest, "application/json")
        Dim xmlReader As New XmlTextReader(New StringReader(retXML))
        ' With no resolver, external resources referenced by the reply, such as a DTD, are not
        ' fetched while reading.
        xmlReader.XmlResolver = Nothing
        dsPOSOrder.ReadXml(xmlReader)
        Return dsPOSOrder
    End Function

    ''' <summary>
    ''' Asks POSCatcher for the order XML already built for this POS. It uses the same encrypted
    ''' JSON request as GetPOSOrderDetails, but with a different command and without POSType.
    ''' </summary>
    Private Function GetPOSOrder_XML(ByVal OrderId As String) As String
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim strRequest As String = ""
        Dim retString As String = ""
        Dim strUrl As String
        Dim objPOSCatcherReq As New POSCatcherRequest
        objPOSCatcherReq.AdminTokenId = Config.AdminTokenId
        objPOSCatcherReq.OrderId = OrderId
        objPOSCatcherReq.CommandName = "GetNCCOrderXML"
        strRequest = JsonConvert.SerializeObject(objPOSCatcherReq)
        strRequest = talsaTiaCrypt.Encrypt(strRequest)
        CommonClass.UpdateErrorLog("POSCatcher ----" & objPOSCatcherReq.CommandName & " " & OrderId)
        strUrl = Config.POSCatchURL.ToString
        retString = Transform.PostXML(strUrl, strRequest, "application/json")
        ' The returned XML contains an employee placeholder, which is filled in locally from
        ' Config.EmployeeId.
        retString = retString.Replace("#$#EMPID#$#", Config.EmployeeId) ' replace the employee id.
        Return retString
    End Function

    ''' <summary>
    ''' Sends the XML over a fresh TCP connection to the configured server and port. It does one
    ''' read for the reply and logs what was received. Connection or I/O errors are logged, and then
    ''' the method returns without logging a response.
    ''' </summary>
    Private Sub SendPOSMessage(ByVal strMsg As String)
        Dim retString As String = ""
        Try
            Dim serverIP As String = Config.ServerIP
            Dim port As String = Config.Port
            Using client As New TcpClient
                client.Connect(serverIP, port)
                Dim networkStream As NetworkStream = client.GetStream()
                If networkStream.CanWrite And networkStream.CanRead Then
                    ' ASCII encoding turns any non-ASCII character in the order, such as an
                    ' accented name, into "?".
                    Dim bytesToSend As Byte() = ASCIIEncoding.ASCII.GetBytes(strMsg)
                    ' Send the message 
                    networkStream.Write(bytesToSend, 0, bytesToSend.Length)
                    ' Reads NetworkStream into a byte buffer.
                    Dim bytes(client.ReceiveBufferSize) As Byte
                    ' Read can return anything from 0 to numBytesToRead.
                    ' This method blocks until at least one byte is read.
                    networkStream.Read(bytes, 0, CInt(client.ReceiveBufferSize))
                    ' The buffer holds ReceiveBufferSize + 1 bytes, and only a single Read is
                    ' made. A longer reply is truncated, and the unused bytes decode as NUL
                    ' characters in the logged text.
                    retString = System.Text.Encoding.ASCII.GetString(bytes)
                Else
                    ' The read check comes first, so a stream that can neither read nor write is
                    ' reported as unreadable.
                    If Not networkStream.CanRead Then
                        retString = "cannot read data from this stream"
                        client.Close()
                    Else
                        If Not networkStream.CanWrite Then
                            retString = "cannot not write data to this stream"
                            client.Close()
                        End If
                    End If
                End If
            End Using
        Catch ex As Exception
            CommonClass.CreateErrorLog(ex)
            Exit Sub
        End Try
        CommonClass.UpdateErrorLog("Response : " & retString)
    End Sub

    ''' <summary>
    ''' Returns the input trimmed to at most length characters, cut at the last space found
    ''' searching back from index length. If there is no space, or only one at index 0, it cuts at
    ''' exactly length characters. Inputs shorter than length, and Nothing, are returned unchanged.
    ''' </summary>
    Public Function TruncateAtWord(ByVal input As String, ByVal length As Integer) As String
        If input Is Nothing OrElse input.Length < length Then
            Return input
        End If
        Dim iNextSpace As Integer = input.LastIndexOf(" ", length, StringComparison.Ordinal)
        ' For "Please cut into eight slices" with length 16, the last space at or before index 16
        ' is at 15, so the result is "Please cut into".
        Return input.Substring(0, If(iNextSpace > 0, iNextSpace, length)).Trim()
    End Function

End Class
