<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManageCalendar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPrevYear = New System.Windows.Forms.Label()
        Me.txtPrevYearMask = New System.Windows.Forms.TextBox()
        Me.lblThisYear = New System.Windows.Forms.Label()
        Me.txtThisYearMask = New System.Windows.Forms.TextBox()
        Me.lblNextYear = New System.Windows.Forms.Label()
        Me.txtNextYearMask = New System.Windows.Forms.TextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPrevYear
        '
        Me.lblPrevYear.AutoSize = True
        Me.lblPrevYear.Location = New System.Drawing.Point(12, 9)
        Me.lblPrevYear.Name = "lblPrevYear"
        Me.lblPrevYear.Text = "Previous Year"
        '
        'txtPrevYearMask
        '
        Me.txtPrevYearMask.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.txtPrevYearMask.Location = New System.Drawing.Point(12, 27)
        Me.txtPrevYearMask.Multiline = True
        Me.txtPrevYearMask.Name = "txtPrevYearMask"
        Me.txtPrevYearMask.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPrevYearMask.Size = New System.Drawing.Size(560, 80)
        Me.txtPrevYearMask.TabIndex = 0
        '
        'lblThisYear
        '
        Me.lblThisYear.AutoSize = True
        Me.lblThisYear.Location = New System.Drawing.Point(12, 117)
        Me.lblThisYear.Name = "lblThisYear"
        Me.lblThisYear.Text = "This Year"
        '
        'txtThisYearMask
        '
        Me.txtThisYearMask.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.txtThisYearMask.Location = New System.Drawing.Point(12, 135)
        Me.txtThisYearMask.Multiline = True
        Me.txtThisYearMask.Name = "txtThisYearMask"
        Me.txtThisYearMask.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtThisYearMask.Size = New System.Drawing.Size(560, 80)
        Me.txtThisYearMask.TabIndex = 1
        '
        'lblNextYear
        '
        Me.lblNextYear.AutoSize = True
        Me.lblNextYear.Location = New System.Drawing.Point(12, 225)
        Me.lblNextYear.Name = "lblNextYear"
        Me.lblNextYear.Text = "Next Year"
        '
        'txtNextYearMask
        '
        Me.txtNextYearMask.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.txtNextYearMask.Location = New System.Drawing.Point(12, 243)
        Me.txtNextYearMask.Multiline = True
        Me.txtNextYearMask.Name = "txtNextYearMask"
        Me.txtNextYearMask.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNextYearMask.Size = New System.Drawing.Size(560, 80)
        Me.txtNextYearMask.TabIndex = 2
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(366, 335)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 30)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(472, 335)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 30)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmManageCalendar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(584, 377)
        Me.Controls.Add(Me.lblPrevYear)
        Me.Controls.Add(Me.txtPrevYearMask)
        Me.Controls.Add(Me.lblThisYear)
        Me.Controls.Add(Me.txtThisYearMask)
        Me.Controls.Add(Me.lblNextYear)
        Me.Controls.Add(Me.txtNextYearMask)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManageCalendar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Restaurant Calendar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPrevYear As System.Windows.Forms.Label
    Friend WithEvents txtPrevYearMask As System.Windows.Forms.TextBox
    Friend WithEvents lblThisYear As System.Windows.Forms.Label
    Friend WithEvents txtThisYearMask As System.Windows.Forms.TextBox
    Friend WithEvents lblNextYear As System.Windows.Forms.Label
    Friend WithEvents txtNextYearMask As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
