' Lets the user view and edit stored connection settings and timeouts. ReadConfig must run first,
' because the fields are filled from the shared Config values. Timeouts are kept in milliseconds
' but shown and entered in minutes. On save, input is checked, blank fields leave the stored
' values unchanged, minutes are converted back to milliseconds, and Config.SaveConfigSettings
' persists everything.
Imports System.Configuration
Public Class frmEditConfigSettings


    Private Sub frmEditConfigSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iMin As Long = 0
        Call ReadConfig()

        ' Converts the stored milliseconds to whole minutes; assigning to a Long rounds, so 300000
        ' shows as 5 and 90000 (1.5) shows as 2.
        iMin = Val(Config.TotalTimeOut) / (60 * 1000)
        txtUserId.Text = Config.UserId
        txtPassword.Text = Config.Password
        ' The machine id is read fresh from drive C on each load, not from Config; an empty result
        ' is logged but the form still opens.
        txtMachineId.Text = GetHardDiskSerialNo("C")
        If txtMachineId.Text = vbNullString Then
            Call UpdateErrorLog("Failed to get Machine Identifier: Configuration Setting")
        End If
        txtTTO.Text = iMin
        iMin = Val(Config.WTO) / (60 * 1000)
        txtWTO.Text = iMin
        txtUserId.Focus()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim oCfg As Configuration
        oCfg = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)

        If MessageBox.Show("Do you want to save changes ?", "Confirmation", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            ' Only non-blank timeout fields are checked, since a blank field means keep the
            ' current value.
            If txtTTO.Text.Trim <> "" Then
                If IsNumeric(txtTTO.Text.Trim) = False Then
                    MsgBox("Total Time Out should be numeric")
                    Exit Sub
                End If
            End If
            If txtWTO.Text.Trim <> "" Then
                If IsNumeric(txtWTO.Text.Trim) = False Then
                    MsgBox("Warning Time Out should be numeric")
                    Exit Sub
                End If
            End If
            ' The order check runs only when both timeouts are given, and equal values such as 5
            ' and 5 pass.
            If txtWTO.Text.Trim <> "" And txtTTO.Text.Trim <> "" Then
                If Val(txtWTO.Text.Trim) > Val(txtTTO.Text.Trim) Then
                    MsgBox("Warning Time Out must be less than Total Time Out")
                    Exit Sub
                End If
            End If
            If txtUserId.Text.Trim <> "" Then
                Config.UserId = txtUserId.Text.Trim
            End If
            If txtPassword.Text.Trim <> "" Then
                Config.Password = txtPassword.Text.Trim
            End If
            If txtMachineId.Text.Trim <> "" Then
                Config.ClientMachineId = txtMachineId.Text.Trim
            End If
            ' Val's result is rounded to a whole Long before conversion, so entering 2 stores
            ' 120000.
            If txtTTO.Text.Trim <> "" Then Config.TotalTimeOut = ConvertToMilliSeconds(Val(txtTTO.Text))
            If txtWTO.Text.Trim <> "" Then Config.WTO = ConvertToMilliSeconds(Val(txtWTO.Text))
            Try

                Config.SaveConfigSettings()
                Me.Close()
            Catch ex As ConfigurationErrorsException
                MessageBox.Show("The configuration file could not be written to.- or -The configuration file has changed", "Confirmation", MessageBoxButtons.YesNo)
                Me.Close()

            End Try

            
        End If

    End Sub

    Private Function ConvertToMilliSeconds(ByVal iMin As Long) As Long
        ConvertToMilliSeconds = iMin * 60 * 1000
    End Function

End Class
