' Opens the confirm-orders form for the chosen system after loading that system's config version
' from app settings, then closes this chooser. On load, an existing ConfigSettings.xml skips the
' choice entirely.
Imports System.Configuration

Public Class frmChooseSystem
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Index 0 reads the "ConfigVersion" key and index 1 reads "EVRAVEXConfigVersion"; with no
        ' selection (-1) nothing happens.
        Select Case cmbSystems.SelectedIndex
            Case 0
                frmConfirmOrders.XMLVersion = ConfigurationManager.AppSettings("ConfigVersion")
                ' AppSettings gives Nothing for a missing key, so the message shows and this form
                ' stays open.
                If frmConfirmOrders.XMLVersion = Nothing Then
                    Label2.Text = "Config File Not Found." + vbNewLine + "Please call 555-0100" + vbNewLine + "or eMail at: contact@support.example"
                    Label2.Visible = True
                    Exit Sub
                Else
                    Label2.Visible = False
                End If
                ' XMLVersion is assigned before Show, so it is already set when that form opens.
                frmConfirmOrders.Show()
                Me.Close()
            Case 1
                frmConfirmOrders.XMLVersion = ConfigurationManager.AppSettings("EVRAVEXConfigVersion")
                If frmConfirmOrders.XMLVersion = Nothing Then
                    Label2.Text = "Config File Not Found." + vbNewLine + "Please call 555-0100" + vbNewLine + "or eMail at: contact@support.example"
                    Label2.Visible = True
                    Exit Sub
                Else
                    Label2.Visible = False
                End If
                frmConfirmOrders.Show()
                Me.Close()
        End Select
    End Sub

    Private Sub frmChooseSystem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objConfirmOrder As New frmConfirmOrders
        objConfirmOrder.IsAlreadyRunning()
        ' The config file's presence skips the choice, so XMLVersion is not assigned on this path.
        If IO.File.Exists(CommonClass.GetDataStartupPath() & "\CONFIG\ConfigSettings.xml") Then
            frmConfirmOrders.Show()
            Me.Close()
        Else
            ' Setting index 0 on an empty list would throw, hence the count check.
            If cmbSystems.Items.Count > 0 Then
                cmbSystems.SelectedIndex = 0
            End If
            Me.CenterToScreen()
        End If
    End Sub
End Class
