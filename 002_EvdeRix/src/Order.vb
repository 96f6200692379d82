' Holds a single order as a DataRow and builds or loads such rows. setOrder creates a row with
' OrderNumber, Status and QueueTime columns and stores it in OrderRow. GetOrderFromXML reads the
' order's own XML file, at the path returned by FileIO.RetrieveFile, and returns its first row, or
' Nothing when there is no file or no table.
Imports System.Data
Public Class Order

    Private m_DataRow As DataRow
    Public Sub New()

    End Sub

    Public Property OrderRow() As DataRow
        Get
            Return Me.m_DataRow
        End Get
        Set(ByVal value As DataRow)
            Me.m_DataRow = value
        End Set
    End Property

    Public Sub setOrder(ByVal OrderNumber As String, ByVal Status As String, ByVal QueueTime As DateTime)

        Dim dr As DataRow
        Dim dt As New DataTable

        dt.Columns.Add(New DataColumn("OrderNumber", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("Status", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("QueueTime", Type.GetType("System.DateTime")))


        ' NewRow gives a row with the table's three columns, but the row is never added to dt, so
        ' it stays detached.
        dr = dt.NewRow

        dr("OrderNumber") = OrderNumber
        dr("Status") = Status
        dr("QueueTime") = QueueTime


        Me.OrderRow = dr

    End Sub
    Public Shared Function GetOrderFromXML(ByVal sOrderNumber As String) As DataRow

        Dim oDs As New DataSet
        Dim sXMLFileName As String = String.Empty
        Dim oResultDr As DataRow

        sXMLFileName = FileIO.RetrieveFile(sOrderNumber, ".xml")

        If System.IO.File.Exists(sXMLFileName) Then
            oDs.ReadXml(sXMLFileName)
            If oDs.Tables.Count > 0 Then
                ' Only the first row of the first table is returned, and any further rows are
                ' ignored.
                oResultDr = oDs.Tables(0).Rows(0)
            Else
                oResultDr = Nothing
            End If
        Else
            oResultDr = Nothing
        End If
        Return oResultDr
    End Function
End Class
