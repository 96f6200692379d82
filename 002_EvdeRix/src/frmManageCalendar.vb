
''' <summary>
''' The restaurant's open-day calendar: the previous, this and next year's masks as the admin
''' service holds them for Config.ClientLocationId, each editable and saved back together.
''' </summary>
Public Class frmManageCalendar

    Private Sub frmManageCalendar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblPrevYear.Text = "Previous Year (" & (Now.Year - 1) & ")"
        lblThisYear.Text = "This Year (" & Now.Year & ")"
        lblNextYear.Text = "Next Year (" & (Now.Year + 1) & ")"

        Dim ds As DataSet = New RestCalendar().FillRestCalendar(Config.AdminUsername, Config.AdminPassword, Config.ClientLocationId, Config.AdminWebServiceURL)
        Dim drCal As DataRow = ds.Tables(1).Rows(0)
        txtPrevYearMask.Text = Convert.ToString(drCal("PrevYearMask"))
        txtThisYearMask.Text = Convert.ToString(drCal("ThisYearMask"))
        txtNextYearMask.Text = Convert.ToString(drCal("NextYearMask"))
        If Convert.ToString(ds.Tables(0).Rows(0)("Code")) <> "0" Then ShowResult(ds)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim ds As DataSet = New RestCalendar().SaveRestCalendar(Config.AdminUsername, Config.AdminPassword, Config.ClientLocationId, Config.AdminWebServiceURL, _
            txtThisYearMask.Text.Trim, txtPrevYearMask.Text.Trim, txtNextYearMask.Text.Trim)
        ShowResult(ds)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>Shows the service's Code and Message from the first table of a reply.</summary>
    Private Sub ShowResult(ByVal ds As DataSet)
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        MessageBox.Show("Code: " & Convert.ToString(dr("Code")) & vbNewLine & "Message: " & Convert.ToString(dr("Message")), Text)
    End Sub

End Class
