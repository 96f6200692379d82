''' <summary>
''' A line of text that scrolls from right to left across the control, one step every
''' ScrollTimeInterval milliseconds, while the control is visible and has text.
''' </summary>
Public Class ucMarquee

    Private Const ScrollStep As Integer = 4

    ''' <summary>Milliseconds between two scroll steps.</summary>
    Public Property ScrollTimeInterval() As Integer
        Get
            Return tmrScroll.Interval
        End Get
        Set(ByVal value As Integer)
            If value > 0 Then tmrScroll.Interval = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Overrides Property Text() As String
        Get
            Return lblText.Text
        End Get
        Set(ByVal value As String)
            lblText.Text = value
            lblText.Left = Width
            RunScroll()
        End Set
    End Property

    Private Sub RunScroll()
        tmrScroll.Enabled = Visible AndAlso lblText.Text <> ""
    End Sub

    Private Sub ucMarquee_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        RunScroll()
    End Sub

    Private Sub tmrScroll_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrScroll.Tick
        If lblText.Right < 0 Then
            lblText.Left = Width
        Else
            lblText.Left -= ScrollStep
        End If
    End Sub

End Class
