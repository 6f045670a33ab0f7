Partial Class KioskFlow

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents mmuLastPatients As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents mmuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents mmuImportEclipsePatientFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents PnlMain As melralin.solutions.swWindowControls.swPanel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imgListSmall As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents mmuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents mmuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mmuChangePassword As System.Windows.Forms.MenuItem
    Friend WithEvents mmuPreferences As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem34 As System.Windows.Forms.MenuItem
    Friend WithEvents pnlTitle As melralin.solutions.swWindowControls.swPanel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents mmuActivities As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents mmuAdministration As System.Windows.Forms.MenuItem
    Friend WithEvents mmuAdminWorkflow As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mmuAdminContacts As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mmuAdminEmployees As System.Windows.Forms.MenuItem
    Friend WithEvents mmuAdminOffices As System.Windows.Forms.MenuItem
    Friend WithEvents mmuAdminProviders As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mmuAdminReporting As System.Windows.Forms.MenuItem
    Friend WithEvents mmuAdminSecurity As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents mmuAdminImportExport As System.Windows.Forms.MenuItem
    Friend WithEvents pnlPrevNext As melralin.solutions.swWindowControls.swPanel
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents pnlNavigation As melralin.solutions.swWindowControls.swPanel
    Friend WithEvents cmbWorkflows As System.Windows.Forms.ComboBox
    Friend WithEvents WfTreeControl As melralin.solutions.workflow.wfTreeControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents picLogoRight As System.Windows.Forms.PictureBox
    Friend WithEvents picLogoLeft As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(KioskFlow))
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.mmuLastPatients = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.mmuHelp = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.mmuImportEclipsePatientFile = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.PnlMain = New melralin.solutions.swWindowControls.swPanel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnPrev = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.mmuFileExit = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.mmuFile = New System.Windows.Forms.MenuItem
        Me.mmuChangePassword = New System.Windows.Forms.MenuItem
        Me.mmuPreferences = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem34 = New System.Windows.Forms.MenuItem
        Me.pnlTitle = New melralin.solutions.swWindowControls.swPanel
        Me.lblInstructions = New System.Windows.Forms.Label
        Me.picLogoRight = New System.Windows.Forms.PictureBox
        Me.picLogoLeft = New System.Windows.Forms.PictureBox
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.mmuActivities = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.mmuAdministration = New System.Windows.Forms.MenuItem
        Me.mmuAdminWorkflow = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mmuAdminContacts = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mmuAdminEmployees = New System.Windows.Forms.MenuItem
        Me.mmuAdminOffices = New System.Windows.Forms.MenuItem
        Me.mmuAdminProviders = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mmuAdminReporting = New System.Windows.Forms.MenuItem
        Me.mmuAdminSecurity = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mmuAdminImportExport = New System.Windows.Forms.MenuItem
        Me.pnlPrevNext = New melralin.solutions.swWindowControls.swPanel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.pnlNavigation = New melralin.solutions.swWindowControls.swPanel
        Me.cmbWorkflows = New System.Windows.Forms.ComboBox
        Me.WfTreeControl = New melralin.solutions.workflow.wfTreeControl
        Me.pnlTitle.SuspendLayout()
        Me.pnlPrevNext.SuspendLayout()
        Me.pnlNavigation.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 6
        Me.MenuItem6.Text = "&About"
        '
        'MenuItem36
        '
        Me.MenuItem36.Index = -1
        Me.MenuItem36.Text = ""
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 4
        Me.MenuItem18.Text = "License Info"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 5
        Me.MenuItem19.Text = "-"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 3
        Me.MenuItem13.Text = "-"
        '
        'MenuItem32
        '
        Me.MenuItem32.Index = 14
        Me.MenuItem32.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem33})
        Me.MenuItem32.Text = "Audits"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 0
        Me.MenuItem33.Text = "View Logon Audits"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 0
        Me.MenuItem16.Text = "Treatment Categories"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 1
        Me.MenuItem20.Text = "Treatments"
        '
        'mmuLastPatients
        '
        Me.mmuLastPatients.Index = -1
        Me.mmuLastPatients.Text = "&Current Patients"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 1
        Me.MenuItem12.Text = "&Help Index"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 2
        Me.MenuItem17.Text = "Search"
        '
        'mmuHelp
        '
        Me.mmuHelp.Index = -1
        Me.mmuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem12, Me.MenuItem17, Me.MenuItem13, Me.MenuItem18, Me.MenuItem19, Me.MenuItem6})
        Me.mmuHelp.Text = "&Help"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.MenuItem1.Text = "Contents"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 4
        Me.MenuItem28.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem29})
        Me.MenuItem28.Text = "Export"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 0
        Me.MenuItem29.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem30})
        Me.MenuItem29.Text = "Eclipse"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 0
        Me.MenuItem30.Text = "Billing"
        '
        'mmuImportEclipsePatientFile
        '
        Me.mmuImportEclipsePatientFile.Index = 0
        Me.mmuImportEclipsePatientFile.Text = "Patient File"
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 1
        Me.MenuItem27.Text = "Single Patient"
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.SystemColors.Control
        Me.PnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PnlMain.Location = New System.Drawing.Point(0, 80)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(1036, 334)
        Me.PnlMain.TabIndex = 29
        Me.PnlMain.ZPanelType = 1
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.BackColor = System.Drawing.SystemColors.Control
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNext.Location = New System.Drawing.Point(628, 5)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(144, 67)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Text = "Next"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.btnNext, "Move one screen forward")
        '
        'btnPrev
        '
        Me.btnPrev.BackColor = System.Drawing.SystemColors.Control
        Me.btnPrev.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrev.Image = CType(resources.GetObject("btnPrev.Image"), System.Drawing.Image)
        Me.btnPrev.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPrev.Location = New System.Drawing.Point(24, 5)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(144, 67)
        Me.btnPrev.TabIndex = 0
        Me.btnPrev.Text = "Previous"
        Me.btnPrev.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.btnPrev, "Move one screen back")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancel.Location = New System.Drawing.Point(884, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(144, 67)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Cancel this session")
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(48, 48)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Teal
        '
        'imgListSmall
        '
        Me.imgListSmall.ImageSize = New System.Drawing.Size(32, 28)
        Me.imgListSmall.TransparentColor = System.Drawing.Color.Teal
        '
        'ImageList2
        '
        Me.ImageList2.ImageSize = New System.Drawing.Size(25, 25)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        '
        'MenuItem31
        '
        Me.MenuItem31.Index = 5
        Me.MenuItem31.Text = "-"
        '
        'mmuFileExit
        '
        Me.mmuFileExit.Index = 6
        Me.mmuFileExit.Text = "&Exit"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 0
        Me.MenuItem25.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmuImportEclipsePatientFile, Me.MenuItem27})
        Me.MenuItem25.Text = "Eclipse"
        '
        'mmuFile
        '
        Me.mmuFile.Index = -1
        Me.mmuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmuChangePassword, Me.mmuPreferences, Me.MenuItem22, Me.MenuItem24, Me.MenuItem28, Me.MenuItem31, Me.mmuFileExit})
        Me.mmuFile.Text = "&File"
        '
        'mmuChangePassword
        '
        Me.mmuChangePassword.Index = 0
        Me.mmuChangePassword.Text = "Change Password"
        '
        'mmuPreferences
        '
        Me.mmuPreferences.Index = 1
        Me.mmuPreferences.Text = "Preferences"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 2
        Me.MenuItem22.Text = "-"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 3
        Me.MenuItem24.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem25})
        Me.MenuItem24.Text = "Import"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 13
        Me.MenuItem21.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem16, Me.MenuItem20})
        Me.MenuItem21.Text = "Treatment Configuration"
        '
        'MenuItem34
        '
        Me.MenuItem34.Index = 1
        Me.MenuItem34.Text = "Show Daily Visits"
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.Transparent
        Me.pnlTitle.Controls.Add(Me.lblInstructions)
        Me.pnlTitle.Controls.Add(Me.picLogoRight)
        Me.pnlTitle.Controls.Add(Me.picLogoLeft)
        Me.pnlTitle.Controls.Add(Me.Splitter2)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(1036, 80)
        Me.pnlTitle.TabIndex = 27
        Me.pnlTitle.ZPanelType = 1
        '
        'lblInstructions
        '
        Me.lblInstructions.BackColor = System.Drawing.Color.White
        Me.lblInstructions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstructions.Location = New System.Drawing.Point(152, 0)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(732, 77)
        Me.lblInstructions.TabIndex = 3
        Me.lblInstructions.Text = "Welcome"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picLogoRight
        '
        Me.picLogoRight.BackColor = System.Drawing.Color.White
        Me.picLogoRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.picLogoRight.Location = New System.Drawing.Point(884, 0)
        Me.picLogoRight.Name = "picLogoRight"
        Me.picLogoRight.Size = New System.Drawing.Size(152, 77)
        Me.picLogoRight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picLogoRight.TabIndex = 4
        Me.picLogoRight.TabStop = False
        '
        'picLogoLeft
        '
        Me.picLogoLeft.BackColor = System.Drawing.Color.White
        Me.picLogoLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.picLogoLeft.Location = New System.Drawing.Point(0, 0)
        Me.picLogoLeft.Name = "picLogoLeft"
        Me.picLogoLeft.Size = New System.Drawing.Size(152, 77)
        Me.picLogoLeft.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLogoLeft.TabIndex = 2
        Me.picLogoLeft.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.SystemColors.Control
        Me.Splitter2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Enabled = False
        Me.Splitter2.Location = New System.Drawing.Point(0, 77)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(1036, 3)
        Me.Splitter2.TabIndex = 1
        Me.Splitter2.TabStop = False
        '
        'mmuActivities
        '
        Me.mmuActivities.Index = -1
        Me.mmuActivities.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem35, Me.MenuItem34})
        Me.mmuActivities.Text = "&Activities"
        '
        'MenuItem35
        '
        Me.MenuItem35.Index = 0
        Me.MenuItem35.Text = "Check In/Out"
        '
        'mmuAdministration
        '
        Me.mmuAdministration.Index = -1
        Me.mmuAdministration.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmuAdminWorkflow, Me.MenuItem23, Me.MenuItem11, Me.MenuItem2, Me.mmuAdminContacts, Me.MenuItem26, Me.MenuItem14, Me.mmuAdminEmployees, Me.mmuAdminOffices, Me.mmuAdminProviders, Me.MenuItem3, Me.MenuItem8, Me.MenuItem7, Me.MenuItem21, Me.MenuItem32})
        Me.mmuAdministration.Text = "A&dministration"
        '
        'mmuAdminWorkflow
        '
        Me.mmuAdminWorkflow.Index = 0
        Me.mmuAdminWorkflow.Text = "WorxFlow"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 1
        Me.MenuItem23.Text = "WorxPhrase"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 2
        Me.MenuItem11.Text = "-"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "Case Types"
        '
        'mmuAdminContacts
        '
        Me.mmuAdminContacts.Index = 4
        Me.mmuAdminContacts.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4, Me.MenuItem9})
        Me.mmuAdminContacts.Text = "Contacts"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 0
        Me.MenuItem4.Text = "Insurance"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.Text = "Referral Providers"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 5
        Me.MenuItem26.Text = "Billing Codes"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 6
        Me.MenuItem14.Text = "Diagnostic Codes"
        '
        'mmuAdminEmployees
        '
        Me.mmuAdminEmployees.Index = 7
        Me.mmuAdminEmployees.Text = "Employees"
        '
        'mmuAdminOffices
        '
        Me.mmuAdminOffices.Index = 8
        Me.mmuAdminOffices.Text = "Offices"
        '
        'mmuAdminProviders
        '
        Me.mmuAdminProviders.Index = 9
        Me.mmuAdminProviders.Text = "Providers"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 10
        Me.MenuItem3.Text = "Visit Reasons"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 11
        Me.MenuItem8.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 12
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem10, Me.mmuAdminReporting, Me.mmuAdminSecurity, Me.MenuItem5, Me.MenuItem15, Me.mmuAdminImportExport})
        Me.MenuItem7.Text = "System Configuration"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 0
        Me.MenuItem10.Text = "Defaults"
        '
        'mmuAdminReporting
        '
        Me.mmuAdminReporting.Index = 1
        Me.mmuAdminReporting.Text = "Reports"
        '
        'mmuAdminSecurity
        '
        Me.mmuAdminSecurity.Index = 2
        Me.mmuAdminSecurity.Text = "Security"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.Text = "-"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 4
        Me.MenuItem15.Text = "Backup / Restore"
        '
        'mmuAdminImportExport
        '
        Me.mmuAdminImportExport.Index = 5
        Me.mmuAdminImportExport.Text = "Import/Export"
        '
        'pnlPrevNext
        '
        Me.pnlPrevNext.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlPrevNext.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrevNext.Controls.Add(Me.btnCancel)
        Me.pnlPrevNext.Controls.Add(Me.btnNext)
        Me.pnlPrevNext.Controls.Add(Me.btnPrev)
        Me.pnlPrevNext.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPrevNext.Location = New System.Drawing.Point(0, 414)
        Me.pnlPrevNext.Name = "pnlPrevNext"
        Me.pnlPrevNext.Size = New System.Drawing.Size(1036, 80)
        Me.pnlPrevNext.TabIndex = 28
        Me.pnlPrevNext.ZPanelType = 1
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter1.Location = New System.Drawing.Point(224, 80)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 334)
        Me.Splitter1.TabIndex = 26
        Me.Splitter1.TabStop = False
        '
        'pnlNavigation
        '
        Me.pnlNavigation.BackColor = System.Drawing.Color.White
        Me.pnlNavigation.Controls.Add(Me.cmbWorkflows)
        Me.pnlNavigation.Controls.Add(Me.WfTreeControl)
        Me.pnlNavigation.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlNavigation.Location = New System.Drawing.Point(0, 80)
        Me.pnlNavigation.Name = "pnlNavigation"
        Me.pnlNavigation.Size = New System.Drawing.Size(224, 334)
        Me.pnlNavigation.TabIndex = 25
        Me.pnlNavigation.ZPanelType = 1
        '
        'cmbWorkflows
        '
        Me.cmbWorkflows.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbWorkflows.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWorkflows.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWorkflows.Location = New System.Drawing.Point(0, 0)
        Me.cmbWorkflows.Name = "cmbWorkflows"
        Me.cmbWorkflows.Size = New System.Drawing.Size(224, 26)
        Me.cmbWorkflows.TabIndex = 4
        '
        'WfTreeControl
        '
        Me.WfTreeControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WfTreeControl.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WfTreeControl.ImageIndex = -1
        Me.WfTreeControl.Location = New System.Drawing.Point(0, 28)
        Me.WfTreeControl.Name = "WfTreeControl"
        Me.WfTreeControl.SelectedImageIndex = -1
        Me.WfTreeControl.Size = New System.Drawing.Size(224, 305)
        Me.WfTreeControl.TabIndex = 5
        '
        'KioskFlow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.ClientSize = New System.Drawing.Size(1036, 494)
        Me.ControlBox = False
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlNavigation)
        Me.Controls.Add(Me.PnlMain)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.pnlPrevNext)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KioskFlow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "WorxFlow"
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlPrevNext.ResumeLayout(False)
        Me.pnlNavigation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
