Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Threading.Thread
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Windows.Forms.Form
Imports System.ComponentModel
Imports Microsoft.Win32
Imports ZipForge
Imports System.Security.Cryptography
Imports System.Security
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports RestAdminClient
Imports jabber
Imports jabber.client
Imports RestAdminBL.XMLMethods
Imports RestAdminBL.CommonTasks

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmConfirmOrders
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; on the finalizer path
        ' disposing is False and they are left alone. The base call runs on both paths so the
        ' window handle is always freed.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents bgwShowDateTime As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwPrinterStatus As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmrPrinterStatus As System.Windows.Forms.Timer
    Friend WithEvents chkStop As System.Windows.Forms.CheckBox
    Friend WithEvents TrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblOrderCounter As System.Windows.Forms.Label
    Friend WithEvents lblOldOrders As System.Windows.Forms.Label
    Friend WithEvents grdOldOrders As System.Windows.Forms.DataGridView
    Friend WithEvents bgwShowOldOrders As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnPrintOrder As System.Windows.Forms.Button
    Friend WithEvents btnShowOrder As System.Windows.Forms.Button
    Friend WithEvents bgwSendToPrinter As System.ComponentModel.BackgroundWorker
    Friend WithEvents TrayMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StartReceiving As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopReceiving As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitApplication As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrIMMsgStatus As System.Windows.Forms.Timer
    Friend WithEvents tmrPollOnRequest As System.Windows.Forms.Timer
    Friend WithEvents tmrInternetConn As System.Windows.Forms.Timer
    Friend WithEvents UcMarquee1 As RestAdminClient.ucMarquee
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

    Dim strOldPrinter As String = ""
    Dim numOfCopies As Integer = 0
    ''' <summary>
    ''' Win32 call that returns True when the system reports a connection and writes the connection
    ''' flags into lpSFlags. dwReserved must be passed as 0.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpSFlags As Integer, ByVal dwReserved As Integer) As Boolean
    ''' <summary>
    ''' Shared, so one stack serves every instance of this form. The non-generic Stack holds Object
    ''' items, which must be cast when popped, and the last item pushed is the first returned.
    ''' </summary>
    Public Shared StatusStack As New Stack
    Public Shared strCurDate As String  ' string to save the last opened date in the app
    ''' <summary>
    ''' Shared across all instances, so a second form would overwrite the same order text.
    ''' </summary>
    Public Shared strHTML As String = "" 'Gets the copy of the order that needs to be printed
    Public Shared copyHTML As String = ""
    Public Shared XMLVersion As String = ""
    Dim IERegKey As Microsoft.Win32.RegistryKey
    Dim IEMainKey As Microsoft.Win32.RegistryKey


    Dim header As String
    Dim footer As String
    Dim margin_bottom As String
    Dim margin_left As String
    Dim margin_right As String
    Dim margin_top As String
    Dim print_background As String

    ''' <summary>
    ''' Shared and empty until a poll stores a value.
    ''' </summary>
    Shared strLastPolled As String = ""
    Shared intNoOfOrdersinLast7days As Integer = 0
    ''' <summary>
    ''' Shared, so it defaults to 0 and any instance that changes it changes it for all.
    ''' </summary>
    Public Shared intCurOrderCnt As Integer ' Count of active orders currently on display
    
    ' LCS-IM - will store the number of messages it has taken - used for closerest,openrest and pollonrequest
    Private NoofMessages As Integer = 0
    Private blnCheckLoopGoing As Boolean = False
    'following variable is used for the incoming IM messages and seting those flags statements are checked in CheckLoop event
    Private strIMCommand As String = ""
    Private strIMBroadcast As String = ""
    Private strIMOrderId As String = ""
    Dim PolledTillNow As Integer = 0
    Dim blnPrintWOConnectivity As Boolean = True
    Dim jid As jabber.JID
    ''' <summary>
    ''' Field initializers run before the constructor body, so the client exists before
    ''' InitializeComponent. WithEvents lets Handles clauses attach to its events.
    ''' </summary>
    Private WithEvents jabberClient1 As JabberClient = New JabberClient()


    Private m_ConfirmationCodeFromXML As String
    Public OrderFormFlag As Boolean = False

    ' Flag that returns the Current Status of the Printer 
    Public PrinterStateCode As Integer = 0

    ' Flag That contains the number of Orders the Server is holding at the moment
    Public OrderCounter As Integer = 0

    ''' <summary>
    ''' Takes no arguments. chkboxdelegate stays Nothing until it is assigned, and invoking it while
    ''' Nothing throws a NullReferenceException.
    ''' </summary>
    Public Delegate Sub StopReceivingOrder()
    ' Delegate Instance
    Public chkboxdelegate As StopReceivingOrder

    ' Contains the current status of a order sent to the 
    ' printer - If it has been printed or not
    Dim IsOrderPrinted As Boolean = True

    ' A Global object for the print queue
    Dim PrinterQueue As New Queue

    ''' <summary>
    ''' InitializeComponent must run before any control is used, because every WithEvents control
    ''' field is Nothing until it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
