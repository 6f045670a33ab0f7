Partial Class YesNoCancel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pbYes As melralin.solutions.swWindowControls.swButtonGeneric
    Friend WithEvents pbNo As melralin.solutions.swWindowControls.swButtonGeneric
    Friend WithEvents pbCancel As melralin.solutions.swWindowControls.swButtonGeneric
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(YesNoCancel))
        Me.pbYes = New melralin.solutions.swWindowControls.swButtonGeneric
        Me.pbNo = New melralin.solutions.swWindowControls.swButtonGeneric
        Me.pbCancel = New melralin.solutions.swWindowControls.swButtonGeneric
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'pbYes
        '
        Me.pbYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.pbYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pbYes.Image = CType(resources.GetObject("pbYes.Image"), System.Drawing.Image)
        Me.pbYes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pbYes.Location = New System.Drawing.Point(24, 48)
        Me.pbYes.Name = "pbYes"
        Me.pbYes.Size = New System.Drawing.Size(376, 64)
        Me.pbYes.TabIndex = 4
        Me.pbYes.Text = "             Yes, These notes are complete"
        Me.pbYes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbNo
        '
        Me.pbNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.pbNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pbNo.Image = CType(resources.GetObject("pbNo.Image"), System.Drawing.Image)
        Me.pbNo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pbNo.Location = New System.Drawing.Point(24, 136)
        Me.pbNo.Name = "pbNo"
        Me.pbNo.Size = New System.Drawing.Size(376, 64)
        Me.pbNo.TabIndex = 5
        Me.pbNo.Text = "             No, Flag these notes for follow up later"
        Me.pbNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbCancel
        '
        Me.pbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.pbCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pbCancel.Image = CType(resources.GetObject("pbCancel.Image"), System.Drawing.Image)
        Me.pbCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pbCancel.Location = New System.Drawing.Point(24, 224)
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.Size = New System.Drawing.Size(376, 64)
        Me.pbCancel.TabIndex = 6
        Me.pbCancel.Text = "             Cancel. Oops didn't mean to exit workflow"
        Me.pbCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(64, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(304, 32)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Is This Note Complete?"
        '
        'YesNoCancel
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 310)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pbCancel)
        Me.Controls.Add(Me.pbNo)
        Me.Controls.Add(Me.pbYes)
        Me.Name = "YesNoCancel"
        Me.Text = "Visit Validation"
        Me.ResumeLayout(False)

    End Sub

End Class
