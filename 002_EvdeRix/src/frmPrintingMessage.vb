''' <summary>
''' The "Printing..." notice shown modally (its default instance) while an order prints. It
''' closes itself tmrClose.Interval milliseconds after each showing.
''' </summary>
Public Class frmPrintingMessage

    Private Sub frmPrintingMessage_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then
            tmrClose.Start()
        Else
            tmrClose.Stop()
        End If
    End Sub

    Private Sub tmrClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        tmrClose.Stop()
        Close()
    End Sub

End Class
