' Sends files and HTML to a printer and reads the state of the configured printer through WMI
' queries on Win32_Printer and Win32_PrintJob. Text files are drawn page by page through a
' PrintDocument. PDFs go to an external reader process that is watched until its job shows up in
' the spooler. HTML is loaded into a WebBrowser, which prints on the Windows default printer. For
' that, PrintHtmlString switches the Windows default printer and the Internet Explorer page setup
' before the page loads, and PrintHTML puts both back once the last pending page has printed. The
' shared fields hold the values to restore between those two calls.
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Windows.Forms.WebBrowser
Imports System.Management

Public Class Printer

#Region "  WIN32 API Calls  "
    <DllImport("kernel32", EntryPoint:="WriteProfileStringA", ExactSpelling:=True, SetLastError:=True, CharSet:=CharSet.Ansi)> _
Private Shared Function WriteProfileString( _
 <MarshalAs(UnmanagedType.VBByRefStr)> _
  ByRef lpszSection As String, _
   <MarshalAs(UnmanagedType.VBByRefStr)> _
    ByRef lpszKeyName As String, _
     <MarshalAs(UnmanagedType.VBByRefStr)> _
      ByRef lpszString As String) _
       As Long
    End Function

    <DllImport("user32", EntryPoint:="SendMessageA", ExactSpelling:=True, SetLastError:=True, CharSet:=CharSet.Ansi)> _
     Private Shared Function SendMessage( _
       ByVal hwnd As Long, _
        ByVal wMsg As Long, _
         ByVal wParam As Long, _
          <MarshalAs(UnmanagedType.VBByRefStr)> _
           ByRef lparam As String) _
            As Long
    End Function
#End Region

    ''' <summary>
    ''' Broadcast target, so every top-level window receives the settings-change message that
    ''' SetDefaultPrinter sends.
    ''' </summary>
    Const HWND_BROADCAST As Long = &HFFFF&
    ''' <summary>
    ''' Tells the windows it reaches that a section of the profile settings changed, so they reload
    ''' the default printer.
    ''' </summary>
    Const WM_WININICHANGE As Long = &H1A
    ''' <summary>
    ''' Windows default printer saved by the first pending HTML print. It is cleared to "" after the
    ''' restore, and ChangeWindowsPrinter ignores "".
    ''' </summary>
    Private Shared strOldPrinter As String = ""
    ''' <summary>
    ''' Page-setup registry key opened by PrintHtmlString and written again by PrintHTML, so it must
    ''' stay set between the two calls.
    ''' </summary>
    Private Shared IERegKey As RegistryKey

    ''' <summary>
    ''' Header, footer and margin values to write back to the page-setup key once all pending HTML
    ''' prints are done.
    ''' </summary>
    Private Shared hdr, ftr, bMrgn, lMrgn, tMrgn, rMrgn As String
    ''' <summary>
    ''' HTML prints whose DocumentCompleted handler has not run yet. Only the first saves the
    ''' default printer and page setup, and only the last puts them back.
    ''' </summary>
    Private Shared pendingPrints As Integer
    ''' <summary>
    ''' Set by PrintTextFile before printing and read by pd_PrintPage for each page, so both must be
    ''' set before pd.Print runs.
    ''' </summary>
    Private printFont As System.Drawing.Font
    Private streamToPrint As StreamReader

    ''' <summary>
    ''' PrintDocument has no case for POSFile, so a file of that type is not printed.
    ''' </summary>
    Enum PrintFileType
        TextFile = 0
        PDFFile = 1
        POSFile = 2
    End Enum

#Region "Get Printer Status"

    ''' <summary>
    ''' Builds a status text from the last matching printer by running three Select Case blocks in
    ''' turn, so a later match overrides an earlier one. For example, PrinterState 5 gives "Printer
    ''' out of paper...", but DetectedErrorState 9 on the same printer turns it into "Offline...".
    ''' The WorkOffline text is likewise replaced by any matched state. Returns "" when no printer
    ''' is configured, when nothing matches, or when the query fails.
    ''' </summary>
    Public Shared Function GetPrinterStatus(ByRef PrinterStateCode As Integer) As String
        If Not IsNothing(Config.DefaultPrinter) Then
            ' Backslashes and single quotes are escaped so that a network name such as
            ' \\server\queue stays a valid WQL string literal.
            Dim PrinterQuery As New ObjectQuery("SELECT PrinterState, DetectedErrorState, ExtendedDetectedErrorState,WorkOffline FROM Win32_Printer WHERE DeviceID = '" & Config.DefaultPrinter.Replace("\", "\\").Replace("'", "\'") & "'")
            Dim queryResults As New ManagementObjectSearcher(New ManagementScope, PrinterQuery)

            Dim strStatus As String = ""
            Try
                For Each currentObject As ManagementObject In queryResults.Get
                    If Convert.ToBoolean(currentObject.Properties("WorkOffline").Value) Then
                        strStatus = "Printer is offline..."
                    End If
                    ' The raw state code is handed back through the ByRef parameter even when none
                    ' of the cases below matches it.
                    PrinterStateCode = Convert.ToInt32(currentObject.Properties("PrinterState").Value)

                    Select Case Convert.ToString(PrinterStateCode)
                        Case "1", "1025" 'Printer Paused
                            strStatus = "Printer Paused..."

                        Case "3" 'Printer Deleting
                            strStatus = "Pending Deletion..."

                        Case "2" 'Printer Error
                            strStatus = "Printer Error..."

                        Case "4" 'Printer Paper Jam
                            strStatus = "Printer Paper Jam..."

                        Case "5" 'Printer Paper Out
                            strStatus = "Printer out of paper..."

                        Case "7" 'Printer Paper Problem
                            strStatus = "Printer Paper Problem..."

                        Case "8" 'Printer Offline
                            strStatus = "Printer Offline..."

                        Case "11", "1024" 'Printer Printing
                            strStatus = "Printing..."

                        Case "1026", "1028", "1029", "1030" 'Printer Stopped
                            strStatus = "Printer Stopped..."

                        Case "12", "2048" 'Printer Output Bin Full
                            strStatus = "Output Bin Full..."

                        Case "13", "4096" 'Printer Not Available
                            strStatus = "Printer Not Available..."

                        Case "18", "131072" 'Printer Toner Low
                            strStatus = "Toner Low..."

                        Case "19", "262144" 'Printer No Toner
                            strStatus = "No Toner..."

                        Case "20", "524288" 'Printer Page Punt
                            strStatus = "Page Punt..."

                        Case "21", "1048576" 'Printer User Intervention
                            strStatus = "User Intervention..."

                        Case "22", "2097152" 'Printer Out of Memory
                            strStatus = "Out Of Memory..."

                        Case "23", "4194304" 'Printer Door Open
                            strStatus = "Door Open..."

                    End Select
                    Select Case Convert.ToString(currentObject.Properties("DetectedErrorState").Value)
                        Case "3" 'Low Paper
                            strStatus = "Low Paper..."

                        Case "4" 'Paper Out
                            strStatus = "Printer out of paper..."

                        Case "5" 'Low Toner
                            strStatus = "Low Toner..."

                        Case "6" 'No Toner
                            strStatus = "No Toner..."

                        Case "7" 'Door Open
                            strStatus = "Door Open..."

                        Case "8" 'Jammed
                            strStatus = "Jammed..."

                        Case "9" 'Offline
                            strStatus = "Offline..."

                        Case "10" 'Service requested
                            strStatus = "Service Requested..."

                        Case "11" 'Output Bin Full
                            strStatus = "Output Bin Full..."

                    End Select
                    Select Case Convert.ToString(currentObject.Properties("ExtendedDetectedErrorState").Value)
                        Case "12" 'Cannot Print page
                            strStatus = "Cannot Print Order..."

                        Case "13" 'User Intervention Required
                            strStatus = "User Intervention Required..."

                        Case "14" 'Printer Out of Memory
                            strStatus = "Printer Out of Memory..."

                        Case "15" 'Server-Unknown
                            strStatus = "Server Unknown..."

                    End Select
                Next
            Catch ex As Exception
                CreateErrorLog(ex)
                Return ""
            End Try
            Return strStatus
        Else
            Return ""
        End If
    End Function

#End Region

    ''' <summary>
    ''' Looks the printer up in WMI and, if a port or driver was found, stores name, port and driver
    ''' in Config and saves it. An unknown name leaves both strings "" and returns False. After an
    ''' exception the error is logged and the function returns the Boolean default, False.
    ''' </summary>
    Public Function SetDefaultPrinter(ByVal PrinterName As String) As Boolean
        Dim PortName As String = ""
        Dim DriverName As String = ""

        Try
            Dim PrinterPortQuery As New ObjectQuery("SELECT DriverName, PortName FROM Win32_Printer WHERE DeviceID = '" & PrinterName.Replace("\", "\\").Replace("'", "\'") & "'")
            Dim queryResults As New ManagementObjectSearcher(New ManagementScope, PrinterPortQuery)

            For Each currentObject As ManagementObject In queryResults.Get
                PortName = Convert.ToString(currentObject.Properties("PortName").Value)
                DriverName = Convert.ToString(currentObject.Properties("DriverName").Value)
            Next

            If (PortName.Length <> 0 Or DriverName.Length <> 0) Then
                Config.DefaultPrinter = PrinterName
                Config.DefaultPrinterPort = PortName
                Config.DefaultPrinterDriver = DriverName
                Config.SaveConfigSettings()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            CreateErrorLog(ex)
        End Try
    End Function

    ''' <summary>
    ''' A file that does not exist is skipped without a message. Errors from either print path are
    ''' logged here.
    ''' </summary>
    Public Sub PrintDocument(ByVal FilePath As String, ByVal DocumentType As PrintFileType)
        Try
            If Not File.Exists(FilePath) Then Exit Sub

            Select Case DocumentType
                Case PrintFileType.PDFFile
                    PrintPDF(FilePath)

                Case PrintFileType.TextFile
                    PrintTextFile(FilePath)

            End Select

        Catch ex As Exception
            CreateErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With no configured printer, the user picks one in a dialog and it is stored through
    ''' SetDefaultPrinter. If the dialog is cancelled or storing fails, printerReady stays False and
    ''' a message box is shown instead.
    ''' </summary>
    Private Sub PrintPDF(ByVal FileName As String)
        Dim pdfReaderExe As String = "AcroRd32.exe"
        Dim printerReady As Boolean

        If Config.DefaultPrinter Is Nothing Then
            Try
                Dim prtDialog As System.Windows.Forms.PrintDialog = New System.Windows.Forms.PrintDialog()
                If prtDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    printerReady = SetDefaultPrinter(prtDialog.PrinterSettings.PrinterName)
                End If
            Catch ex As Exception
                printerReady = False
                CreateErrorLog(ex)
            End Try
        Else
            printerReady = True
        End If

        If printerReady Then
            Dim pdfReaderProcess As Process = New Process
            pdfReaderProcess.StartInfo.FileName = pdfReaderExe
            ' The file and printer name are each wrapped in quotes so paths and printer names with
            ' spaces reach the reader as single arguments.
            pdfReaderProcess.StartInfo.Arguments = "/h /t """ & FileName & """ """ & Convert.ToString(Config.DefaultPrinter) & """"
            pdfReaderProcess.StartInfo.UseShellExecute = True
            pdfReaderProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            pdfReaderProcess.StartInfo.CreateNoWindow = True

            Try
                pdfReaderProcess.Start()

                ' Polls the spooler for up to 16 passes, one second apart. On each pass every
                ' job's Document value is compared with the bare file name, which is the text
                ' after the last backslash. A match waits five more seconds and ends the polling.
                ' Without a match the loop runs all 16 passes.
                Dim pollCount As Integer = 0

                Dim querySet As New ObjectQuery("SELECT Document FROM Win32_PrintJob")
                Dim queryResults As New ManagementObjectSearcher(New ManagementScope, querySet)

                While pollCount <= 15
                    For Each job As ManagementObject In queryResults.Get
                        For Each jobProperty As PropertyData In job.Properties
                            If jobProperty.Value = FileName.Substring(FileName.LastIndexOf("\") + 1) Then
                                Threading.Thread.Sleep(5000)
                                Exit While
                            End If
                        Next
                    Next

                    pollCount += 1
                    Threading.Thread.Sleep(1000)
                End While

                ' Gives the reader eight more seconds to close by itself, then ends it so no
                ' hidden reader stays running.
                pdfReaderProcess.WaitForExit(8000)

                If pdfReaderProcess.HasExited = False Then
                    pdfReaderProcess.Kill()
                End If

            Catch ex As Exception
                CreateErrorLog(ex)
            End Try
        Else
            System.Windows.Forms.MessageBox.Show("An error occured while setting the default printer for the application." & vbNewLine & "Please try again.", "Error!!!")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Writes the HTML to temp.htm in the startup folder with ASCII encoding, so any non-ASCII
    ''' character becomes "?". The file is then read back and printed with 0.75 margins on all
    ''' sides.
    ''' </summary>
    Public Shared Sub PrintWebPage(ByVal strHTML As String)
        Dim objByteArr() As Byte
        Dim objStream As FileStream
        Dim strFilePath As String = Path.Combine(Application.StartupPath, "temp.htm")

        objByteArr = New System.Text.ASCIIEncoding().GetBytes(strHTML)
        If Not IsNothing(objByteArr) Then
            objStream = New FileStream(strFilePath, FileMode.Create, FileAccess.ReadWrite)

            'Write file into disk from stream
            objStream.Write(objByteArr, 0, objByteArr.Length)
            objStream.Close()
        End If


        If System.IO.File.Exists(strFilePath) Then
            Try
                ' The page is rendered by PrintHtmlString, which prints on the station printer.
                Dim objDoc As New Printer()
                objDoc.PrintHtmlString(File.ReadAllText(strFilePath), "0.750000")

                ' The temporary file is deleted only when PrintHtmlString returns without error.
                System.IO.File.Delete(strFilePath)
            Catch ex As Exception
                CreateErrorLog(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The reader is opened first so that pd_PrintPage can pull lines from it. The inner Finally
    ''' closes it even when choosing or printing fails. The outer Catch logs a failure to open the
    ''' file.
    ''' </summary>
    Private Sub PrintTextFile(ByVal FileName As String)
        Try
            streamToPrint = New StreamReader(FileName)
            Try
                Dim bolResult As Boolean

                If Config.DefaultPrinter Is Nothing Then
                    Try
                        Dim prtDialog As System.Windows.Forms.PrintDialog = New System.Windows.Forms.PrintDialog()
                        If prtDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            bolResult = SetDefaultPrinter(prtDialog.PrinterSettings.PrinterName)
                        End If
                    Catch ex As Exception
                        bolResult = False
                        CreateErrorLog(ex)
                    End Try
                Else
                    bolResult = True
                End If

                If bolResult Then
                    ' pd.Print raises PrintPage once per page and returns after the last one, so
                    ' the font can be disposed right after it.
                    printFont = New System.Drawing.Font("Arial", 10)
                    Dim pd As System.Drawing.Printing.PrintDocument = New System.Drawing.Printing.PrintDocument()
                    pd.PrinterSettings.PrinterName = Config.DefaultPrinter
                    AddHandler pd.PrintPage, AddressOf pd_PrintPage
                    pd.Print()
                    printFont.Dispose()
                End If
            Catch ex As Exception
                CreateErrorLog(ex)
            Finally
                streamToPrint.Close()
            End Try
        Catch ex As Exception
            CreateErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills one page with as many lines as fit in the margin height, taking lines from the shared
    ''' reader. For example, a margin height of 900 and a font height of 15 allow 60 lines. Unread
    ''' text stays in the reader for the next page.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = ev.MarginBounds.Left
        Dim topMargin As Single = ev.MarginBounds.Top
        Dim line As String = Nothing

        linesPerPage = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)
        While count < linesPerPage
            line = streamToPrint.ReadLine()
            If line Is Nothing Then
                Exit While
            End If
            yPos = topMargin + (count * printFont.GetHeight(ev.Graphics))
            ev.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
            count += 1
        End While

        'If more lines exist, print another page.
        If Not line Is Nothing Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If
    End Sub

#Region "  Windows Printing Section  "
    ''' <summary>
    ''' Returns the DeviceID of the last printer WMI reports as default, or "" when none is marked
    ''' default.
    ''' </summary>
    Public Shared Function GetWindowsDefaultPrinter() As String
        Dim PrinterQuery As New ObjectQuery("SELECT DeviceId, Default FROM Win32_Printer WHERE Default = True")
        Dim queryResults As New ManagementObjectSearcher(New ManagementScope, PrinterQuery)

        Dim strPrinter As String = ""
        Try
            For Each mo As ManagementObject In queryResults.Get
                strPrinter = mo.Properties("DeviceID").Value
            Next
            Return strPrinter
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Saves the current Windows default printer (only when no print is pending) and then makes the
    ''' configured printer the default, because WebBrowser.Print uses the Windows default. Setting
    ''' DocumentText loads the page without blocking, and PrintHTML finishes the job when
    ''' DocumentCompleted fires.
    ''' </summary>
    Public Sub PrintHtmlString(ByVal strHTML As String, ByVal margin As String)
        'If strHTML is nothing then return
        If IsNothing(strHTML) Then Exit Sub

        If pendingPrints = 0 Then strOldPrinter = GetWindowsDefaultPrinter()
        ChangeWindowsPrinter(Config.DefaultPrinter)
        Try
            Dim objDoc As New WebBrowser()
            ' Opened writable because the header, footer and margins are changed here and put back
            ' later.
            IERegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup", True)

            If pendingPrints > 0 Then
                ' An earlier print has not finished, so its saved values are the ones to restore.
            ElseIf IERegKey IsNot Nothing Then
                hdr = IERegKey.GetValue("header", 0)
                ftr = IERegKey.GetValue("footer", 0)
                lMrgn = IERegKey.GetValue("margin_left", 0)
                rMrgn = IERegKey.GetValue("margin_right", 0)
                tMrgn = IERegKey.GetValue("margin_top", 0)
                bMrgn = IERegKey.GetValue("margin_bottom", 0)
            Else
                ' When the page-setup key does not exist yet, it is created, and fixed header,
                ' footer and 0.75 margins are kept as the values to write back.
                Dim MyReg As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer", True)
                IERegKey = MyReg.CreateSubKey("PageSetup")
                ftr = "&u&b&d"
                hdr = "&w&bPage &p of &P"
                lMrgn = "0.750000"
                rMrgn = "0.750000"
                tMrgn = "0.750000"
                bMrgn = "0.750000"

            End If
            ' Blank header and footer plus the requested margins apply to every page printed until
            ' PrintHTML restores the saved values.
            IERegKey.SetValue("header", "")
            IERegKey.SetValue("footer", "")
            IERegKey.SetValue("margin_left", margin)
            IERegKey.SetValue("margin_right", margin)
            IERegKey.SetValue("margin_top", margin)
            IERegKey.SetValue("margin_bottom", margin)

            ' The handler is attached and the counter raised before DocumentText is set, so the
            ' completion that lowers the counter always has a matching increase.
            AddHandler objDoc.DocumentCompleted, AddressOf PrintHTML
            pendingPrints += 1
            objDoc.DocumentText = strHTML
        Catch ex As Exception
            ' Only when no other print is pending is the saved default printer put back before the
            ' error goes to the caller.
            If pendingPrints = 0 Then ChangeWindowsPrinter(strOldPrinter)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Lowers the counter before printing, so the last completed page sees zero. That page writes
    ''' the saved page setup back to the registry.
    ''' </summary>
    Private Sub PrintHTML(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
        Dim objDoc As WebBrowser = CType(sender, WebBrowser)
        pendingPrints -= 1
        Try
            objDoc.Print()

            If pendingPrints = 0 Then
                IERegKey.SetValue("header", hdr)
                IERegKey.SetValue("footer", ftr)
                IERegKey.SetValue("margin_left", lMrgn)
                IERegKey.SetValue("margin_right", rMrgn)
                IERegKey.SetValue("margin_top", tMrgn)
                IERegKey.SetValue("margin_bottom", bMrgn)
            End If
            objDoc.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs even when Print throws, so the Windows default printer is always restored once
            ' no prints are left.
            If pendingPrints = 0 Then
                ChangeWindowsPrinter(strOldPrinter)
                strOldPrinter = ""
            End If
        End Try
    End Sub

    ''' <summary>
    ''' An empty name is skipped, which makes a restore with nothing saved do nothing.
    ''' </summary>
    Public Sub ChangeWindowsPrinter(ByVal PrinterName As String)
        Try
            If PrinterName <> "" Then
                SetDefaultPrinter(PrinterName, "", "")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes "name,driver,port" as the Device value in the windows section of the profile
    ''' settings. From ChangeWindowsPrinter, driver and port are empty, for example "\\srv\Lbl,,".
    ''' The broadcast then makes running programs reread the default printer.
    ''' </summary>
    Private Sub SetDefaultPrinter( _
ByVal PrinterName As String, ByVal DriverName As String, _
ByVal PrinterPort As String)
        Try
            Dim myValue As String = PrinterName & "," & _
             DriverName & "," & PrinterPort
            WriteProfileString("windows", "Device", myValue)
            SendMessage(HWND_BROADCAST, WM_WININICHANGE, 0, "windows")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
