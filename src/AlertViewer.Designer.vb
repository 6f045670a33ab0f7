Namespace Global.melralin.solutions.chirowrite.patient

    Partial Class AlertViewer
        Inherits System.Windows.Forms.Form

        Friend WithEvents txtAlert As System.Windows.Forms.TextBox
        Friend WithEvents pbClose As System.Windows.Forms.Button

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.txtAlert = New System.Windows.Forms.TextBox
            Me.pbClose = New System.Windows.Forms.Button
            Me.SuspendLayout()
            '
            'txtAlert
            '
            Me.txtAlert.Location = New System.Drawing.Point(12, 12)
            Me.txtAlert.Multiline = True
            Me.txtAlert.Name = "txtAlert"
            Me.txtAlert.ReadOnly = True
            Me.txtAlert.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            Me.txtAlert.Size = New System.Drawing.Size(360, 160)
            Me.txtAlert.TabIndex = 0
            '
            'pbClose
            '
            Me.pbClose.Location = New System.Drawing.Point(297, 184)
            Me.pbClose.Name = "pbClose"
            Me.pbClose.Size = New System.Drawing.Size(75, 26)
            Me.pbClose.TabIndex = 1
            Me.pbClose.Text = "Close"
            '
            'AlertViewer
            '
            Me.ClientSize = New System.Drawing.Size(384, 222)
            Me.Controls.Add(Me.pbClose)
            Me.Controls.Add(Me.txtAlert)
            Me.Name = "AlertViewer"
            Me.Text = "Patient Alert"
            Me.ResumeLayout(False)
        End Sub

    End Class

End Namespace
