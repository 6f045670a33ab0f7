Namespace Global.melralin.solutions.swfunctions

    Partial Class NotesEdit
        Inherits System.Windows.Forms.Form

        Friend WithEvents txtNote As System.Windows.Forms.TextBox
        Friend WithEvents pbOK As System.Windows.Forms.Button
        Friend WithEvents pbCancel As System.Windows.Forms.Button

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.txtNote = New System.Windows.Forms.TextBox
            Me.pbOK = New System.Windows.Forms.Button
            Me.pbCancel = New System.Windows.Forms.Button
            Me.SuspendLayout()
            '
            'txtNote
            '
            Me.txtNote.Location = New System.Drawing.Point(12, 12)
            Me.txtNote.MaxLength = 4000
            Me.txtNote.Multiline = True
            Me.txtNote.Name = "txtNote"
            Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            Me.txtNote.Size = New System.Drawing.Size(460, 240)
            Me.txtNote.TabIndex = 0
            '
            'pbOK
            '
            Me.pbOK.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.pbOK.Location = New System.Drawing.Point(316, 264)
            Me.pbOK.Name = "pbOK"
            Me.pbOK.Size = New System.Drawing.Size(75, 26)
            Me.pbOK.TabIndex = 1
            Me.pbOK.Text = "OK"
            '
            'pbCancel
            '
            Me.pbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.pbCancel.Location = New System.Drawing.Point(397, 264)
            Me.pbCancel.Name = "pbCancel"
            Me.pbCancel.Size = New System.Drawing.Size(75, 26)
            Me.pbCancel.TabIndex = 2
            Me.pbCancel.Text = "Cancel"
            '
            'NotesEdit
            '
            Me.CancelButton = Me.pbCancel
            Me.ClientSize = New System.Drawing.Size(484, 302)
            Me.Controls.Add(Me.pbCancel)
            Me.Controls.Add(Me.pbOK)
            Me.Controls.Add(Me.txtNote)
            Me.Name = "NotesEdit"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Visit Notes"
            Me.ResumeLayout(False)
        End Sub

    End Class

End Namespace
