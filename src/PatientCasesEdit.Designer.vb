Namespace Global.melralin.solutions.chirowrite.patient

    Partial Class PatientCasesEdit
        Inherits System.Windows.Forms.Form

        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents txtDescription As System.Windows.Forms.TextBox
        Friend WithEvents pbSave As System.Windows.Forms.Button
        Friend WithEvents pbCancel As System.Windows.Forms.Button

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.Label1 = New System.Windows.Forms.Label
            Me.txtDescription = New System.Windows.Forms.TextBox
            Me.pbSave = New System.Windows.Forms.Button
            Me.pbCancel = New System.Windows.Forms.Button
            Me.SuspendLayout()
            '
            'Label1
            '
            Me.Label1.Location = New System.Drawing.Point(12, 12)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(100, 20)
            Me.Label1.TabIndex = 0
            Me.Label1.Text = "Case description"
            '
            'txtDescription
            '
            Me.txtDescription.Location = New System.Drawing.Point(12, 36)
            Me.txtDescription.MaxLength = 255
            Me.txtDescription.Name = "txtDescription"
            Me.txtDescription.Size = New System.Drawing.Size(360, 20)
            Me.txtDescription.TabIndex = 1
            '
            'pbSave
            '
            Me.pbSave.Location = New System.Drawing.Point(216, 68)
            Me.pbSave.Name = "pbSave"
            Me.pbSave.Size = New System.Drawing.Size(75, 26)
            Me.pbSave.TabIndex = 2
            Me.pbSave.Text = "Save"
            '
            'pbCancel
            '
            Me.pbCancel.Location = New System.Drawing.Point(297, 68)
            Me.pbCancel.Name = "pbCancel"
            Me.pbCancel.Size = New System.Drawing.Size(75, 26)
            Me.pbCancel.TabIndex = 3
            Me.pbCancel.Text = "Cancel"
            '
            'PatientCasesEdit
            '
            Me.ClientSize = New System.Drawing.Size(384, 106)
            Me.Controls.Add(Me.pbCancel)
            Me.Controls.Add(Me.pbSave)
            Me.Controls.Add(Me.txtDescription)
            Me.Controls.Add(Me.Label1)
            Me.Name = "PatientCasesEdit"
            Me.Text = "Edit Case"
            Me.ResumeLayout(False)
        End Sub

    End Class

End Namespace
