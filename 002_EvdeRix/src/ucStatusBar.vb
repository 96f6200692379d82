''' <summary>
''' The status line at the foot of the main window: lblStatus carries the order and connection
''' messages, lblPrinterServer names the printer server in use (empty for the live one).
''' </summary>
Public Class ucStatusBar

End Class
