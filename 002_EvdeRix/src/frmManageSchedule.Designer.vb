<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManageSchedule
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
        Me.lblDays = New System.Windows.Forms.Label()
        Me.grdDays = New System.Windows.Forms.DataGridView()
        Me.lblSchedules = New System.Windows.Forms.Label()
        Me.grdSchedules = New System.Windows.Forms.DataGridView()
        Me.btnSaveDays = New System.Windows.Forms.Button()
        Me.btnSaveSchedules = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.grdDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSchedules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDays
        '
        Me.lblDays.AutoSize = True
        Me.lblDays.Location = New System.Drawing.Point(12, 9)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.Text = "Schedule of each day of the week"
        '
        'grdDays
        '
        Me.grdDays.AllowUserToAddRows = False
        Me.grdDays.AllowUserToDeleteRows = False
        Me.grdDays.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdDays.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdDays.Location = New System.Drawing.Point(12, 27)
        Me.grdDays.Name = "grdDays"
        Me.grdDays.RowHeadersVisible = False
        Me.grdDays.Size = New System.Drawing.Size(736, 60)
        Me.grdDays.TabIndex = 0
        '
        'lblSchedules
        '
        Me.lblSchedules.AutoSize = True
        Me.lblSchedules.Location = New System.Drawing.Point(12, 99)
        Me.lblSchedules.Name = "lblSchedules"
        Me.lblSchedules.Text = "Schedules"
        '
        'grdSchedules
        '
        Me.grdSchedules.AllowUserToDeleteRows = False
        Me.grdSchedules.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSchedules.Location = New System.Drawing.Point(12, 117)
        Me.grdSchedules.Name = "grdSchedules"
        Me.grdSchedules.Size = New System.Drawing.Size(736, 250)
        Me.grdSchedules.TabIndex = 1
        '
        'btnSaveDays
        '
        Me.btnSaveDays.Location = New System.Drawing.Point(388, 379)
        Me.btnSaveDays.Name = "btnSaveDays"
        Me.btnSaveDays.Size = New System.Drawing.Size(120, 30)
        Me.btnSaveDays.TabIndex = 2
        Me.btnSaveDays.Text = "Save Days"
        Me.btnSaveDays.UseVisualStyleBackColor = True
        '
        'btnSaveSchedules
        '
        Me.btnSaveSchedules.Location = New System.Drawing.Point(514, 379)
        Me.btnSaveSchedules.Name = "btnSaveSchedules"
        Me.btnSaveSchedules.Size = New System.Drawing.Size(128, 30)
        Me.btnSaveSchedules.TabIndex = 3
        Me.btnSaveSchedules.Text = "Save Schedules"
        Me.btnSaveSchedules.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(648, 379)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 30)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmManageSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(760, 421)
        Me.Controls.Add(Me.lblDays)
        Me.Controls.Add(Me.grdDays)
        Me.Controls.Add(Me.lblSchedules)
        Me.Controls.Add(Me.grdSchedules)
        Me.Controls.Add(Me.btnSaveDays)
        Me.Controls.Add(Me.btnSaveSchedules)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManageSchedule"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Weekly Schedule"
        CType(Me.grdDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSchedules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDays As System.Windows.Forms.Label
    Friend WithEvents grdDays As System.Windows.Forms.DataGridView
    Friend WithEvents lblSchedules As System.Windows.Forms.Label
    Friend WithEvents grdSchedules As System.Windows.Forms.DataGridView
    Friend WithEvents btnSaveDays As System.Windows.Forms.Button
    Friend WithEvents btnSaveSchedules As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
