Imports System.Diagnostics
Imports System.Threading

''' <summary>
''' Each received order is archived as a PDF beside its XML; the Old Orders tab opens and prints the
''' selected order's PDF. The viewer and reader stand-ins (stubs/pdfreader, on PATH through test.sh)
''' write what they were asked into the stand-in server's log.
''' </summary>
Public Class PdfArchiveTests

    <Fact>
    Public Sub ReceivedOrder_LeavesItsPdfBesideItsXml()
        ' pdf and text are declared outside the Using block so the checks run after the form is
        ' disposed.
        Dim pdf, text As String
        Using form = MainWindowTests.FirstRun()
            Dim number As String = OrderTests.ReceiveOrder(form, 511)
            pdf = Archived(number)
            ' The text stays "" while the PDF is missing, and the read is retried until it
            ' contains the order number.
            text = WaitFor(Function() If(File.Exists(pdf), PdfText(pdf), ""), number)
        End Using
        Assert.Contains("Online Order #ETB_511", text)
        Assert.Contains("Sodas", text)
        Assert.Contains("Soda Choice: Sprite", text)
        Assert.Contains("California Roll (Regular)", text)
        ' Changing the extension gives the order's XML path, in the same folder as the PDF.
        Assert.True(File.Exists(Path.ChangeExtension(pdf, ".xml")))
    End Sub

    <Fact>
    Public Sub ViewSelectedOrder_OpensThatOrdersPdf()
        Dim logged As Integer = StandIn.Log().Length
        Using form = OldOrders("PDV_201", "PDV_202")
            ' Only the last row, PDV_202, is selected, so only that PDF should be opened.
            Handle(form, "btnShowOrder_Click")
        End Using

        ' This waits up to 30 seconds for the new log entries to name PDV_202.pdf.
        Dim log As String = WaitFor(Function() StandIn.Log().Substring(logged), "PDV_202.pdf")
        Assert.Contains("Open" & vbTab & "File=" & Archived("PDV_202") & vbTab & "Result=Opened", log)
        Assert.DoesNotContain("PDV_201.pdf", log)
    End Sub

    <Fact>
    Public Sub PrintSelectedOrder_HandsThatOrdersPdfToThePrinter()
        ' "PDF" is the printer name expected in the Printer= field of the logged print request.
        Config.DefaultPrinter = "PDF"
        Dim logged As Integer = StandIn.Log().Length
        Using form = OldOrders("PDP_301", "PDP_302")
            Handle(form, "btnPrintOrder_Click")
        End Using

        Dim log As String = StandIn.Log().Substring(logged)
        ' The reader logs the file it printed, the printer it used and the request id that
        ' printing returned.
        Assert.Contains("AcroRd32" & vbTab & "File=" & Archived("PDP_302") & vbTab & "Printer=PDF" & vbTab & "Result=request id is PDF-", log)
        Assert.DoesNotContain("PDP_301.pdf", log)
    End Sub

    ''' <summary>The main window, not shown, with the given orders archived and listed on the Old Orders tab and the last one selected.</summary>
    Private Shared Function OldOrders(ByVal ParamArray orderNumbers() As String) As frmConfirmOrders
        StandIn.FreshConfig()
        ' The grid is bound to a table with OrderNumber, Status and a DateTime QueueTime column.
        Dim orders As New DataTable()
        orders.Columns.Add("OrderNumber")
        orders.Columns.Add("Status")
        orders.Columns.Add("QueueTime", GetType(DateTime))
        For Each orderNumber In orderNumbers
            ' Each number gets a one-heading PDF, saved through SaveFileOnDisk just as a received
            ' order's PDF would be.
            FileIO.SaveFileOnDisk(orderNumber, ".pdf", New XMLtoPDFConvert.ConverterService().GeneratePDF("<h3>Online Order #" & orderNumber & "</h3>"))
            orders.Rows.Add(orderNumber, "Confirmed", Now)
        Next
        Dim form As New frmConfirmOrders()
        Dim grid = Ctl(Of DataGridView)(form, "grdOldOrders")
        grid.DataSource = orders
        grid.ClearSelection()
        ' ClearSelection comes first, so the last number given is the only row selected.
        grid.Rows(grid.RowCount - 1).Selected = True
        Return form
    End Function

    Private Shared Function Archived(ByVal orderNumber As String) As String
        ' Order files go in a subfolder named after the number's first three characters. For
        ' example "PDV_202" is stored as PDV/PDV_202.pdf under the order-files path.
        Return CommonTasks.GetPathForOrderFiles() & orderNumber.Substring(0, 3) & Path.DirectorySeparatorChar & orderNumber & ".pdf"
    End Function

    Private Shared Function WaitFor(ByVal read As Func(Of String), ByVal expected As String) As String
        Dim text As String = ""
        ' There are 60 tries of 500 ms, so about 30 seconds. The last text read is returned even
        ' if it never matched.
        For i As Integer = 1 To 60
            text = read()
            If text.Contains(expected) Then Exit For
            Thread.Sleep(500)
        Next
        Return text
    End Function

    Private Shared Function PdfText(ByVal file As String) As String
        ' The path is quoted so that spaces in it survive, and "-" makes pdftotext write the text
        ' to standard output.
        Using pdftotext = Process.Start(New ProcessStartInfo("pdftotext", """" & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return pdftotext.StandardOutput.ReadToEnd()
        End Using
    End Function
End Class
