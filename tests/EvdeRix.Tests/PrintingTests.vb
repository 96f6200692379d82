Imports System.Diagnostics

''' <summary>Printing on the CUPS PDF printers (stubs/cups): what lands in the output folder is read back with pdftotext.</summary>
Public Class PrintingTests
    ''' <summary>
    ''' This is the cups-pdf output folder where each printed PDF is written.
    ''' </summary>
    Private Const Out As String = "/var/spool/cups-pdf/out/"

    Private Shared Function Run(ByVal program As String, ByVal arguments As String) As String
        Using p = Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' Standard output is read to the end before WaitForExit, so a full pipe cannot block
            ' the child process.
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>Keeps the forms running until a PDF printed since the given time holds every text; gives its text, or "".</summary>
    Private Shared Function Printed(ByVal since As DateTime, ByVal ParamArray texts As String()) As String
        ' The search gives up after 120 seconds and returns "".
        Dim limit = Now.AddSeconds(120)
        Do
            ' DoEvents lets the form's timers and print callbacks run, because this loop runs on
            ' the UI thread.
            Application.DoEvents()
            ' Only PDFs written at or after since are considered, so output from earlier tests is
            ' skipped.
            For Each pdf In New DirectoryInfo(Out).GetFiles("*.pdf").Where(Function(f) f.LastWriteTime >= since)
                ' -layout keeps the page layout. pdftotext separates pages with form feeds, which
                ' callers split on.
                Dim text = Run("pdftotext", "-layout """ & pdf.FullName & """ -")
                ' The first PDF that contains every one of the texts wins.
                If texts.All(Function(t) text.Contains(t)) Then Return text
            Next
            Threading.Thread.Sleep(200)
        Loop Until Now > limit
        Return ""
    End Function

    Private Shared Function Within(ByVal parent As Control) As IEnumerable(Of Control)
        ' This is a recursive walk that lists each control followed by all of its descendants,
        ' depth first.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Within(c)))
    End Function

    <Fact>
    Public Sub NewOrder_PrintsTheSlipWithACopyPage()
        Using form = MainWindowTests.FirstRun()
            ' Two copies give a second page, which is marked COPY and repeats the order number.
            Config.NumOfCopies = "2"
            Config.SOUND_ON = "true"
            Dim since = Now
            StandIn.Send("feed?OrderId=601&OrderNumber=PRT_601")
            OrderTests.CheckOrdersUntil(form, "PRT_601")
            Dim text = Printed(since, "PRT_601", "COPY")
            ' Splitting on form feeds gives one entry per page: page 0 is the original and page 1
            ' is the copy.
            Dim pages = text.Split(ControlChars.FormFeed)
            Assert.Contains("PRT_601", pages(0))
            Assert.Contains("COPY", pages(1))
            Assert.Contains("PRT_601", pages(1))
        End Using
    End Sub

    <Fact>
    Public Sub ChangedPrinter_SurvivesARestart()
        Dim listed As New List(Of String)
        ' Answer closes message boxes with OK, while the pick timer handles the printer dialog
        ' itself.
        Using form = MainWindowTests.FirstRun(), dialogs = Answer(DialogResult.OK), pick As New Timer With {.Interval = 100}
            ' A first start takes the default printer.
            Assert.Equal(Printer.GetWindowsDefaultPrinter(), Config.DefaultPrinter)
            AddHandler pick.Tick, Sub()
                                      ' Message boxes are skipped, so only the printer-choice
                                      ' dialog is handled here.
                                      For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso Not f.GetType().Name.Contains("MessageBox")).ToList()
                                          ' The printer list is the ComboBox, anywhere in the
                                          ' dialog, that lists "PDF".
                                          Dim combo = Within(dialog).OfType(Of ComboBox)().First(Function(c) c.Items.Contains("PDF"))
                                          listed.AddRange(combo.Items.Cast(Of String)())
                                          combo.SelectedItem = "PDF2"
                                          ' PDF2 is chosen and the dialog is accepted through its
                                          ' AcceptButton.
                                          dialog.AcceptButton.PerformClick()
                                      Next
                                  End Sub
            pick.Start()
            Handle(form, "btnChangePrinter_Click")
            Assert.Contains(dialogs.Texts, Function(t) t.Contains("Printer Changed."))
        End Using
        Assert.Contains("PDF", listed)
        Assert.Contains("PDF2", listed)
        ' The values are cleared so that ReadConfig must bring back from disk the printer, port
        ' and driver that the change saved.
        Config.DefaultPrinter = Nothing
        Config.DefaultPrinterPort = ""
        CommonTasks.ReadConfig()
        Assert.Equal("PDF2", Config.DefaultPrinter)
        Assert.Equal("cups-pdf:/", Config.DefaultPrinterPort)
        Assert.Contains("CUPS-PDF", Config.DefaultPrinterDriver)
    End Sub

    <Fact>
    Public Sub PausedPrinter_ShowsInTheStatusBar()
        Using form = MainWindowTests.FirstRun()
            Config.DefaultPrinter = "PDF2"
            Try
                ' cupsdisable pauses the queue. The Finally block re-enables it so later tests can
                ' still print.
                Run("cupsdisable", "PDF2")
                ' The timer handler is called directly instead of waiting for the timer.
                Handle(form, "tmrPrinterStatus_Tick")
                WaitFor(Function() EvdeRix.frmConfirmOrders.StatusStack.Contains("Printer Paused..."))
            Finally
                Run("cupsenable", "PDF2")
            End Try
            ' The status tick moves the stacked message onto the status bar.
            Handle(form, "tmrShowStatus_Tick")
            Assert.Equal("Printer Paused...", StatusBarText(form))
        End Using
    End Sub

    <Fact>
    Public Sub InternetWatch_ShowsTheStateAndPrintsLostAndRestored()
        Using form = MainWindowTests.FirstRun(), dialogs = Answer(DialogResult.OK)
            Config.PrintWOConnectivity = "true"
            Config.SOUND_ON = "true"
            Config.BeepWOConnectivity = "true"
            ' The Ticks suffix makes the name unique, so Printed only matches the notices this run
            ' printed.
            Config.RestaurantName = "Printing Tests " & Now.Ticks
            Dim since = Now
            Try
                ' The first tick runs with WINSTUB_OFFLINE set, and the status bar must warn that
                ' there is no connectivity.
                Environment.SetEnvironmentVariable("WINSTUB_OFFLINE", "1")
                Handle(form, "tmrInternetConn_Tick")
                Assert.Equal("No Internet Connectivity! Online Orders will not be received!", StatusBarText(form))
            Finally
                Environment.SetEnvironmentVariable("WINSTUB_OFFLINE", Nothing)
            End Try
            ' With the variable cleared, the next tick shows the waiting message again.
            Handle(form, "tmrInternetConn_Tick")
            Assert.Equal("Waiting for orders...", StatusBarText(form))
            ' Both the lost and the restored notice must be printed, each carrying the restaurant
            ' name.
            Assert.NotEqual("", Printed(since, Config.RestaurantName, "Lost Internet Connection"))
            Assert.NotEqual("", Printed(since, Config.RestaurantName, "Restored Internet Connection"))
            ' The notices must be printed without any message box.
            Assert.Empty(dialogs.Texts)
        End Using
        ' The shared setting is put back for later tests.
        Config.PrintWOConnectivity = "false"
    End Sub

    <Fact>
    Public Sub ReceiptSetup_IsFollowedByTheNextTextReceipt()
        Using form = MainWindowTests.FirstRun(), dialogs = Answer(DialogResult.OK)
            Handle(form, "btnRcptPrnt_Click_1")
            ' Single fails unless the button opened exactly one receipt setup form.
            Dim setup = Application.OpenForms.OfType(Of EvdeRix.frmRcptPrntrSetup)().Single()
            Ctl(Of ComboBox)(setup, "cmbReceiptFormat").Text = "TEXT"
            Ctl(Of TextBox)(setup, "txtLineAboveSubTotal").Text = "~~ PRT 605 ~~"
            Handle(setup, "btnSave_Click")
            ' The in-memory values are overwritten so that ReadConfig has to restore the saved
            ' TEXT format and line.
            Config.ReceiptFormat = "HTML"
            Config.LineAboveSubTotal = ""
            CommonTasks.ReadConfig()

            ' An order of client type 200 (a POS printer), which takes the text receipt.
            Dim root = AppDomain.CurrentDomain.BaseDirectory
            Do Until Directory.Exists(Path.Combine(root, "stubs"))
                root = Path.GetDirectoryName(root.TrimEnd("/"c))
            Loop
            ' The sample order's client code 100 becomes 200, so this order takes the text
            ' receipt.
            Dim order = File.ReadAllText(Path.Combine(root, "stubs/StandInServer/data/SampleOrder.xml")).Replace("<Code>100</Code>", "<Code>200</Code>")
            Dim since = Now
            StandIn.Send("feed?OrderId=605&OrderNumber=PRT_605", order)
            OrderTests.CheckOrdersUntil(form, "PRT_605")
            ' The saved line above the subtotal must appear on the printed receipt.
            Assert.NotEqual("", Printed(since, "PRT_605", "~~ PRT 605 ~~", "California Roll"))
        End Using
        Config.ReceiptFormat = "HTML"
    End Sub

    ''' <summary>A three-table order: no add-on or modifier tables.</summary>
    Private Const PlainOrder As String = "<OrderXMLDS><Order><OrderNumber>PRT_607B</OrderNumber><PreTaxAmt>9.75</PreTaxAmt><TaxAmt>0.80</TaxAmt><TotalAmt>10.55</TotalAmt>" &
        "<PaymentType>$$</PaymentType><PaymentName>Cash</PaymentName><OrderItem><OrderItemId>1</OrderItemId><MenuItemName>Miso Soup</MenuItemName>" &
        "<OrderQty>1</OrderQty><Amt>9.75</Amt></OrderItem></Order><EvdeRixType><Code>200</Code></EvdeRixType></OrderXMLDS>"

    <Fact>
    Public Sub TextReceipt_SameHandlerPrintsEachOrderWhole()
        StandIn.FreshConfig()
        Config.DefaultPrinter = "PDF"
        ' A single handler prints both orders, so the second receipt must not keep anything from
        ' the first.
        Dim handler As New MyPrintHandler()
        Dim since = Now
        ' The first order gets a MenuAddOnOption table, so it no longer matches the three-table
        ' shape of PlainOrder.
        handler.PrintReceipt(False, PlainOrder.Replace("PRT_607B", "PRT_607A").Replace("</OrderItem>", "<MenuAddOnOption><OrderItemId>1</OrderItemId><AddOnOptionName>Tofu</AddOnOptionName></MenuAddOnOption></OrderItem>"), 1)
        Assert.NotEqual("", Printed(since, "PRT_607A", "$10.55"))
        since = Now
        handler.PrintReceipt(False, PlainOrder, 1)
        Assert.NotEqual("", Printed(since, "PRT_607B", "Miso Soup", "Sub Total", "$10.55"))
        ' What the preview window's Print button does: print the document again.
        since = Now
        ' Printing myDocumentToPrint again must produce the second receipt whole a second time.
        Ctl(Of Drawing.Printing.PrintDocument)(handler, "myDocumentToPrint").Print()
        Assert.NotEqual("", Printed(since, "PRT_607B", "Miso Soup", "Sub Total", "$10.55"))
    End Sub

    ''' <summary>Counts a print job's pages on a bitmap, and cancels the job at the twentieth.</summary>
    Private Class PageCounter
        Inherits Drawing.Printing.PrintController
        Public Pages As Integer
        ''' <summary>
        ''' Every page is drawn onto this one 850 by 1100 bitmap, so no printer is used.
        ''' </summary>
        Private ReadOnly page As New Drawing.Bitmap(850, 1100)

        Public Overrides Function OnStartPage(ByVal document As Drawing.Printing.PrintDocument, ByVal e As Drawing.Printing.PrintPageEventArgs) As Drawing.Graphics
            Return Drawing.Graphics.FromImage(page)
        End Function

        Public Overrides Sub OnEndPage(ByVal document As Drawing.Printing.PrintDocument, ByVal e As Drawing.Printing.PrintPageEventArgs)
            ' Each page's Graphics is disposed here, because OnStartPage makes a new one for every
            ' page.
            e.Graphics.Dispose()
            Pages += 1
            ' Setting Cancel at page 20 stops a job that would never end.
            e.Cancel = Pages = 20
        End Sub
    End Class

    <Fact>
    Public Sub TextReceipt_LongInstructionsEndAndAMissingTotalIsReported()
        StandIn.FreshConfig()
        Config.DefaultPrinter = "PDF"
        Dim length = Config.ReceiptLength
        ' A receipt length of "4" forces page breaks. The old value is put back in the Finally
        ' block.
        Config.ReceiptLength = "4"
        Try
            Dim handler As New MyPrintHandler()
            Dim counter As New PageCounter()
            Ctl(Of Drawing.Printing.PrintDocument)(handler, "myDocumentToPrint").PrintController = counter
            ' Sixty copies of a 21-character sentence give 1,260 characters of special
            ' instructions.
            handler.PrintReceipt(False, PlainOrder.Replace("</PaymentName>", "</PaymentName><SpecialInstructions>" & String.Concat(Enumerable.Repeat("Ring the bell twice. ", 60)) & "</SpecialInstructions>"), 1)
            ' From 2 to 19 pages means the receipt ran past one page and then ended before the
            ' counter cancelled it.
            Assert.InRange(counter.Pages, 2, 19)
            ' An order without TotalAmt must make PrintReceipt throw.
            Assert.ThrowsAny(Of Exception)(Sub() handler.PrintReceipt(False, PlainOrder.Replace("<TotalAmt>10.55</TotalAmt>", ""), 1))
        Finally
            Config.ReceiptLength = length
        End Try
    End Sub

    <Fact>
    Public Sub WebPage_PrintsItsText()
        Using form = MainWindowTests.FirstRun()
            Dim since = Now
            Printer.PrintWebPage("<html><body><p>Web page PRT 607</p></body></html>")
            Assert.NotEqual("", Printed(since, "Web page PRT 607"))
        End Using
    End Sub

    <Fact>
    Public Sub SecondHtmlPrintBeforeTheFirstIsDone_GivesTheDefaultPrinterAndPageSetupBack()
        Using form = MainWindowTests.FirstRun()
            ' CreateSubKey opens or creates the page-setup key. margin_top gets a known value so
            ' the check can see it put back.
            Dim setup = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Internet Explorer\PageSetup")
            setup.SetValue("margin_top", "0.750000")
            Config.DefaultPrinter = "PDF"
            ' The system default becomes PDF2 while Config prints to PDF, so the test can tell
            ' whether the default was given back.
            Run("lpadmin", "-d PDF2")
            Try
                Dim since = Now
                Dim first As New Printer, second As New Printer
                first.PrintHtmlString("<html><body>PRT 608</body></html>", "0.10")
                ' The second print starts before the first has finished.
                second.PrintHtmlString("<html><body>PRT 609</body></html>", "0.10")
                Assert.NotEqual("", Printed(since, "PRT 609"))
                WaitFor(Function() Printer.GetWindowsDefaultPrinter() = "PDF2", 5)
                Assert.Equal("PDF2", Printer.GetWindowsDefaultPrinter())
                ' The margin set above must be in place again after both prints.
                Assert.Equal("0.750000", setup.GetValue("margin_top"))
            Finally
                ' The system default printer goes back to PDF for later tests.
                Run("lpadmin", "-d PDF")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub FourCopies_PutThePageSetupBack()
        Using form = MainWindowTests.FirstRun()
            Dim setup = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Internet Explorer\PageSetup")
            setup.SetValue("margin_top", "0.750000")
            Config.NumOfCopies = "4"
            ' The timer is stopped so that the test starts the pending-order worker itself.
            Ctl(Of Timer)(form, "tmrGetPendingOrder").Stop()
            Dim since = Now
            StandIn.Send("feed?OrderId=610&OrderNumber=PRT_610")
            Dim poll = Ctl(Of ComponentModel.BackgroundWorker)(form, "bgwGetPendingOrder")
            ' The test waits for any running pass to finish, because RunWorkerAsync throws while
            ' the worker is busy.
            WaitFor(Function() Not poll.IsBusy)
            poll.RunWorkerAsync()
            ' With four copies, a page marked "Copy-2" must be printed for PRT_610.
            Assert.NotEqual("", Printed(since, "Copy-2", "PRT_610"))
            Assert.True(WaitFor(Function() CStr(setup.GetValue("margin_top")) = "0.750000", 5))
        End Using
    End Sub
End Class
