' Turns an order supplied as XML into a printed or previewed receipt through
' System.Drawing.Printing. PrintReceipt reads the XML into a DataSet and passes it to the
' DataSetToPrint setter. It then applies the page settings once through PageSetupDialog and calls
' PrintPreview or Print, both of which start myDocumentToPrint. That document's BeginPrint and
' PrintPage events run StartReceipt and PrintDataSet. PrintDataSet lays out the whole receipt
' again on every page through PrintAUnit, PrintABoxUnit and PrintBlankUnits, which share the
' LastUnitPrinted, CurrentUnit, FirstUnitOnPage and NeedMorePages counters to skip lines drawn on
' earlier pages and to stop when a page is full.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.IO
Imports System.Data
Imports System.Text

''' <summary>
''' Pagination state lives in instance fields, so one instance runs one print job at a time, and
''' each job resets those fields before its first page.
''' </summary>
Public Class MyPrintHandler

    ''' <summary>
    ''' PrintReceipt replaces this for each order. The DataSetToPrint setter keeps a second
    ''' reference to it in myDataSetToPrint, and printing reads that reference.
    ''' </summary>
    Private ds As New DataSet

    '
    '   Working variables for calculating pagination and where to
    '   print the next byte of the dataset.
    '
    Private myPageNo As Integer = 0
    ''' <summary>
    ''' Print and PrintPreview zero these before each job, while PrintDataSet paginates with the
    ''' unit counters declared further down.
    ''' </summary>
    Private myLinesPrintedSoFar As Integer = 0
    ''' <summary>
    ''' Holds the index of the last row, that is Count - 1. A table with 3 rows stores 2, and an
    ''' empty table stores -1. Only the DataSetToPrint setter assigns it.
    ''' </summary>
    Private myDataSetRows As Integer = 0
    Private myNumberOfColumns As Integer = 0
    ''' <summary>
    ''' Also picks the table whose row count Print and PrintPreview check. An index past the last
    ''' table makes both return without printing.
    ''' </summary>
    Private myTableIndex As Integer = 0
    Private myDataSetToPrint As DataSet
    ''' <summary>
    ''' Filled only when the chosen table's DefaultView has a non-blank RowFilter. It then holds the
    ''' rows that Select returns for that same expression.
    ''' </summary>
    Private myFilteredRows() As DataRow
    ''' <summary>
    ''' True exactly when the last DataSetToPrint assignment filled myFilteredRows.
    ''' </summary>
    Private myDatasetFiltered As Boolean = False

    '
    '   Assorted Printing and DataSet handling parameters
    '
    Private myReportTitle As String = ""
    ''' <summary>
    ''' Row count above which Print asks for confirmation, where zero turns the question off.
    ''' PrintReceipt sets it to 500.
    ''' </summary>
    Private myLineThreshold As Integer = 0
    ''' <summary>
    ''' One brush is shared by every draw call, so all receipt text is black.
    ''' </summary>
    Private myDrawBrush As New SolidBrush(Color.Black)
    ''' <summary>
    ''' Compared with Config.ReceiptFont on each page. When they differ, PrintDataSet disposes the
    ''' four fonts below and rebuilds them in the new face.
    ''' </summary>
    Private SelectedFontName As String = "Arial Narrow"
    ''' <summary>
    ''' Only these four fonts are used: 16 and 12 point, each regular or bold. ystep, the normal
    ''' line height, comes from the 12 point regular font.
    ''' </summary>
    Private myDrawFont16 As New Font(SelectedFontName, 16)
    Private myDrawFontBold16 As New Font(SelectedFontName, 16, FontStyle.Bold)
    Private myDrawFont12 As New Font(SelectedFontName, 12)
    Private myDrawFontBold12 As New Font(SelectedFontName, 12, FontStyle.Bold)


    ''' <summary>
    ''' Becomes True after the first PageSetupDialog call, so the Config page settings reach this
    ''' document only once.
    ''' </summary>
    Private myPageSetUp As Boolean = False
    ''' <summary>
    ''' WithEvents lets the Handles clauses on StartReceipt and PrintDataSet attach to this
    ''' document's BeginPrint and PrintPage events, so every print or preview of it runs those
    ''' handlers.
    ''' </summary>
    Private WithEvents myDocumentToPrint As New PrintDocument


    Property NumberOfColumns() As Integer
        Get
            Return myNumberOfColumns
        End Get
        Set(ByVal value As Integer)
            myNumberOfColumns = value
        End Set
    End Property

    WriteOnly Property ReportTitle() As String
        Set(ByVal value As String)
            myReportTitle = value
        End Set
    End Property

    WriteOnly Property LineThreshold() As Integer
        Set(ByVal value As Integer)
            myLineThreshold = value
        End Set
    End Property

    ''' <summary>
    ''' The DataSetToPrint setter reads the index at assignment time, so when the table is not the
    ''' first one this must be set before that setter runs.
    ''' </summary>
    WriteOnly Property TableIndex() As Integer
        Set(ByVal value As Integer)
            myTableIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Records the DataSet and sizes it from the table at myTableIndex. A blank RowFilter counts
    ''' all rows of the table. Otherwise the count comes from the filtered DefaultView, and the
    ''' matching rows are fetched with Select. A Nothing value or a bad index fails inside the Try
    ''' and surfaces as the wrapping exception, with the original as InnerException.
    ''' </summary>
    WriteOnly Property DataSetToPrint() As DataSet
        Set(ByVal value As DataSet)
            Try
                myDataSetToPrint = value
                ' Trim makes a filter made only of spaces count as no filter at all.
                Dim str As String = myDataSetToPrint.Tables(myTableIndex).DefaultView.RowFilter.Trim
                If str = "" Then
                    myDatasetFiltered = False
                    myDataSetRows = myDataSetToPrint.Tables(myTableIndex).Rows.Count - 1
                Else
                    myDatasetFiltered = True
                    myDataSetRows = myDataSetToPrint.Tables(myTableIndex).DefaultView.Count - 1
                    ' Select applies the same filter expression to the table's rows and returns
                    ' them as an array of DataRow.
                    myFilteredRows = myDataSetToPrint.Tables(myTableIndex).Select(str)
                End If
            Catch ex As Exception
                Throw New Exception("Error initializing the print data.", ex)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Parses the order XML and either previews it or prints it. copies is clamped to 1 through 3
    ''' and is not used for preview. Any exception from parsing or printing reaches the caller.
    ''' </summary>
    Public Sub PrintReceipt(ByVal blnPreview As Boolean, ByVal xmlorder As String, ByVal copies As Integer)
        Try
            'Convert XmlOrder to DataSet.
            Dim encoding As New System.Text.UTF8Encoding()
            Dim byteArray() As Byte
            ' The XML text is encoded as UTF-8 bytes and wrapped in a MemoryStream so that ReadXml
            ' can parse it. ReadXml infers tables from the element names, and PrintDataSet later
            ' finds tables such as Order and OrderItem by those names.
            byteArray = encoding.GetBytes(xmlorder)
            Dim memstream As New System.IO.MemoryStream(byteArray)
            ' Sets the number of jobs, clamped to the range 1 to 3. A value of 0 or less gives 1,
            ' 5 gives 3, and 2 stays 2.
            Dim copiestoshow As Integer = copies
            Dim startat As Integer = 0
            If copies < 1 Then
                copiestoshow = 1
            End If

            If copies > 3 Then
                copiestoshow = 3
            End If

            ' A fresh DataSet each time, so an earlier order on this handler does not print again.
            ds = New DataSet
            ds.ReadXml(memstream)
            ' With this threshold, an order whose first table has more than 500 rows makes each
            ' Print call ask before printing.
            LineThreshold = 500

            DataSetToPrint = ds
            DataSetToPrint = ds 'value

            ' Index zero matches the index the setter used, because myTableIndex starts at 0 and
            ' only an earlier caller of TableIndex could have changed it.
            TableIndex = 0

            'Next call sets the stage for printing
            PageSetupDialog(False)

            'The following are the callers to the Print code.
            If blnPreview Then
                ' Preview runs a single job, whatever copies says.
                PrintPreview()
            Else
                ' Each pass is a separate print job, so the confirmation question in Print can
                ' appear once per copy.
                For startat = 1 To copiestoshow
                    Print()
                Next
            End If

        Catch ex As Exception
            Throw New Exception("Unable to print receipt.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the printer name, margins and orientation from Config onto myDocumentToPrint, but
    ''' only on the first call. The dialog object serves only as a path to the document's settings,
    ''' and this method never shows it.
    ''' </summary>
    Public Sub PageSetupDialog(theShowDialogFlag As Boolean)
        '
        '   Apply the printer and page settings from the configuration
        '   the first time the document is set up.
        '
        Try
            Dim thePageSetupDialog As New PageSetupDialog()
            ' Assigning Document makes the dialog's PageSettings and PrinterSettings those of
            ' myDocumentToPrint, so the changes below land on the document itself.
            thePageSetupDialog.Document = myDocumentToPrint
            Dim thePageSettings As System.Drawing.Printing.PageSettings

            If Not myPageSetUp Then
                ' DefaultPageSettings belongs to the document, so every later job inherits these
                ' margins. Margins are in hundredths of an inch.
                thePageSettings = thePageSetupDialog.Document.DefaultPageSettings
                thePageSetupDialog.PrinterSettings.PrinterName = Config.DefaultPrinter
                thePageSettings.Margins.Top = Config.TopMargin
                thePageSettings.Margins.Left = Config.LeftMargin
                thePageSettings.Margins.Right = Config.RightMargin
                thePageSettings.Margins.Bottom = Config.BottomMargin
                thePageSettings.Landscape = Config.Landscape
            End If

            ' Once a call gets here, later calls skip the Config block and only create and drop a
            ' dialog object.
            myPageSetUp = True

        Catch ex As Exception
            Throw New Exception("Error displaying Page Setup dialog.", ex)
        End Try

    End Sub


    ''' <summary>
    ''' Shows the document in a modal preview window. It returns without a word when there is no
    ''' DataSet, when the index is past the last table, or when that table has no rows. The preview
    ''' drives the document's print events, so StartReceipt resets LastUnitPrinted and PrintDataSet
    ''' lays out the pages shown.
    ''' </summary>
    Public Sub PrintPreview()
        'Here we actually call the Print Preview process.
        Try
            If myDataSetToPrint Is Nothing Then Exit Sub
            If myTableIndex >= myDataSetToPrint.Tables.Count Then Exit Sub

            If myDataSetToPrint.Tables(myTableIndex).Rows.Count = 0 Then Exit Sub

            myPageNo = 0
            myLinesPrintedSoFar = 0

            ' Makes sure the Config settings are on the document even when PrintReceipt was not
            ' the caller.
            If Not myPageSetUp Then
                PageSetupDialog(False)
            End If
            Dim thePrintPreview As New PrintPreviewDialog()
            thePrintPreview.Document = myDocumentToPrint
            thePrintPreview.Size = New System.Drawing.Size(600, 500)
            ' Centres the 600 by 500 window on the primary screen. On a 1920 by 1080 screen, Top
            ' is (1080 - 500) \ 2 = 290 and Left is (1920 - 600) \ 2 = 660. The \ operator divides
            ' as integers.
            thePrintPreview.Top = (Screen.PrimaryScreen.Bounds.Height - 500) \ 2
            thePrintPreview.Left = (Screen.PrimaryScreen.Bounds.Width - 600) \ 2
            thePrintPreview.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, hence the explicit
            ' Dispose.
            thePrintPreview.Dispose()
        Catch ex As Exception
            Throw New Exception("Unable to preview report.", ex)
        End Try

    End Sub


    ''' <summary>
    ''' Sends one job to the printer, with the same early returns as PrintPreview plus an optional
    ''' confirmation for large tables.
    ''' </summary>
    Public Sub Print()

        Try
            If myDataSetToPrint Is Nothing Then Exit Sub
            If myTableIndex >= myDataSetToPrint.Tables.Count Then Exit Sub

            If myDataSetToPrint.Tables(myTableIndex).Rows.Count = 0 Then Exit Sub

            ' Above the threshold the user is asked with No preselected, so pressing Enter cancels
            ' the job. For example, 620 rows against 500 triggers the question, while exactly 500
            ' rows does not.
            If myLineThreshold > 0 Then
                ' The count covers only the table at myTableIndex, not every table in the DataSet.
                Dim rows As Integer = myDataSetToPrint.Tables(myTableIndex).Rows.Count
                If rows > myLineThreshold And Not myLineThreshold = 0 Then
                    Dim theResponse As DialogResult
                    theResponse = MessageBox.Show( _
                        "There are approximately " & rows.ToString & " lines to print." _
                        & vbCrLf & vbCrLf & "Print anyway?", _
                        "Print Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2)
                    If theResponse = DialogResult.No Then Exit Sub
                End If
            End If

            ' Resets the pagination counters before the job. StartReceipt resets LastUnitPrinted
            ' again when the job begins.
            myPageNo = 0
            myLinesPrintedSoFar = 0
            LastUnitPrinted = 0
            CurrentUnit = 0
            NeedMorePages = False

            If Not myPageSetUp Then
                PageSetupDialog(False)
            End If
            ' PrintDocument.Print blocks until the job is done, raising BeginPrint and then
            ' PrintPage once per page before it returns.
            myDocumentToPrint.Print()
        Catch ex As Exception
            Throw New Exception("Unable to print report.", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Pagination state for the receipt. Every PrintPage call redraws the receipt from its first
    ''' unit. CurrentUnit counts the units reached on this page, and LastUnitPrinted counts the
    ''' units already drawn on earlier pages. FirstUnitOnPage is the first unit this page draws.
    ''' Each print job starts again from the first unit, also a preview or a print from it.
    ''' </summary>
    Dim LastUnitPrinted As Integer = 0
    Dim CurrentUnit As Integer
    Dim NeedMorePages As Boolean
    Dim FirstUnitOnPage As Integer
    ''' <summary>
    ''' PrintDataSet reloads BottomMargin and TopMargin from Config on every page. The fit checks
    ''' add BottomMargin to the bottom of the next line and compare the sum with ReceiptLength.
    ''' </summary>
    Dim BottomMargin As Integer
    Dim TopMargin As Integer
    ''' <summary>
    ''' Page length in hundredths of an inch, chosen on every page from Config.ReceiptLength.
    ''' </summary>
    Dim ReceiptLength As Integer

    ''' <summary>
    ''' Runs at the start of every print or preview job, so the first page begins at unit 0 even
    ''' when an earlier job stopped part way.
    ''' </summary>
    Private Sub StartReceipt(ByVal sender As Object, ByVal e As PrintEventArgs) Handles myDocumentToPrint.BeginPrint
        LastUnitPrinted = 0
    End Sub

    ''' <summary>
    ''' Draws one text line as a numbered unit. Units already printed on an earlier page are counted
    ''' but not drawn, and they do not move yPos, so the first new unit lands at the top of the next
    ''' page. Once a unit does not fit, NeedMorePages stays True and every later unit on this page
    ''' is ignored. The first unit of a page is drawn even when it does not fit, as no page would
    ''' hold it.
    ''' </summary>
    Private Sub PrintAUnit(ByRef ev As PrintPageEventArgs, ByRef str As String, ByRef fnt As Font,
                           ByRef brsh As SolidBrush, ByRef xPos As Single, ByRef yPos As Single,
                           yStep As Single)
        If NeedMorePages Then Exit Sub

        'If yPosition + height is greater than bottom margin we need another page
        If yPos + fnt.GetHeight(ev.Graphics) + BottomMargin > ReceiptLength And CurrentUnit > FirstUnitOnPage Then
            ' Example: with ReceiptLength 400, BottomMargin 20, font height 19 and yPos 362, the
            ' line would reach 362 + 19 + 20 = 401, which is over 400. The page therefore stops
            ' here and this unit is left for the next page.
            NeedMorePages = True
            Exit Sub
        End If

        'If we have already printed this unit 
        If CurrentUnit < LastUnitPrinted Then
            ' With LastUnitPrinted at 12, units 0 to 11 pass through here on the next page, so
            ' unit 12 is the first one drawn there.
            CurrentUnit = CurrentUnit + 1
            Exit Sub
        End If

        ' DrawString puts the top left corner of the text at (xPos, yPos). A yStep of 0 keeps the
        ' next unit on the same line, which is how PrintDataSet pairs amounts with their labels.
        ev.Graphics.DrawString(str, fnt, brsh, xPos, yPos)
        'Assumes that the yPosition is located at the beginning of the line.
        yPos = yPos + yStep
        'Keeps on track of the units printed
        CurrentUnit = CurrentUnit + 1
        ' Progress is recorded after each drawn unit, so the count is already right whenever the
        ' page stops.
        LastUnitPrinted = CurrentUnit

    End Sub

    ''' <summary>
    ''' Works like PrintAUnit but draws into a rectangle, so long text wraps inside the width of
    ''' rect and the caller sets its height. The fit test uses rect.Bottom, the rectangle's top plus
    ''' its height, instead of a font height. yPos advances by yStep, which callers pass as either
    ''' the rectangle's height or 0.
    ''' </summary>
    Private Sub PrintABoxUnit(ByRef ev As PrintPageEventArgs, ByRef str As String, ByRef fnt As Font,
                           ByRef brsh As SolidBrush, ByRef rect As RectangleF, ByRef yPos As Single,
                           yStep As Single)

        If NeedMorePages Then Exit Sub

        '   Look to see if we need another page
        If rect.Bottom + BottomMargin > ReceiptLength And CurrentUnit > FirstUnitOnPage Then
            NeedMorePages = True
            Exit Sub
        End If

        '   First check to see if we have already printed this unit. If so, just skip it.
        If CurrentUnit < LastUnitPrinted Then
            CurrentUnit = CurrentUnit + 1
            Exit Sub
        End If

        Dim size As SizeF = ev.Graphics.MeasureString(str, fnt, 35)
        ' NoClip: Mono's libgdiplus clips away all but the first boxed text when printing.
        ev.Graphics.DrawString(str, fnt, brsh, rect, New StringFormat(StringFormatFlags.NoClip))
        ' Passing rowheight as yStep moves the next unit below the whole box. Passing 0 keeps the
        ' next unit on the box's top line, as the item price does.
        yPos = yPos + yStep
        '   Keep track of units printed
        CurrentUnit = CurrentUnit + 1
        LastUnitPrinted = CurrentUnit
    End Sub


    ''' <summary>
    ''' Counts an empty line as a unit, so vertical gaps paginate the same way as text. It moves
    ''' yPos by yStep without drawing anything. A large yStep, such as ten lines, fails the fit test
    ''' and pushes everything after it to the next page, unless the gap is the page's first unit.
    ''' </summary>
    Private Sub PrintBlankUnits(ByRef ev As PrintPageEventArgs, ByRef yPos As Single, yStep As Single)
        'Prints blank spaces in the receipt

        If NeedMorePages Then Exit Sub

        '   Look to see if we need another page
        If yPos + yStep + BottomMargin > ReceiptLength And CurrentUnit > FirstUnitOnPage Then
            NeedMorePages = True
            Exit Sub
        End If

        '   First check to see if we have already printed this unit. If so, just skip it.
        If CurrentUnit < LastUnitPrinted Then
            CurrentUnit = CurrentUnit + 1
            Exit Sub
        End If

        yPos = yPos + yStep
        '   Keep track of units printed
        CurrentUnit = CurrentUnit + 1
        LastUnitPrinted = CurrentUnit

    End Sub

    ''' <summary>
    ''' Characters per line assumed when estimating box heights for add-ons, instructions and
    ''' modifiers. Replaced from Config.AddOnChars on each page.
    ''' </summary>
    Dim NumOfAddOnChars As Integer = 40
    ''' <summary>
    ''' Characters per line for item names, used both to truncate them and to size their boxes.
    ''' Replaced from Config.ItemChars on each page.
    ''' </summary>
    Dim NumOfItemChars As Integer = 30
    ''' <summary>
    ''' Handles PrintPage and lays out the entire receipt on every call. It prints the header from
    ''' the Order table, then each OrderItem with its add-ons, modifiers, instructions and person
    ''' name, then the totals and payment, and for card payments a merchant copy. Every unit line
    ''' passes through the helpers, which skip what earlier pages drew and stop once the page is
    ''' full. The final NeedMorePages value tells the document whether to call again.
    ''' </summary>
    Private Sub PrintDataSet(ByVal Sender As Object, ByVal ev As PrintPageEventArgs) Handles myDocumentToPrint.PrintPage
        Dim LeftMargin As Single
        Dim RightMargin As Single
        Dim mystr As String
        Dim xpos, ypos As Single
        ' Normal line height in page units, taken from the 12 point regular font object current at
        ' this point.
        Dim ystep As Single = myDrawFont12.GetHeight(ev.Graphics)
        ' Each page starts its layout at the top of the margin bounds.
        ypos = ev.MarginBounds.Top
        Dim rowheight As Single
        Dim r As DataRow
        Dim i, j, k As Integer
        ' Table indexes stay -1 until the name scan below finds them. Order and OrderItem are used
        ' without that check, so the XML must contain both, while the other tables are optional.
        Dim idxOrder As Integer = -1
        Dim idxOrderItem As Integer = -1
        Dim idxAddons As Integer = -1
        Dim idxModifier As Integer = -1
        Dim idxcontrolMsg As Integer = -1
        ' Any exception below ends the print job and reaches the caller.
        Try
            Dim amountX, WidthofItem, WidthofAmt, RecWidth As Integer
            Dim itemNameX As Integer
            Dim totalLabelX As Integer
            Dim aFont As Font
            Dim RectWidth As Integer
            ' Horizontal offsets and widths come from Config in page units. CInt throws on a
            ' non-numeric setting, which ends the job through the rethrow at the end.
            itemNameX = CInt(Config.XValueMenuItemName)
            amountX = CInt(Config.XValueAmt)
            totalLabelX = CInt(Config.SubTotal)
            ' This width is read directly from the appSettings key RectangleWidthAmt, not through
            ' Config.
            WidthofAmt = CInt(System.Configuration.ConfigurationSettings.AppSettings("RectangleWidthAmt"))
            RectWidth = CInt(Config.RectangleWidthXValueMenuItemName)
            TopMargin = CInt(Config.TopMargin)
            BottomMargin = CInt(Config.BottomMargin)
            ' Int32.Parse throws on an empty or non-numeric value.
            NumOfAddOnChars = Int32.Parse(Config.AddOnChars)
            NumOfItemChars = Int32.Parse(Config.ItemChars)

            LeftMargin = Int32.Parse(Config.LeftMargin)
            xpos = LeftMargin
            RightMargin = Int32.Parse(Config.RightMargin)
            ' Fonts are rebuilt only when the configured face differs. The old fonts are disposed
            ' first, so their GDI handles are released.
            If Not SelectedFontName = Config.ReceiptFont Then
                SelectedFontName = Config.ReceiptFont.ToString
                myDrawFont16.Dispose() 'Releases all resources
                myDrawFontBold16.Dispose()
                myDrawFont12.Dispose()
                myDrawFontBold12.Dispose()
                myDrawFont16 = New Font(SelectedFontName, 16)
                myDrawFontBold16 = New Font(SelectedFontName, 16, FontStyle.Bold)
                myDrawFont12 = New Font(SelectedFontName, 12)
                myDrawFontBold12 = New Font(SelectedFontName, 12, FontStyle.Bold)
            End If

            '   receipt length in hundredths of an inch
            Select Case Config.ReceiptLength
                ' Lengths are in hundredths of an inch, the same unit as PaperSize.Height. The
                ' value "0" takes the paper height from the page settings, and "6" gives 600.
                Case "0"
                    ReceiptLength = ev.PageSettings.PaperSize.Height
                Case "4"
                    ReceiptLength = 4 * 100
                Case "6"
                    ReceiptLength = 6 * 100
                Case "8"
                    ReceiptLength = 8 * 100
                Case "11"
                    ReceiptLength = (11) * 100
                Case "99999"
                    ReceiptLength = 99999
                Case Else
                    ' Any other value is parsed as inches, so "5.5" gives 550. A non-numeric value
                    ' makes Double.Parse throw.
                    ReceiptLength = Double.Parse(Config.ReceiptLength) * 100
            End Select

            ' Resets state for this page: counting restarts at 0, and FirstUnitOnPage marks the
            ' first unit not yet drawn, which may print even if it does not fit.
            NeedMorePages = False
            CurrentUnit = 0
            FirstUnitOnPage = LastUnitPrinted

            Dim rownum As Integer
            ' Finds each known table by its name. Tables with any other name are ignored.
            For rownum = 0 To myDataSetToPrint.Tables.Count - 1
                Select Case myDataSetToPrint.Tables(rownum).TableName
                    Case "Order"
                        idxOrder = rownum
                    Case "OrderItem"
                        idxOrderItem = rownum
                    Case "MenuAddOnOption"
                        idxAddons = rownum
                    Case "MenuModifier"
                        idxModifier = rownum
                    Case "nonOrderMessage"
                        idxcontrolMsg = rownum
                End Select
            Next

            '   Print a "non Order receipt" if we have a Non-Order message entry

            If idxcontrolMsg <> -1 Then

                ' Only the first row of the message table is used. Its columns are read in column
                ' order, so a Format column sets the font for the Line columns that come after it.
                r = myDataSetToPrint.Tables(idxcontrolMsg).Rows(0)

                aFont = myDrawFont12
                'loop though the columns
                For ii As Integer = 0 To r.Table.Columns.Count - 1

                    ' Matching uses Contains, so names such as Format1 and Line1 both match. A
                    ' column whose name contains more than one keyword is handled once for each
                    ' keyword.
                    If r.Table.Columns(ii).ColumnName.ToString.Contains("Format") Then
                        Select Case r.Item(ii).ToString
                            Case "12Bold"
                                aFont = myDrawFontBold12 'set the font
                            Case "16Bold"
                                aFont = myDrawFontBold16
                            Case "12Normal"
                                aFont = myDrawFont12
                            Case "16Normal"
                                aFont = myDrawFont16
                        End Select
                    End If

                    If r.Table.Columns(ii).ColumnName.ToString.Contains("Line") Then
                        mystr = r.Item(ii).ToString
                        ' Each message line is followed by a blank unit of the same height, which
                        ' gives double spacing.
                        PrintAUnit(ev, mystr, aFont, myDrawBrush, xpos, ypos, aFont.GetHeight(ev.Graphics))
                        PrintBlankUnits(ev, ypos, aFont.GetHeight(ev.Graphics))
                    End If

                    If r.Table.Columns(ii).ColumnName.ToString.Contains("Action") Then
                        Select Case r.Item(ii).ToString
                            Case "ABORT"
                                ' ABORT leaves before the order part and before ev.HasMorePages is
                                ' set. HasMorePages keeps its default of False, so the job ends
                                ' after this page.
                                Exit Sub
                            Case "CONTINUE"
                                'no op - default
                        End Select
                    End If
                Next

            End If

            '   Print the top line, reservation# and start date
            r = myDataSetToPrint.Tables(idxOrder).Rows(0)

            'insert order# Line
            If r.Table.Columns.Contains("OrderNumber") Then
                mystr = r.Item("OrderNumber").ToString
                If r.Table.Columns.Contains("OrderSequence") Then
                    ' With OrderSequence 7 and OrderNumber A123, the line reads "(#7) A123".
                    mystr = "(#" + r.Item("OrderSequence").ToString + ")" + " " + mystr
                End If
                ' This line is drawn directly, not as a unit, so every page of a multi-page
                ' receipt repeats it at the top and then moves ypos down two lines.
                ev.Graphics.DrawString(mystr, myDrawFontBold16, myDrawBrush, xpos, ypos)
                ypos = ypos + ystep * 2
            End If

            '   insert credit card / order confirm code
            If myDataSetToPrint.Tables(idxOrder).Columns.Contains("ConfirmationCode") Then
                ' The label is the column's Caption, which is the column name unless a caption was
                ' set.
                mystr = myDataSetToPrint.Tables(idxOrder).Columns("ConfirmationCode").Caption & ": " & _
                r.Item("ConfirmationCode").ToString
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos, ypos, ystep)
                PrintBlankUnits(ev, ypos, ystep)
            End If

            '   insert restaurant "CREATED ON" line 
            mystr = "Created On Date Time"
            ' The placeholder text survives only when the date column is missing. If the time
            ' column exists, it is still appended to the placeholder.
            If r.Table.Columns.Contains("CreatedOnDateforRest") Then
                mystr = r.Item("CreatedOnDateforRest").ToString
            End If

            If r.Table.Columns.Contains("CreatedOnTimeforRest") Then
                mystr = mystr + " - " + r.Item("CreatedOnTimeforRest").ToString
            End If

            PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, ystep)
            PrintBlankUnits(ev, ypos, ystep)
            '   insert restaurant name
            If r.Table.Columns.Contains("RestaurantName") Then
                mystr = r.Item("RestaurantName").ToString
                PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, ystep)
            End If

            '   insert restaurant phone
            If r.Table.Columns.Contains("RestTelephone") Then
                mystr = r.Item("RestTelephone").ToString
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos, ypos, ystep)
            End If
            '        *****COPY*****
            If r.Table.Columns.Contains("SendType") Then
                ' Resend prints the COPY banner, and any other SendType prints a blank unit
                ' instead, so both cases take one line.
                If (r.Item("SendType").ToString = "Resend") Then
                    mystr = "***********COPY**********"
                    PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, ystep)
                Else : PrintBlankUnits(ev, ypos, ystep)
                End If
            End If
            If r.Table.Columns.Contains("RestService") Then
                mystr = r.Item("RestService").ToString
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos, ypos, ystep)
            End If
            '   insert RES DATE AND TIME
            mystr = "Due Date and Time"
            ' After these steps mystr holds the due column's value when that column exists, and
            ' the date-time text otherwise. The banner checks below test that value.
            If r.Table.Columns.Contains("DueOnDateforRest") Then
                mystr = r.Item("DueOnDateforRest").ToString

            End If
            If r.Table.Columns.Contains("DueOnTimeforRest") Then
                mystr = mystr & " - " & r.Item("DueOnTimeforRest").ToString
            End If

            PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, ystep)

            If r.Table.Columns.Contains("due") Then

                mystr = r.Item("due").ToString
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos, ypos, ystep)
            End If
            ' Future Order and Later Today print a three-line bold banner. The banner's last line
            ' overwrites mystr, so the ASAP check below matches only when due was exactly ASAP.
            If mystr = "Future Order" Or mystr = "Later Today" Then
                mystr = "** *************************** **"
                PrintAUnit(ev, mystr, myDrawFontBold16, myDrawBrush, xpos, ypos, ystep)
                mystr = "**  ADVANCED ORDER  **"
                PrintAUnit(ev, mystr, myDrawFontBold16, myDrawBrush, xpos, ypos, ystep)
                mystr = "** *************************** **"
                PrintAUnit(ev, mystr, myDrawFontBold16, myDrawBrush, xpos, ypos, ystep)
            End If
            '   insert ASAP
            If mystr = "ASAP" Then
                mystr = "******Order Due NOW*******"
                PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, ystep)
            End If
            ' A blank unit separates the header from the delivery block.
            PrintBlankUnits(ev, ypos, ystep)
            '   Print out Customer Delivery, if any 
            'insert delivery name
            If r.Table.Columns.Contains("DeliveryName") Then
                mystr = r.Item("DeliveryName").ToString
                PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, ystep)

                'insert delivery address1
            End If

            If r.Table.Columns.Contains("DelveryAddr1") Then
                mystr = r.Item("DelveryAddr1").ToString
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos, ypos, ystep)
            End If
            'insert delivery address2
            If r.Table.Columns.Contains("DeliveryAddr2") Then
                mystr = r.Item("DeliveryAddr2").ToString
                ' An empty second address line takes no unit and no space.
                If mystr.Length > 0 Then
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos, ypos, ystep)
                End If

            End If
            'insert city,state,zipcode
            If r.Table.Columns.Contains("DeliveryCity") Then
                ' Whenever DeliveryCity exists, DeliveryState and DeliveryZIP must exist too,
                ' because r.Item throws on a missing column.
                mystr = r.Item("DeliveryCity").ToString & "," & r.Item("DeliveryState").ToString & " " & r.Item("DeliveryZIP").ToString
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos, ypos, ystep)

            End If
            'insert delivery telephone
            If r.Table.Columns.Contains("DeliveryTelephone") Then
                mystr = r.Item("DeliveryTelephone").ToString
                PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, ystep)
                ' This extra line of space is added outside the unit count. It applies on every
                ' page call that reaches this point, including pages where the telephone unit
                ' itself was skipped.
                ypos = ypos + ystep

            End If
            'insert delivery instructions
            If r.Table.Columns.Contains("DeliveryInstructions") Then
                PrintBlankUnits(ev, ypos, ystep)
                mystr = "Delivery Instr: " & r.Item("DeliveryInstructions").ToString
                ' Estimates the wrapped height. With NumOfAddOnChars at 40, a 95-character
                ' instruction gives Ceiling(2.375) = 3 lines, so rowheight is 3 * ystep.
                rowheight = ystep * Math.Ceiling((mystr.Length / NumOfAddOnChars))
                PrintABoxUnit(ev, mystr, myDrawFont12, myDrawBrush, New RectangleF(xpos, ypos, RightMargin, rowheight), ypos, rowheight)
            End If


            '   insert special instructions
            If r.Table.Columns.Contains("SpecialInstructions") Then
                PrintBlankUnits(ev, ypos, ystep)
                mystr = r.Item("SpecialInstructions").ToString
                ' The same estimate is used for order-level special instructions. For example, 40
                ' characters at 40 per line need exactly one line.
                rowheight = ystep * Math.Ceiling(mystr.Length / NumOfAddOnChars)
                'height of string box
                PrintABoxUnit(ev, mystr, myDrawFont12, myDrawBrush, New RectangleF(xpos, ypos, RightMargin, rowheight), ypos, rowheight)
            End If

            '   insert line above SubTotal (---)
            mystr = Config.LineAboveSubTotal
            ' The separator text comes from Config, not from the order.
            PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, ystep)

            ' Each OrderItem row becomes its own block. For every item, the add-on and modifier
            ' tables are scanned in full and matched on OrderItemId.
            For i = 0 To myDataSetToPrint.Tables(idxOrderItem).Rows.Count - 1
                'Insert the line items.
                r = myDataSetToPrint.Tables(idxOrderItem).Rows(i)
                If r.Table.Columns.Contains("MenuItemName") And r.Table.Columns.Contains("Amt") Then

                    mystr = "X" & r.Item("OrderQty").ToString
                    ' Quantity, price and name share one line: the first two units pass yStep 0,
                    ' and only the name box advances ypos.
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos, ypos, 0)

                    ' item cost
                    mystr = "$" & Convert.ToDouble(r.Item("Amt").ToString).ToString("#,0.00")
                    ' "#,0.00" adds group separators and two decimals, so 1234.5 prints as
                    ' 1,234.50. The box height is ystep plus a fraction: "$12.50" at 40 characters
                    ' per line gives ystep * 6 / 40 + ystep, which is 1.15 lines.
                    PrintABoxUnit(ev, mystr, myDrawFontBold12, myDrawBrush, New RectangleF(xpos + amountX, ypos, WidthofAmt, ystep * mystr.Length / NumOfAddOnChars + ystep), ypos, 0)

                    'item name
                    mystr = r.Item("MenuItemName").ToString

                    '   length of string: text + portion description
                    Dim itemstrctlen As Integer = 0
                    If r.Table.Columns.Contains("PortionName") Then
                        If Not r.Item("PortionName").ToString = "" Then
                            ' The three extra characters make room for the " (" and ")" around the
                            ' portion name.
                            itemstrctlen = r.Item("PortionName").ToString.Length + 3
                        End If
                    End If
                    ' Only the exact text "true" turns truncation on. With NumOfItemChars at 30
                    ' and portion Large, 5 + 3 = 8 characters are reserved, so a 26-character name
                    ' is cut to 22 and " (Large)" brings the line back to 30.
                    If Config.TruncateItemNames = "true" Then
                        If (r.Item("MenuItemName").ToString.Length > NumOfItemChars - itemstrctlen) Then
                            mystr = r.Item("MenuItemName").ToString.Substring(0, NumOfItemChars - itemstrctlen)
                        Else
                            mystr = r.Item("MenuItemName").ToString()
                        End If
                    End If
                    If itemstrctlen > 0 Then
                        mystr = mystr & " (" & r.Item("PortionName").ToString & ")"
                    End If
                End If
                ' Sizes the name box. A 45-character name at 30 characters per line needs
                ' Ceiling(1.5) = 2 lines.
                rowheight = ystep * Math.Ceiling(mystr.Length / NumOfItemChars)
                PrintABoxUnit(ev, mystr, myDrawFontBold12, myDrawBrush, New RectangleF(xpos + itemNameX, ypos, RectWidth, rowheight), ypos, rowheight)

                ' Captured before r is reused for add-on and modifier rows. The matching below
                ' trims both sides and ignores rows with an empty id.
                Dim OrderItemId As String = r.Item("OrderItemId").ToString
                If Not idxAddons = -1 Then
                    For j = 0 To myDataSetToPrint.Tables(idxAddons).Rows.Count - 1
                        r = myDataSetToPrint.Tables(idxAddons).Rows(j)
                        Dim OrderItemIdAddon As String = ""
                        If r.Table.Columns.Contains("OrderItemId") Then
                            OrderItemIdAddon = r.Item("OrderItemId").ToString
                        End If
                        ' The ids are compared as trimmed text, so " 12" and "12" match.
                        If ((Not OrderItemIdAddon = "") And (OrderItemId.Trim = OrderItemIdAddon.Trim)) Then
                            If r.Table.Columns.Contains("AddOnOptionName") Then

                                Dim label As String = ""
                                Dim label1 As String = ""
                                Dim label2 As String = ""
                                Dim labelconcat As String = ""
                                If r.Table.Columns.Contains("Label") Then
                                    label = r.Item("Label").ToString
                                End If

                                If r.Table.Columns.Contains("Label1") Then
                                    label1 = r.Item("Label1").ToString
                                End If

                                If r.Table.Columns.Contains("Label2") Then
                                    label2 = r.Item("Label2").ToString
                                End If
                                ' Each non-empty label adds its own parenthesised part. For
                                ' example, Label "Left", an empty Label1 and Label2 "Extra" give
                                ' "+ Cheese (Left)(Extra)".
                                If (label.Length > 0) Then
                                    labelconcat = "(" + label + ")"
                                End If

                                If (label1.Length > 0) Then
                                    labelconcat = labelconcat + "(" + label1 + ")"
                                End If

                                If (label2.Length > 0) Then
                                    labelconcat = labelconcat + "(" + label2 + ")"
                                End If

                                If (labelconcat = "") Then
                                    mystr = "+ " & r.Item("AddOnOptionName").ToString
                                Else
                                    mystr = "+ " & r.Item("AddOnOptionName").ToString + " " + labelconcat
                                End If

                                '   print add-ons indented and underneath the line item
                                rowheight = ystep * Math.Ceiling(mystr.Length / NumOfAddOnChars)
                                ' Add-ons are indented to the item-name column and take as many
                                ' lines as their estimated length needs.
                                PrintABoxUnit(ev, mystr, myDrawFont12, myDrawBrush, New RectangleF(xpos + itemNameX, ypos, RightMargin, rowheight), ypos, rowheight)
                            End If
                        End If
                    Next
                End If


                'print modifiers
                If Not idxModifier = -1 Then
                    For k = 0 To myDataSetToPrint.Tables(idxModifier).Rows.Count - 1
                        r = myDataSetToPrint.Tables(idxModifier).Rows(k)
                        Dim OrderItemIdModifier As String = ""
                        If r.Table.Columns.Contains("OrderItemId") Then
                            OrderItemIdModifier = r.Item("OrderItemId").ToString
                        End If
                        If ((Not OrderItemIdModifier = "") And (OrderItemId.Trim = OrderItemIdModifier.Trim)) Then

                            If r.Table.Columns.Contains("MenuModifierName") Then
                                ' Modifiers print in parentheses under the item name, sized with
                                ' the add-on line length.
                                mystr = "( " + r.Item("MenuModifierName").ToString + " )"
                                rowheight = ystep * Math.Ceiling(mystr.Length / NumOfAddOnChars)
                                PrintABoxUnit(ev, mystr, myDrawFont12, myDrawBrush, New RectangleF(xpos + itemNameX, ypos, RightMargin, rowheight), ypos, rowheight)
                            End If
                        End If

                    Next

                End If

                'get specialInstructions
                r = myDataSetToPrint.Tables(idxOrderItem).Rows(i)
                ' r is pointed back at the item row, because the add-on and modifier loops left it
                ' on one of their own rows.
                If r.Table.Columns.Contains("SpecialInstructions") Then

                    If r.Table.Columns.Contains("SpecialInstructions") Then
                        If Not r.Item("SpecialInstructions").ToString = "" Then
                            mystr = "*" & r.Item("SpecialInstructions").ToString & "*"
                            ' The 1.2 factor and the extra line leave spare height for bold text.
                            ' For example, 30 characters give 36 / 40, which Ceiling makes 1, plus
                            ' 1, so two lines.
                            rowheight = ystep * (1 + Math.Ceiling((mystr.Length * 1.2) / NumOfAddOnChars))
                            PrintABoxUnit(ev, mystr, myDrawFontBold12, myDrawBrush, New RectangleF(xpos, ypos, RightMargin, rowheight), ypos, rowheight)
                        End If
                    End If
                End If

                '   add the name of the person
                r = myDataSetToPrint.Tables(idxOrderItem).Rows(i)
                If r.Table.Columns.Contains("NameOfThePerson") Then
                    If Not r.Item("NameOfThePerson").ToString = "" Then
                        ' The prefix text comes from Config, and the person's name is wrapped in
                        ' asterisks.
                        mystr = Config.NameOfThePerson & "*" & r.Item("NameOfThePerson").ToString & "*"
                        rowheight = ystep * Math.Ceiling(mystr.Length / NumOfAddOnChars)
                        PrintABoxUnit(ev, mystr, myDrawFontBold12, myDrawBrush, New RectangleF(xpos, ypos, RightMargin, rowheight), ypos, rowheight)
                    End If
                End If

                ' A blank unit separates one item block from the next.
                PrintBlankUnits(ev, ypos, ystep) 'printing blank lines
            Next

            '   insert subtotal etc. 
            r = myDataSetToPrint.Tables(idxOrder).Rows(0)
            ' Totals come from the first Order row. Each amount is drawn at amountX with yStep 0,
            ' and its label at totalLabelX then moves ypos, so the two sit on one line.
            mystr = Config.LineAboveSubTotal
            PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, ystep)
            r = myDataSetToPrint.Tables(idxOrder).Rows(0)
            '   sub total and amt
            If r.Table.Columns.Contains("PreTaxAmt") Then
                mystr = "$" & Convert.ToDouble(r.Item("PreTaxAmt").ToString).ToString("#,0.00")
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + amountX, ypos, 0)
                mystr = "Sub Total"
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + totalLabelX, ypos, ystep)
            End If

            'Check whether discount and tax are applied or not
            Dim ThereisDiscount As String = ""

            '   insert Coupon Name and Amt when the coupon is applied before tax
            If r.Table.Columns.Contains("CouponType") Then
                ' CouponType "0" prints the coupon here, before tax, and "1" prints it after the
                ' tax line. Any other value prints no coupon line.
                ThereisDiscount = r.Item("CouponType").ToString
                If ThereisDiscount = "0" Then
                    ' The amount reads "Error" when the CouponAmt column is missing.
                    mystr = "Error"
                    If r.Table.Columns.Contains("CouponAmt") Then
                        mystr = "-" & Convert.ToDouble(r.Item("CouponAmt").ToString).ToString("#,0.00")
                    End If
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + amountX, ypos, 0)
                    mystr = "* Online Coupon *"
                    If r.Table.Columns.Contains("CouponName") Then
                        mystr = r.Item("CouponName").ToString
                    End If
                    ' Labels are cut to 20 characters, and an empty one falls back to the fixed
                    ' text. For example, a 27-character coupon name keeps only its first 20.
                    If mystr.Length > 20 Then
                        mystr = mystr.Substring(0, 20)
                    End If
                    If mystr.Length < 1 Then
                        mystr = "* Online Coupon *"
                    End If
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + totalLabelX, ypos, ystep)
                End If
            End If
            ' A DiscountAmt without a RestChainPreTax column counts as pre-tax. When the column
            ' exists, "true" or "1" prints the discount here, "false" or "0" prints it after tax,
            ' and any other value prints it in neither place.
            If r.Table.Columns.Contains("DiscountAmt") Then
                ThereisDiscount = "true"
                If r.Table.Columns.Contains("RestChainPreTax") Then
                    ThereisDiscount = r.Item("RestChainPreTax").ToString()
                End If
                If ThereisDiscount = "true" Or ThereisDiscount = "1" Then
                    mystr = "-" & Convert.ToDouble(r.Item("DiscountAmt").ToString).ToString("#,0.00")
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + amountX, ypos, 0)
                    mystr = "* Online Discount *"
                    If r.Table.Columns.Contains("RestChainNotes") Then
                        mystr = r.Item("RestChainNotes").ToString
                    End If
                    If mystr.Length > 20 Then
                        mystr = mystr.Substring(0, 20)
                    End If
                    If mystr.Length < 1 Then
                        mystr = "* Online Discount *"
                    End If
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + totalLabelX, ypos, ystep)
                End If

            End If

            '     chain Discount 1
            If r.Table.Columns.Contains("Discount1Amt") Then
                ' Uses the same before-tax and after-tax split as DiscountAmt, keyed on
                ' RestChain1PreTax.
                ThereisDiscount = "true"
                If r.Table.Columns.Contains("RestChain1PreTax") Then
                    ThereisDiscount = r.Item("RestChain1PreTax").ToString()
                End If
                If ThereisDiscount = "true" Or ThereisDiscount = "1" Then
                    mystr = "-" & Convert.ToDouble(r.Item("Discount1Amt").ToString).ToString("#,0.00")
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + amountX, ypos, 0)
                    mystr = "* Online Payment Discount *"
                    If r.Table.Columns.Contains("Discount1Name") Then
                        mystr = r.Item("Discount1Name").ToString
                    End If
                    If mystr.Length > 20 Then
                        mystr = mystr.Substring(0, 20)
                    End If
                    If mystr.Length < 1 Then
                        mystr = "* Pymnt Type Dscnt *"
                    End If

                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + totalLabelX, ypos, ystep)
                End If
            End If

            ' The tax line sits between the before-tax and after-tax adjustments, matching the
            ' order in which the coupon and discount blocks test their flags.
            If r.Table.Columns.Contains("TaxAmt") Then
                mystr = "$" & Convert.ToDouble(r.Item("TaxAmt").ToString).ToString("#,0.00") 'TaxAmt
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + amountX, ypos, 0)
                mystr = "Tax"
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + totalLabelX, ypos, ystep)
            End If

            If r.Table.Columns.Contains("CouponType") Then
                ThereisDiscount = r.Item("CouponType").ToString
                If ThereisDiscount = "1" Then
                    mystr = "Error"

                    If r.Table.Columns.Contains("CouponAmt") Then
                        mystr = "-" & Convert.ToDouble(r.Item("CouponAmt").ToString).ToString("#,0.00")
                    End If
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + amountX, ypos, 0)
                    mystr = "* Online Coupon *"
                    If r.Table.Columns.Contains("CouponName") Then
                        mystr = r.Item("CouponName").ToString
                    End If
                    If mystr.Length > 20 Then
                        mystr = mystr.Substring(0, 20)
                    End If
                    If mystr.Length < 1 Then
                        mystr = "* Online Coupon *"
                    End If
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + totalLabelX, ypos, ystep)

                End If

            End If
            ' chain discount
            If r.Table.Columns.Contains("DiscountAmt") Then
                ' This after-tax block rereads the same flag, so a given DiscountAmt prints in at
                ' most one of the two places.
                ThereisDiscount = "true"
                If r.Table.Columns.Contains("RestChainPreTax") Then
                    ThereisDiscount = r.Item("RestChainPreTax").ToString()
                End If
                If ThereisDiscount = "false" Or ThereisDiscount = "0" Then
                    mystr = "-" & Convert.ToDouble(r.Item("DiscountAmt").ToString).ToString("#,0.00")
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + amountX, ypos, 0)
                    mystr = "* Online Discount *"
                    If r.Table.Columns.Contains("RestChainNotes") Then
                        mystr = r.Item("RestChainNotes").ToString
                    End If
                    If mystr.Length > 20 Then
                        mystr = mystr.Substring(0, 20)
                    End If
                    If mystr.Length < 1 Then
                        mystr = "* Online Discount *"
                    End If
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + totalLabelX, ypos, ystep)
                End If
            End If
            '     chain Discount 1
            If r.Table.Columns.Contains("Discount1Amt") Then
                ThereisDiscount = "true"
                If r.Table.Columns.Contains("RestChain1PreTax") Then
                    ThereisDiscount = r.Item("RestChain1PreTax").ToString()
                End If
                If ThereisDiscount = "false" Or ThereisDiscount = "0" Then
                    mystr = "-" & Convert.ToDouble(r.Item("Discount1Amt").ToString).ToString("#,0.00")
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + amountX, ypos, 0)
                    mystr = "* Online Payment Discount *"
                    If r.Table.Columns.Contains("Discount1Name") Then
                        mystr = r.Item("Discount1Name").ToString
                    End If
                    If mystr.Length > 20 Then
                        mystr = mystr.Substring(0, 20)
                    End If
                    If mystr.Length < 1 Then
                        mystr = "* Pymnt Type Dscnt *"
                    End If
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + totalLabelX, ypos, ystep)
                End If
            End If
            '   insert tips, if any
            If r.Table.Columns.Contains("TipAmt") Then
                mystr = "$" & Convert.ToDouble(r.Item("TipAmt").ToString).ToString("#,0.00")
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + amountX, ypos, 0)
                mystr = "Tip"
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + totalLabelX, ypos, ystep)
            End If

            '   insert Service Fee, if any
            If r.Table.Columns.Contains("RestSrvcFee") AndAlso Convert.ToDouble(r.Item("RestSrvcFee").ToString) > 0.001 Then

                ' The fee line is drawn only when the fee is above 0.001, so a zero fee leaves no
                ' line.
                mystr = "$" & Convert.ToDouble(r.Item("RestSrvcFee").ToString).ToString("#,0.00")
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + amountX, ypos, 0)
                mystr = "Delivery Fee"
                PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos + totalLabelX, ypos, ystep)
            End If

            '   insert line above total
            mystr = Config.LineAboveCashTotal
            PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, ystep)

            Dim TipAmt, PreTaxAmt, TotalAmt As Double
            If r.Table.Columns.Contains("TipAmt") Then
                TipAmt = Convert.ToDouble(r.Item("TipAmt"))
            End If
            TotalAmt = Convert.ToDouble(r.Item("TotalAmt"))

            '   insert total and grand total ($ portion only)
            Dim thisPayType As String = "UNKNOWN"
            Dim thisPayCode, thisPayDescription As String
            If r.Table.Columns.Contains("PaymentName") Then
                thisPayType = r.Item("PaymentName").ToString
            End If

            If r.Table.Columns.Contains("PaymentType") Then
                thisPayCode = r.Item("PaymentType").ToString
            End If

            If r.Table.Columns.Contains("PaymentDescription") Then
                thisPayDescription = r.Item("PaymentDescription").ToString
            End If
            ' Payment names longer than 10 characters are cut, so a 14-character name keeps only
            ' its first 10.
            If thisPayType.Length > 10 Then
                thisPayType = thisPayType.ToString.Substring(0, 10)
            End If

            mystr = "(" + thisPayType + ")" + Config.CashTotalString + ""
            ' The label and the grand total share one line in bold 16 point.
            PrintAUnit(ev, mystr, myDrawFontBold16, myDrawBrush, xpos, ypos, 0)
            mystr = "$" + TotalAmt.ToString("#,0.00")
            PrintAUnit(ev, mystr, myDrawFontBold16, myDrawBrush, xpos + amountX, ypos, ystep)

            '  insert card number
            If r.Table.Columns.Contains("CCNumber") Then
                ' A half-line gap comes before the card number.
                PrintBlankUnits(ev, ypos, ystep / 2)
                mystr = r.Item("CCNumber").ToString
                PrintAUnit(ev, mystr, myDrawFontBold16, myDrawBrush, xpos, ypos, ystep)
            End If

            '   insert line below credit card
            mystr = Config.LineBelowCashTotal
            PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, 0)

            '   Insert the merchant copy for card payments
            r = myDataSetToPrint.Tables(idxOrder).Rows(0)
            ' r.Item returns an Object, and the comparison with "CC" uses its text. A missing
            ' PaymentType column throws here. For card payments a ten-line blank unit follows: if
            ' it does not fit, the page ends and the merchant copy starts the next page, and
            ' otherwise it is just a gap.
            If r.Item("PaymentType") = "CC" Then
                'force a page throw
                PrintBlankUnits(ev, ypos, ystep * 10)

                '   insert global  reservationnumber / sequence
                If r.Table.Columns.Contains("OrderNumber") Then
                    mystr = r.Item("OrderNumber").ToString
                    If r.Table.Columns.Contains("OrderSequence") Then
                        mystr = "(#" + r.Item("OrderSequence").ToString + ")" + " " + mystr
                    End If
                    PrintAUnit(ev, mystr, myDrawFontBold16, myDrawBrush, xpos, ypos, ystep)
                End If

                PrintBlankUnits(ev, ypos, ystep / 2)

                'Insert the portion concerning the credit card
                mystr = "***Merchant Copy ***"
                ' The heading is followed by a two-line step.
                PrintAUnit(ev, mystr, myDrawFontBold16, myDrawBrush, xpos, ypos, ystep * 2)

                ' CC First and last name fields
                mystr = "First + Last Name"

                If r.Table.Columns.Contains("CCFName") Then
                    mystr = r.Item("CCFName").ToString
                End If
                If r.Table.Columns.Contains("CCLName") Then
                    mystr = mystr + " " + r.Item("CCLName").ToString
                End If
                PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, ystep)

                If r.Table.Columns.Contains("PaymentName") Then
                    mystr = r.Item("PaymentName").ToString
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos, ypos, ystep)
                End If
                ' Stays empty when ValidationAtSite is absent, and then both the card-number and
                ' expiry lines below are skipped.
                Dim validateAtSite = ""
                mystr = r.Item("CCNumber").ToString
                If r.Table.Columns.Contains("ValidationAtSite") Then
                    validateAtSite = r.Item("ValidationAtSite").ToString
                    If validateAtSite = "false" Then
                        ' When ValidationAtSite is "false", the full-number column replaces the
                        ' CCNumber text, and a value of "Error" is shown as a not-available note.
                        mystr = r.Item("CCFullNumber").ToString
                        If mystr = "Error" Then
                            mystr = "* Card Not Available *"
                        End If
                    End If
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos, ypos, ystep)
                End If
                If validateAtSite = "false" Then
                    mystr = "Exp Date Not Available"
                    If r.Table.Columns.Contains("CCExpDate") Then
                        ' Takes the characters at zero-based positions 5 and 6 as the month and
                        ' the first four as the year, so CCExpDate must be laid out year first, as
                        ' in yyyy-MM-dd. A shorter value makes Substring throw.
                        mystr = "Exp Date: " + r.Item("CCExpDate").ToString.Substring(5, 2) + "/" + r.Item("CCExpDate").ToString.Substring(0, 4)
                    End If
                    PrintAUnit(ev, mystr, myDrawFontBold12, myDrawBrush, xpos, ypos, ystep)
                End If
            End If
            ' A blank unit and a spaces-only text unit end the receipt with two lines of space
            ' below the last entry.
            PrintBlankUnits(ev, ypos, ystep)

            '   print a blank line at the end of the receipt
            mystr = "                    "
            PrintAUnit(ev, mystr, myDrawFont12, myDrawBrush, xpos, ypos, ystep)

        Catch ex As Exception
            ' Rethrows the same exception with its stack trace intact, and HasMorePages is not set
            ' on this path.
            Throw
        End Try
        ' Decides whether another page follows.
        ev.HasMorePages = NeedMorePages
        r = Nothing
    End Sub


End Class
