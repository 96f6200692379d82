Imports System.Drawing.Printing
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

''' <summary>
''' Stand-in for IE's WebBrowser control (System.Windows.Forms.WebBrowser), which under Mono never
''' raises DocumentCompleted and cannot print. Compiled into EvdeRix, so the forms' WebBrowser is
''' this one. Setting DocumentText raises DocumentCompleted from the creating thread's message
''' loop, as IE does; Print sends the page's text (tags dropped, one page per page-break-before)
''' to the Windows default printer.
''' </summary>
Public Class WebBrowser
    Implements IDisposable

    Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler

    Private ReadOnly loader As New System.Windows.Forms.Timer With {.Interval = 1}
    Private html As String = ""
    Private pages As Queue(Of Queue(Of String))
    Private ReadOnly font As New Font(FontFamily.GenericMonospace, 10)

    ''' <summary>IE's install makes the page setup keys that the callers save and write back around printing.</summary>
    Shared Sub New()
        Dim ie As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Internet Explorer")
        Dim setup As RegistryKey = ie.CreateSubKey("PageSetup")
        Dim defaults As String() = {"header", "&w&bPage &p of &P", "footer", "&u&b&d", "margin_left", "0.750000", _
            "margin_right", "0.750000", "margin_top", "0.750000", "margin_bottom", "0.750000"}
        For i As Integer = 0 To defaults.Length - 1 Step 2
            If setup.GetValue(defaults(i)) Is Nothing Then setup.SetValue(defaults(i), defaults(i + 1))
        Next
        Dim main As RegistryKey = ie.CreateSubKey("Main")
        If main.GetValue("Print_Background") Is Nothing Then main.SetValue("Print_Background", "no")
    End Sub

    Public Sub New()
        AddHandler loader.Tick, AddressOf Loaded
    End Sub

    Public Property DocumentText() As String
        Get
            Return html
        End Get
        Set(ByVal value As String)
            html = value
            loader.Start()
        End Set
    End Property

    Private Sub Loaded(ByVal sender As Object, ByVal e As EventArgs)
        loader.Stop()
        RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(New Uri("about:blank")))
    End Sub

    ''' <summary>The page as text: head, styles and scripts dropped, blocks and rows one line each, cells apart.</summary>
    Private Shared Function TextLines(ByVal part As String) As Queue(Of String)
        Dim text As String = Regex.Replace(part, "<(head|style|script)\b.*?</\1\s*>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        text = Regex.Replace(text, "<br\s*/?>|</(p|div|tr|h\d|li|table)\s*>", vbLf, RegexOptions.IgnoreCase)
        text = Regex.Replace(text, "</t[dh]\s*>", "   ", RegexOptions.IgnoreCase)
        text = System.Net.WebUtility.HtmlDecode(Regex.Replace(text, "<[^>]*>", ""))
        Return New Queue(Of String)(From line In text.Split(ControlChars.Lf) Select l = Regex.Replace(line, "\s+", " ").Trim() Where l.Length > 0)
    End Function

    Public Sub Print()
        pages = New Queue(Of Queue(Of String))(From part In Regex.Split(html, "(?=<[^>]*page-break-before:\s*always)", RegexOptions.IgnoreCase) Select TextLines(part))
        Using doc As New PrintDocument()
            Dim name As String = Printer.GetWindowsDefaultPrinter()
            If name <> "" Then doc.PrinterSettings.PrinterName = name
            AddHandler doc.PrintPage, AddressOf PrintPage
            doc.Print()
        End Using
    End Sub

    Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim y As Single = e.MarginBounds.Top
        Dim lines As Queue(Of String) = pages.Peek()
        While lines.Count > 0 AndAlso y + font.GetHeight(e.Graphics) <= e.MarginBounds.Bottom
            e.Graphics.DrawString(lines.Dequeue(), font, Brushes.Black, e.MarginBounds.Left, y)
            y += font.GetHeight(e.Graphics)
        End While
        If lines.Count = 0 Then pages.Dequeue()
        e.HasMorePages = pages.Count > 0
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        loader.Dispose()
        font.Dispose()
    End Sub
End Class
