' Groups five public string fields for one request, with no validation or behavior.
Option Explicit On

Public Class POSCatcherRequest
    Public OrderId As String
    Public POSOrderNumber As String
    Public CommandName As String
    Public POSType As String
    Public AdminTokenId As String
End Class
