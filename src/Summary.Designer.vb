Namespace Global.melralin.solutions.summary

    Partial Class Summary
        Inherits System.Windows.Forms.Form

        Friend WithEvents lblPatient As System.Windows.Forms.Label
        Friend WithEvents lblCase As System.Windows.Forms.Label
        Friend WithEvents lstVisits As System.Windows.Forms.ListBox
        Friend WithEvents pbClose As System.Windows.Forms.Button

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lblPatient = New System.Windows.Forms.Label
            Me.lblCase = New System.Windows.Forms.Label
            Me.lstVisits = New System.Windows.Forms.ListBox
            Me.pbClose = New System.Windows.Forms.Button
            Me.SuspendLayout()
            '
            'lblPatient
            '
            Me.lblPatient.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblPatient.Location = New System.Drawing.Point(12, 9)
            Me.lblPatient.Name = "lblPatient"
            Me.lblPatient.Size = New System.Drawing.Size(360, 24)
            Me.lblPatient.TabIndex = 0
            '
            'lblCase
            '
            Me.lblCase.Location = New System.Drawing.Point(12, 36)
            Me.lblCase.Name = "lblCase"
            Me.lblCase.Size = New System.Drawing.Size(360, 20)
            Me.lblCase.TabIndex = 1
            '
            'lstVisits
            '
            Me.lstVisits.Location = New System.Drawing.Point(12, 60)
            Me.lstVisits.Name = "lstVisits"
            Me.lstVisits.Size = New System.Drawing.Size(360, 160)
            Me.lstVisits.TabIndex = 2
            '
            'pbClose
            '
            Me.pbClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.pbClose.Location = New System.Drawing.Point(297, 230)
            Me.pbClose.Name = "pbClose"
            Me.pbClose.Size = New System.Drawing.Size(75, 26)
            Me.pbClose.TabIndex = 3
            Me.pbClose.Text = "Close"
            '
            'Summary
            '
            Me.CancelButton = Me.pbClose
            Me.ClientSize = New System.Drawing.Size(384, 268)
            Me.Controls.Add(Me.pbClose)
            Me.Controls.Add(Me.lstVisits)
            Me.Controls.Add(Me.lblCase)
            Me.Controls.Add(Me.lblPatient)
            Me.Name = "Summary"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Summary"
            Me.ResumeLayout(False)
        End Sub

    End Class

End Namespace
