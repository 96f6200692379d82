
''' <summary>
''' The restaurant's weekly schedule as the admin service holds it for Config.ClientLocationId:
''' the schedule of each day of the week (one row) and the schedule definitions (one row each,
''' new ones added in the grid's last row). Save Days sends the seven days; Save Schedules sends
''' each added or changed definition.
''' </summary>
Public Class frmManageSchedule

    Private dsSchedule As DataSet

    Private Sub frmManageSchedule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dsSchedule = New RestSchedule().FillRestSchedule(Config.AdminUsername, Config.AdminPassword, Config.ClientLocationId, Config.AdminWebServiceURL)
        dsSchedule.AcceptChanges()
        grdDays.DataSource = dsSchedule.Tables(1)
        grdSchedules.DataSource = dsSchedule.Tables(2)
        If Convert.ToString(dsSchedule.Tables(0).Rows(0)("Code")) <> "0" Then ShowResult(dsSchedule)
    End Sub

    Private Sub btnSaveDays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveDays.Click
        grdDays.EndEdit()
        BindingContext(dsSchedule.Tables(1)).EndCurrentEdit()
        Dim dr As DataRow = dsSchedule.Tables(1).Rows(0)
        Dim ds As DataSet = New RestSchedule().SaveRestCalSchedule(Config.AdminUsername, Config.AdminPassword, Config.ClientLocationId, Config.AdminWebServiceURL, _
            Convert.ToString(dr("MonSchedule")), Convert.ToString(dr("TueSchedule")), Convert.ToString(dr("WedSchedule")), Convert.ToString(dr("ThuSchedule")), _
            Convert.ToString(dr("FriSchedule")), Convert.ToString(dr("SatSchedule")), Convert.ToString(dr("SunSchedule")))
        ShowResult(ds)
    End Sub

    Private Sub btnSaveSchedules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSchedules.Click
        grdSchedules.EndEdit()
        BindingContext(dsSchedule.Tables(2)).EndCurrentEdit()
        Dim saved As Integer = 0
        For Each dr As DataRow In dsSchedule.Tables(2).Rows
            If dr.RowState = DataRowState.Added OrElse dr.RowState = DataRowState.Modified Then
                Dim ds As DataSet = New RestSchedule().SaveRestSchedule(Config.AdminUsername, Config.AdminPassword, Config.ClientLocationId, Config.AdminWebServiceURL, _
                    Convert.ToString(dr("RestScheduleId")), Convert.ToString(dr("Name")), Convert.ToString(dr("OT1")), Convert.ToString(dr("CT1")), _
                    Convert.ToString(dr("OT2")), Convert.ToString(dr("CT2")), Convert.ToString(dr("FirstDel")), Convert.ToString(dr("LastDel")), _
                    Convert.ToString(dr("FirstOrd")), Convert.ToString(dr("LastOrd")), Convert.ToString(dr("IsClosed")), Convert.ToString(dr("Active")))
                ' A definition the service refused stays changed, so the next Save sends it again.
                If ShowResult(ds) = "0" Then dr.AcceptChanges()
                saved += 1
            End If
        Next
        If saved = 0 Then MsgBox("No schedule has been changed.")
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>Shows the service's Code and Message from the first table of a reply and returns the Code.</summary>
    Private Function ShowResult(ByVal ds As DataSet) As String
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        MessageBox.Show("Code: " & Convert.ToString(dr("Code")) & vbNewLine & "Message: " & Convert.ToString(dr("Message")), Text)
        Return Convert.ToString(dr("Code"))
    End Function

End Class
