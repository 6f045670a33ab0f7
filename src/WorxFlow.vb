' Runs a workflow screen. A combo box of workflow rows feeds a tree control, and each tree click
' saves the form that is open, then loads the next screen's form by reflection from an assembly
' file and docks it in the main panel. The constructor stores its panels, combo box and navigation
' buttons in global variables. Load reads the current visit date, selects the requested workflow,
' steps into it, and then opens patient alerts. Closing saves the open form, may ask whether the
' visit note is complete and updates the visit and check-in rows, and the Closing handler restores
' the workflow filter.
Option Strict On
Option Explicit On 
Imports System.Reflection
Imports melralin.solutions.workflow.wfInterface
Imports Melralin.Solutions.swfrmWfStandard
Imports melralin.solutions.globals.swglobals
Imports melralin.solutions.workflow.wfdata
Imports melralin.solutions.workflow.wfTreeControl
Imports melralin.solutions.[class].dbhelper.dbHelper
Imports melralin.solutions.[class].dbhelper
Imports melralin.solutions.globals
Imports System.Data.SqlClient
Imports Melralin.Solutions.swfrmBase
Imports melralin.solutions.swfunctions.swfunctions

Public Class WorxFlow
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Type of the last child form loaded; once it is set, WfShowWindow clears PnlMain before
    ''' adding the next form.
    ''' </summary>
    Dim CurrentWfWindow As Type
    Dim oView As Object
    ''' <summary>
    ''' Child form docked in PnlMain. It stays Nothing until the first screen is shown, and it is
    ''' reset to Nothing when an assembly fails to load; Save, ResetForm and FormDataErase are
    ''' called on it.
    ''' </summary>
    Public OpenWfWindow As swfrmWfStandard.swfrmWfStandard
    Dim _WfId As Integer 'Variable to save the workflow id selected from the list to be shown
    Dim _Height As Integer
    Dim _Width As Integer
    ''' <summary>
    ''' Stays False through the constructor and Load, so combo selection changes made then only
    ''' populate the tree without expanding or focusing it.
    ''' </summary>
    Dim bLoadComplete As Boolean = False
    Public Sub New(ByVal WfId As Integer)
        InitializeComponent()

        ' Positive ids and -1 hide rows whose wf_id is zero or below and publish btnDefaults as
        ' the global apply-defaults button. An id of 0 or below -1 leaves every row listed, so
        ' those rows can be selected.
        If WfId > 0 Or WfId = -1 Then
            dsWorkFlow.Tables("workflows").DefaultView.RowFilter = "wf_id > 0"
            gApplyDefaultsButton = btnDefaults
        Else
            dsWorkFlow.Tables("workflows").DefaultView.RowFilter = ""
        End If

        cmbWorkflows.DataSource = dsWorkFlow.Tables("workflows").DefaultView

        cmbWorkflows.DisplayMember = "name"
        cmbWorkflows.ValueMember = "wf_id"

        AddHandler WfTreeControl.WfClicked, AddressOf Me.WfClicked
        WfTreeControl.HideSelection = False
        ' The layout controls are kept in globals so code outside this form can reach them. The
        ' BringToFront calls set the docking order: PnlMain is brought forward last, so it is
        ' docked last and fills the space the title and navigation panels leave.
        gWfPnlMain = PnlMain
        gWfPnlPrevNext = pnlPrevNext
        gWfPnlNavigation = pnlNavigation
        gWfSplitter1 = Splitter1
        gWfPnlTitle = pnlTitle
        gCmbWorkflows = cmbWorkflows
        gBtnWfNext = btnNext
        gBtnWfPrev = btnPrev
        gWfPnlNavigation.Visible = True
        gWfSplitter1.Visible = True
        gWfSplitter1.BringToFront()
        gWfPnlTitle.Visible = True
        gWfPnlTitle.BringToFront()
        gWfPnlMain.Visible = True
        gWfPnlMain.BringToFront()
        _WfId = WfId
        ' Size comes from the screen holding the MDI client. For example, a 1920 by 1080 screen
        ' gives a form 1912 wide and 950 high.
        _Height = Screen.GetBounds(gMdiClientWindowHandle).Height
        _Width = Screen.GetBounds(gMdiClientWindowHandle).Width
        Me.Height = _Height - 130
        Me.Width = _Width - 8
        If Not gEraseScreenAllowed Then
            pbEraseScreen.Visible = False
        End If
        If gDualTreatmentAreas Then
            pnlNavigation.Width = pnlNavigation.Width - 25

        End If

        ' BtnClear has no Handles clause, so its click is wired here.
        AddHandler BtnClear.Click, AddressOf BtnClear_Click
    End Sub

    Private Sub WorxFlow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If _WfId > 0 Then
            Dim sSQL As String
            Dim SqlRdr As SqlDataReader
            ' The visit date is read only for positive ids. gCurrentVisitDate is what GetAlerts
            ' compares visit dates against, so for other ids it keeps its earlier value.
            sSQL = "select visit_date from visits where visit_id = " & gnCurrentVisitId.ToString
            SqlRdr = dbHelper.ExecuteReader(gDBConnection1, Data.CommandType.Text, sSQL)
            If SqlRdr.Read Then
                lblVisitDt.Text = "Visit: " & SqlRdr.GetDateTime(0).ToShortDateString
                gCurrentVisitDate = SqlRdr.GetDateTime(0)
            End If
            SqlRdr.Close()
        End If
        ' Setting SelectedValue selects the workflow and repopulates the tree, and the Next click
        ' then moves to the first item. For -1 and 0 the combo stays on its first row and nothing
        ' is opened.
        If _WfId > 0 Or _WfId < -1 Then
            cmbWorkflows.SelectedValue = _WfId
            WfTreeControl.ExpandAll()
            If WfTreeControl.Nodes.Count > 0 Then
                WfTreeControl.Nodes.Item(0).EnsureVisible()
            End If
            btnNext.PerformClick()
        End If
        ' Ids below -1 lock the workflow choice and hide case editing.
        If _WfId < -1 Then
            cmbWorkflows.Enabled = False
            pbEditCase.Visible = False
        End If
        If gQuixoteDestination = "5" Then
            'if destination is progress notes switch screens
            btnNext.PerformClick()
            ' Each click moves one item on, so four clicks land four items ahead; the flag is
            ' reset so the next opening starts normally.
            btnNext.PerformClick()
            btnNext.PerformClick()
            btnNext.PerformClick()
            gQuixoteDestination = "1" ' reset flag
        End If
        ' Set before alerts open, so any later change of workflow also expands, focuses and
        ' scrolls the tree.
        bLoadComplete = True
        LaunchAlerts()
    End Sub

    Private Sub cmbWorkflows_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWorkflows.SelectedIndexChanged

        ' The index is taken against the filtered DefaultView, which is the list the combo is
        ' bound to, so the row matches the displayed entry even when rows are hidden.
        Dim drView As DataRow = dsWorkFlow.Tables(0).DefaultView.Item(cmbWorkflows.SelectedIndex).Row
        WfTreeControl.Populate(dsWorkFlow, 1, drView)

        If bLoadComplete = True Then
            ' BeginUpdate and EndUpdate wrap the expansion so the tree redraws once rather than
            ' once per node.
            WfTreeControl.BeginUpdate()
            WfTreeControl.ExpandAll()
            WfTreeControl.Focus()
            WfTreeControl.Nodes.Item(0).EnsureVisible()
            WfTreeControl.EndUpdate()
        End If
    End Sub
    ''' <summary>
    ''' Closes and disposes the previous child form, then loads FileReference from the application
    ''' directory. It finds ModuleName ignoring case and creates it through its public parameterless
    ''' constructor. The result must derive from swfrmWfStandard, because it is cast to that type
    ''' and hosted as a non-top-level form filling PnlMain.
    ''' </summary>
    Private Sub WfShowWindow(ByVal FileReference As String, ByVal ModuleName As String, ByVal WfItemId As Integer, ByVal ScreenId As Integer)
        Dim objAssembly As System.Reflection.Assembly
        Dim oFlag As BindingFlags = BindingFlags.Instance Or BindingFlags.Public

        If Not OpenWfWindow Is Nothing Then
            OpenWfWindow.Close()
            OpenWfWindow.Dispose()
        End If

        If Not CurrentWfWindow Is Nothing Then
            'Do this to clear the screen for the next window
            PnlMain.Controls.Clear()
        End If


        Try
            ' If loading fails the exception text is shown and OpenWfWindow is cleared, so the
            ' panel stays empty and the next click has nothing to save.
            objAssembly = System.Reflection.Assembly.LoadFrom(gApplicationExeDirectory & FileReference)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            OpenWfWindow = Nothing
            Exit Sub
        End Try
        ' With throwOnError True, a type name not found in the assembly raises an exception here
        ' instead of returning Nothing.
        CurrentWfWindow = objAssembly.GetType(ModuleName, True, True)
        oView = CurrentWfWindow.InvokeMember(Nothing, oFlag Or BindingFlags.CreateInstance, Nothing, Nothing, Nothing)

        OpenWfWindow = CType(oView, swfrmWfStandard.swfrmWfStandard)
        OpenWfWindow.TopLevel = False
        PnlMain.Controls.Add(OpenWfWindow)
        OpenWfWindow.Dock = DockStyle.Fill
        ' The ZScreenId that the new form's constructor leaves decides the id. When it is 58, the
        ' workflow item id replaces it (for example item 412 gives 412); otherwise the tree's
        ' screen id is used.
        If OpenWfWindow.ZScreenId = 58 Then
            OpenWfWindow.ZScreenId = WfItemId
        Else
            OpenWfWindow.ZScreenId = ScreenId
        End If


        OpenWfWindow.Show()

    End Sub

    ''' <summary>
    ''' Handles a tree selection. Before saving, focus is moved off the last text or ink field so
    ''' its Leave and validation events run first. If Save returns False, the user stays on the
    ''' current screen and the title is unchanged.
    ''' </summary>
    Public Sub WfClicked(ByVal x As workflow.wfdata)

        If Not OpenWfWindow Is Nothing Then
            Try
                'make sure lastcontrol isn't the parent form
                If Not gLastControl Is Nothing Then
                    ' Only text and ink editors are used as the starting point for
                    ' SelectNextControl; any error from moving focus is ignored so the save still
                    ' happens.
                    If TypeOf gLastControl Is TextBox _
                        Or TypeOf gLastControl Is inkcontrols.swInkEdit _
                        Or TypeOf gLastControl Is inkcontrols.swInkEditNumbers _
                        Then

                        OpenWfWindow.SelectNextControl(gLastControl, True, True, True, True)
                    End If
                End If
            Catch ex As Exception
                ' just ignore errors
            End Try

            If Not OpenWfWindow.Save() Then
                Exit Sub
            End If
        End If

        ' going to new screen
        WfShowWindow(x.strAssemblyName, x.strNamespace, x.intWfItemID, x.intScreenID)
        lblWfTitle.Text = x.strName
    End Sub

    ''' <summary>
    ''' Erase Contents: empties the last text or ink field that had focus.
    ''' </summary>
    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A gLastControl of Nothing fails every TypeOf test, so the click then does nothing.
        If TypeOf gLastControl Is TextBox _
            Or TypeOf gLastControl Is inkcontrols.swInkEdit _
            Or TypeOf gLastControl Is inkcontrols.swInkEditNumbers _
            Then
            gLastControl.Text = ""
        End If
    End Sub

    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        WfTreeControl.wfPrevItem()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' Load also triggers this through PerformClick to step into the workflow.
        WfTreeControl.wfNextItem()
    End Sub

    Private Sub btnHideWorkflow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHideWorkflow.Click
        'call current window immediate event - if interest has save event only
        Dim sSQL As String
        Dim reader As SqlDataReader
        Dim bIsComplete As Boolean = False


        ' A failed save cancels the whole close.
        If Not OpenWfWindow Is Nothing Then
            If Not OpenWfWindow.Save() Then Exit Sub
        End If

        ' With "A" the completion prompt is always offered. With "Y" it is offered only when the
        ' visit's note_completed currently reads "N". Any other setting skips it.
        If gAskIfNotesComplete = "A" Then
            bIsComplete = True
        ElseIf gAskIfNotesComplete = "Y" Then
            sSQL = "select note_completed from visits where visit_id = " & gnCurrentVisitId.ToString
            reader = dbHelper.ExecuteReader(gDBConnection1, CommandType.Text, sSQL)
            If reader.Read Then
                If sNullToEmpty(reader.Item(0)) = "N" Then bIsComplete = True
            End If
            reader.Close()
        End If
        ' The prompt appears only for positive workflow ids. Cancel keeps the form open, No stores
        ' 'N', and any other answer stores 'Y'.
        If bIsComplete And _WfId > 0 Then
            'if its treatment process - give user the chance to mark the visit  as complete
            Dim oDialog As New YesNoCancel
            Dim oResponse As DialogResult
            oDialog.StartPosition = FormStartPosition.CenterScreen
            oResponse = oDialog.ShowDialog

            If oResponse = DialogResult.Cancel Then
                Exit Sub
            ElseIf oResponse = DialogResult.No Then
                sSQL = "update visits set note_completed = 'N' " _
                    & "where patient_id = " & gnCurrentPatientId.ToString _
                    & " and visit_id = " & gnCurrentVisitId.ToString
                dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text, sSQL)
            Else
                ' set visit as complete
                sSQL = "update visits set note_completed = 'Y' " _
                    & "where patient_id = " & gnCurrentPatientId.ToString _
                    & " and visit_id = " & gnCurrentVisitId.ToString
                dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text, sSQL)
                If gAutoCheckOut Then
                    ' Checks out every CheckedIn row for the patient, stamped with the database
                    ' server's time.
                    sSQL = " update checked_in set status = 'CheckedOut', checked_out_dt = getdate() " _
                        & " where patient_id = " & gnCurrentPatientId.ToString _
                        & " and status = 'CheckedIn' "
                    dbHelper.ExecuteNonQuery(gDBConnection1, Data.CommandType.Text, sSQL)
                End If

            End If

        End If
        ' Closing runs WorxFlow_Closing, which puts the workflow filter back to positive ids.
        Me.Close()
    End Sub

    Private Sub pbVisitNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbVisitNotes.Click
        Try
            ' Any error opening the notes editor goes to GlobalErrorHandler instead of escaping
            ' the click.
            DisplayNotesEdit(gnCurrentPatientId, 0, gnCurrentVisitId, 100, Me)
        Catch ex As Exception
            GlobalErrorHandler(ex)
        End Try

    End Sub

    Private Sub pbButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbButtonReset.Click
        If Not OpenWfWindow Is Nothing Then
            ' The reset is left entirely to the open screen; with no screen open the button does
            ' nothing.
            If Not OpenWfWindow.ResetForm() Then Exit Sub
        End If
    End Sub

    Private Sub btnDisplaySummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplaySummary.Click
        ' Shown modally, so the workflow waits until the summary is closed.
        Dim oSumm As New melralin.solutions.summary.Summary(gnCurrentPatientId, gnCurrentCaseId, gnCurrentVisitId)
        oSumm.ShowDialog()


    End Sub

    Private Sub pbEditCase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEditCase.Click


        ' Opened non-modally and centred, so the workflow stays usable while the case is edited.
        Dim oForm As New melralin.solutions.chirowrite.patient.PatientCasesEdit(gnCurrentPatientId, gnCurrentCaseId)

        CenterMdiWindow(oForm)
        oForm.Show()

    End Sub

    Private Sub WorxFlow_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Returns the view to the positive-id filter, undoing the unfiltered view the constructor
        ' sets for 0 and ids below -1.
        dsWorkFlow.Tables("workflows").DefaultView.RowFilter = "wf_id > 0"
    End Sub

    ''' <summary>
    ''' Collects the "Visit Started" alerts for the current patient and opens one non-modal
    ''' AlertViewer per id, in query order; intCtr starts at its default of 0.
    ''' </summary>
    Public Sub LaunchAlerts()


        Dim AlertIds As New ArrayList
        GetAlerts(gnCurrentPatientId, AlertIds, 2)
        Dim intCtr As Integer
        If AlertIds.Count > 0 Then
            Do While intCtr < AlertIds.Count
                Dim oForm As New melralin.solutions.chirowrite.patient.AlertViewer(gnCurrentPatientId, CInt(AlertIds.Item(intCtr)), 1)
                oForm.Show()
                intCtr = intCtr + 1
            Loop
        End If


    End Sub
    ''' <summary>
    ''' Show 1 selects "Patient Selected" alerts and any other value selects "Visit Started". Each
    ''' active row is added to AlertIds when its occurs rule matches; rows with an unrecognised rule
    ''' are skipped.
    ''' </summary>
    Private Sub GetAlerts(ByVal PatientId As Integer, ByRef AlertIds As ArrayList, ByVal Show As Integer)

        Dim sSQL As String
        Dim sql2 As String
        Dim Reader As SqlDataReader
        Dim Reader2 As SqlDataReader
        Dim _CounterHits As Double
        Dim _intCntr2 As Integer
        Dim _DateCheck As Boolean
        Dim _Multiples() As String
        Dim _Seperators() As Char = {","c}
        Dim _ShowDesc As String
        Dim _VisitCount As Integer
        Dim _VisitDate As Date

        If Show = 1 Then
            _ShowDesc = "Patient Selected"
        Else
            _ShowDesc = "Visit Started"
        End If

        sSQL = "select alert_id, occurs, counter, start_dt, end_dt, counter_multiple, case_id "
        sSQL += " from patient_alerts "
        sSQL += " where alert_type_id > 0 and patient_id = " & PatientId.ToString & " and status = 'Active' and show_when = '" & _ShowDesc & "'"
        Reader = dbHelper.ExecuteReader(gDBConnection1, CommandType.Text, sSQL)
        Do While Reader.Read
            ' "Next Time" and "Every Time" rows are added without further checks.
            If sNullToEmpty(Reader("occurs")) = "Next Time" Then
                AlertIds.Add(Reader("alert_id"))
            ElseIf sNullToEmpty(Reader("occurs")) = "Every Time" Then
                AlertIds.Add(Reader("alert_id"))
            ElseIf sNullToEmpty(Reader("occurs")) = "Every ? Visits" Then
                ' Counts the patient's visits in the alert's case and finds the latest visit date.
                ' This uses the second connection because Reader is still open on the first.
                sql2 = "select count(*), max(visit_date) from visits where patient_id = " & PatientId.ToString _
                    & " and case_id = " & Reader("case_id").ToString
                Reader2 = dbHelper.ExecuteReader(gDBConnection2, CommandType.Text, sql2)
                Reader2.Read()
                _VisitCount = intNullToEmpty(Reader2(0))
                _VisitDate = dtNullToEmpty(Reader2(1))
                Reader2.Close()
                'this was changed temporarily 3/12/2007 to test a validity complaint issue
                'so that the the alert is being checked not against the visit count, but rather against 
                'the most recent visit date only.  This was causing alerts to display that shouldn't have been there.

                If sNullToEmpty(Reader("counter_multiple")) <> "" Then
                    _intCntr2 = 0
                    ' counter_multiple is a comma list of visit counts. For example, "3, 6, 10"
                    ' with 6 visits matches the trimmed "6", and the alert is added only if that
                    ' latest visit date is the current visit date.
                    _Multiples = sNullToEmpty(Reader("counter_multiple")).Split(_Seperators)
                    Do While _intCntr2 < _Multiples.Length
                        If _Multiples(_intCntr2).Trim = _VisitCount.ToString.Trim Then
                            If _VisitDate = gCurrentVisitDate Then
                                AlertIds.Add(Reader("alert_id"))
                            End If
                        End If
                        _intCntr2 = _intCntr2 + 1
                    Loop
                Else
                    ' Periodic rule: it fires when the visit count is a multiple of counter. With
                    ' counter 4, 8 visits give 8 Mod 4 = 0 and the alert is added, while 9 visits
                    ' give 1 and it is not. Requiring both values to be positive avoids a Mod by
                    ' zero.
                    If _VisitCount > 0 And intNullToEmpty(Reader("counter")) > 0 Then
                        _CounterHits = _VisitCount Mod intNullToEmpty(Reader("counter"))
                        If _CounterHits = 0 Then
                            If _VisitDate = gCurrentVisitDate Then
                                AlertIds.Add(Reader("alert_id"))
                            End If
                        End If
                    End If
                End If

            ElseIf sNullToEmpty(Reader("occurs")) = "After ? Date" Then
                ' An empty start date never fires. Otherwise the alert shows from the start date
                ' onward, comparing against local time and including the boundary.
                If dtNullToEmpty(Reader("start_dt")) <> Nothing Then
                    If DateTime.Now >= dtNullToEmpty(Reader("start_dt")) Then
                        AlertIds.Add(Reader("alert_id"))
                    End If
                End If
            ElseIf sNullToEmpty(Reader("occurs")) = "Between ? Dates" Then
                ' Both bounds are required, and a missing one suppresses the alert. The window
                ' includes both ends, so now equal to either date still shows it.
                _DateCheck = True
                If dtNullToEmpty(Reader("start_dt")) <> Nothing Then
                    If DateTime.Now < dtNullToEmpty(Reader("start_dt")) Then
                        _DateCheck = False
                    End If
                Else
                    _DateCheck = False
                End If
                If dtNullToEmpty(Reader("end_dt")) <> Nothing Then
                    If DateTime.Now > dtNullToEmpty(Reader("end_dt")) Then
                        _DateCheck = False
                    End If
                Else
                    _DateCheck = False
                End If
                If _DateCheck = True Then AlertIds.Add(Reader("alert_id"))
            End If
        Loop
        Reader.Close()


    End Sub

    ''' <summary>
    ''' Two separate confirmations are needed before the open screen is asked to erase its data;
    ''' with no screen open nothing happens.
    ''' </summary>
    Private Sub pbEraseScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEraseScreen.Click
        Dim oResp As DialogResult
        oResp = MessageBox.Show("Are you sure you wish to erase all information from this screen?", "Erase Screen Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        If oResp <> DialogResult.Yes Then Exit Sub
        oResp = MessageBox.Show("You are about to erase all data from this screen including any other tabs on the screen.  Do you wish to continue?", "Erase Screen Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        If oResp <> DialogResult.Yes Then Exit Sub

        If Not OpenWfWindow Is Nothing Then

            If Not OpenWfWindow.FormDataErase() Then
                Exit Sub
            End If

        End If


    End Sub

End Class
