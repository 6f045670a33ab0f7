' Runs a full-screen kiosk form that takes a user through a workflow one screen at a time. The
' constructor points shared globals in swglobals at this form's panels, buttons and combo box,
' filters the workflow list and hides the navigation tree. Load then selects the starting workflow
' and presses Next. Each WfClicked saves the current screen and calls WfShowWindow, which loads
' the next screen's type by reflection and embeds it in PnlMain. Prev and Next hand off to the
' tree control, except on screens 1003 and 1010, where Next ends the flow.
Imports System.Reflection
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports Melralin.Solutions
Imports Melralin.Solutions.globals
Imports Melralin.Solutions.workflow

Public Class KioskFlow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This holds the type of the last loaded screen. Once it is set, PnlMain already holds a
    ''' screen, and that screen must be cleared before the next one is added.
    ''' </summary>
    Private CurrentWfWindow As System.Type
    Private oView As Object
    Public OpenWfWindow As Melralin.Solutions.swfrmWfStandard.swfrmWfStandard 'Form to store the instance of the opened screen
    Private _WfId As Integer
    Private _Height As Integer
    Private _Width As Integer
    ''' <summary>
    ''' This stays False through the constructor and Load. Until then, SelectedIndexChanged only
    ''' rebuilds the tree and does not expand, focus or scroll it.
    ''' </summary>
    Private bLoadComplete As Boolean = False
    ''' <summary>
    ''' This holds the screen id of the last clicked item. btnNext_Click reads it to choose between
    ''' ending the flow and advancing.
    ''' </summary>
    Private CurrentScreenId As Integer

    Public Sub New(ByVal WfId As Integer, ByVal FirstName As String, ByVal LastName As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        lblInstructions.Text = "Welcome " & FirstName & " " & LastName
        WfTreeControl.gRunningAsKiosk = True
        ' The header label is exposed through the shared global, so other code holding swglobals
        ' can change the text shown here.
        swglobals.gKioskHeaderMessage = lblInstructions
        'Changes to Frm Menu for Automatically calling a workflow.
        If WfId > 0 Or WfId = -1 Then
            swglobals.dsWorkFlow.Tables("workflows").DefaultView.RowFilter = "wf_id > 0"
        Else
            swglobals.dsWorkFlow.Tables("workflows").DefaultView.RowFilter = ""
        End If
        cmbWorkflows.DataSource = swglobals.dsWorkFlow.Tables("workflows").DefaultView
        cmbWorkflows.DisplayMember = "name"
        cmbWorkflows.ValueMember = "wf_id"
        AddHandler WfTreeControl.WfClicked, AddressOf WfClicked
        WfTreeControl.HideSelection = False
        ' For WfId 2 the shared panel and button globals keep whatever they held before, and
        ' Cancel is hidden further down.
        If WfId <> 2 Then
            swglobals.gWfPnlMain = PnlMain
            swglobals.gWfPnlPrevNext = pnlPrevNext
            swglobals.gWfPnlNavigation = pnlNavigation
            swglobals.gWfSplitter1 = Splitter1
            swglobals.gWfPnlTitle = pnlTitle
            swglobals.gCmbWorkflows = cmbWorkflows
            swglobals.gBtnWfNext = btnNext
            swglobals.gBtnWfPrev = btnPrev
        End If
        PnlMain.Visible = True
        PnlMain.BringToFront()
        _WfId = WfId
        ' The form is sized to the screen that contains the MDI window and placed at 0,0 so that
        ' it covers that screen. Load then removes the border.
        _Height = Screen.GetBounds(swglobals.gMdiWindowHandle).Height
        _Width = Screen.GetBounds(swglobals.gMdiWindowHandle).Width
        Me.Height = _Height
        Me.Width = _Width
        Dim newPoint As New Point
        newPoint.X = 0
        newPoint.Y = 0
        Me.Location = newPoint
        ' The navigation controls are hidden and their panel is collapsed, so the user moves only
        ' with Prev, Next and Cancel.
        cmbWorkflows.Visible = False
        WfTreeControl.Visible = False
        pnlNavigation.Width = 0
        Splitter1.Visible = False
        If Not swglobals.gKioskHeaderImageRight Is Nothing Then
            picLogoRight.Image = swglobals.gKioskHeaderImageRight
        End If
        If Not swglobals.gKioskHeaderImageLeft Is Nothing Then
            picLogoLeft.Image = swglobals.gKioskHeaderImageLeft
        End If
        If WfId = 2 Then
            btnCancel.Visible = False
        End If
    End Sub

    Private Sub KioskFlow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.ControlBox = False
        Me.Dock = DockStyle.Fill

        ' Positive ids and ids below -1 start the flow automatically. Setting SelectedValue
        ' rebuilds the tree through SelectedIndexChanged, and the Next click opens the first item.
        ' For 0 and -1, neither step happens here.
        If _WfId > 0 Or _WfId < -1 Then
            cmbWorkflows.SelectedValue = _WfId
            WfTreeControl.ExpandAll()
            If WfTreeControl.Nodes.Count > 0 Then
                WfTreeControl.Nodes(0).EnsureVisible()
            End If
            btnNext.PerformClick()
        End If
        ' Ids below -1 also lock the combo to the chosen workflow.
        If _WfId < -1 Then
            cmbWorkflows.Enabled = False
        End If
        bLoadComplete = True
    End Sub

    Private Sub cmbWorkflows_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWorkflows.SelectedIndexChanged
        Dim dr As DataRow
        ' The row is found by position in table 0's default view, so the combo index must line up
        ' with that view's rows.
        dr = swglobals.dsWorkFlow.Tables(0).DefaultView.Item(cmbWorkflows.SelectedIndex).Row
        WfTreeControl.Populate(swglobals.dsWorkFlow, 1, dr)
        ' After Load, the tree is also expanded, focused and scrolled to its first node.
        ' BeginUpdate/EndUpdate hold back repainting until all of these steps are done.
        If bLoadComplete Then
            WfTreeControl.BeginUpdate()
            WfTreeControl.ExpandAll()
            WfTreeControl.Focus()
            WfTreeControl.Nodes(0).EnsureVisible()
            WfTreeControl.EndUpdate()
        End If

    End Sub

    ''' <summary>
    ''' Closes and disposes any previous screen, then loads FileReference from the application
    ''' folder. It creates ModuleName through its public parameterless constructor, docks it into
    ''' PnlMain, sets its ZScreenId and adjusts the Prev/Next buttons. If the load fails, the error
    ''' is shown and OpenWfWindow is left Nothing, so the next WfClicked skips the save step.
    ''' </summary>
    Private Sub WfShowWindow(ByVal FileReference As String, ByVal ModuleName As String, ByVal WfItemId As Integer, ByVal ScreenId As Integer)

        Dim bf As System.Reflection.BindingFlags
        Dim asmMyAsm As System.Reflection.Assembly

        bf = BindingFlags.Public Or BindingFlags.Instance


        If Not OpenWfWindow Is Nothing Then 'Clean Up Any Memory Used by a previous opened window
            OpenWfWindow.Close()
            OpenWfWindow.Dispose()
        End If

        pnlNavigation.Width = 0

        If Not CurrentWfWindow Is Nothing Then 'Clear A Previous Instance of a controller to refresh it.
            PnlMain.Controls.Clear()
        End If

        Try
            asmMyAsm = System.Reflection.Assembly.LoadFrom(swglobals.gApplicationExeDirectory & FileReference) 'load the module
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            OpenWfWindow = Nothing
            Exit Sub
        End Try
        ' With throwOnError and ignoreCase set, a missing type throws instead of returning
        ' Nothing, and the name lookup ignores case.
        CurrentWfWindow = asmMyAsm.GetType(ModuleName, True, True)  'Get a Type object for the class (make sure to supply proper namespace

        oView = CurrentWfWindow.InvokeMember(Nothing, bf Or BindingFlags.CreateInstance, Nothing, Nothing, Nothing) 'create a form instance
        ' Assigning the Object converts it to swfrmWfStandard, so the loaded type must derive from
        ' that form.
        OpenWfWindow = oView

        ' A Form must have TopLevel set to False before it can be added as a child of a panel.
        OpenWfWindow.TopLevel = False
        PnlMain.Controls.Add(OpenWfWindow)
        OpenWfWindow.Dock = DockStyle.Fill

        ' If the screen's own ZScreenId is 58 after construction, it takes the item id instead.
        ' For example, WfItemId 12 and ScreenId 58 give 12. Otherwise the passed ScreenId wins.
        If OpenWfWindow.ZScreenId = 58 Then
            OpenWfWindow.ZScreenId = WfItemId
        Else
            OpenWfWindow.ZScreenId = ScreenId
        End If

        ' Both button checks use the value just assigned, so a screen that started at 58 is judged
        ' by its item id.
        If OpenWfWindow.ZScreenId = 1000 Then
            btnPrev.Visible = False
        Else
            btnPrev.Visible = True
        End If
        ' If It is the last screen.
        If OpenWfWindow.ZScreenId = 1003 Then
            btnNext.Text = "Finish"
        Else
            btnNext.Text = "Next"
        End If

        OpenWfWindow.Show()

    End Sub
    ''' <summary>
    ''' Handles every tree navigation. While a screen is open, it first moves focus from the last
    ''' edited text or ink control to the next control. If the screen sets KioskFlowUpdate, it
    ''' rebuilds the outcome rows. If Save returns False, it stops, and the current screen stays in
    ''' place.
    ''' </summary>
    Public Sub WfClicked(ByVal x As Melralin.Solutions.workflow.wfdata)
        If Not OpenWfWindow Is Nothing Then
            ' Any exception from moving focus is swallowed, so the outcome and save steps still
            ' run.
            Try
                If Not swglobals.gLastControl Is Nothing Then
                    If TypeOf swglobals.gLastControl Is TextBox Or TypeOf swglobals.gLastControl Is inkcontrols.swInkEdit Or TypeOf swglobals.gLastControl Is inkcontrols.swInkEditNumbers Then
                        OpenWfWindow.SelectNextControl(swglobals.gLastControl, True, True, True, True)
                    End If
                End If
            Catch ex As Exception

            End Try
            If OpenWfWindow.KioskFlowUpdate = True Then
                UpdateOutcomes()
            End If
            If Not OpenWfWindow.Save Then
                Exit Sub
            End If
        End If

        'Fiddle With Form Load to Set Nav Variables
        swglobals.gTempString1 = x.sParams
        ' These globals are set before WfShowWindow creates the screen, so they already hold this
        ' item's values while that screen is constructed and loaded.
        swglobals.gTempString2 = x.strName

        ' If It is the last screen.
        If x.intScreenID = 1003 Then
            btnNext.Text = "Finish"
        End If

        'Code Added to check if this is the cancel Worksheet.
        CurrentScreenId = x.intScreenID


        ' CurrentScreenId is recorded before the load. If the assembly fails to load, btnNext
        ' still acts on the clicked item's id.
        WfShowWindow(x.strAssemblyName, x.strNamespace, x.intWfItemID, x.intScreenID)


    End Sub

    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        WfTreeControl.wfPrevItem()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' On 1003 or 1010, the open screen is saved first, and a failed save keeps the form open.
        ' The owner is captured before Close, and on 1010 that owner is closed as well. On every
        ' other screen, the tree advances.
        If CurrentScreenId = 1003 Or CurrentScreenId = 1010 Then
            'Code Added to Make Sure the Form pops up first
            If Not OpenWfWindow Is Nothing Then
                If Not OpenWfWindow.Save() Then Exit Sub
            End If
            Dim frmOwner As Form = Me.Owner
            Me.Close()
            If CurrentScreenId = 1010 Then
                frmOwner.Close()
            End If
        Else
            WfTreeControl.wfNextItem()
        End If
    End Sub

    Private Sub btnHideWorkflow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sqlStatement As String
        Dim VisitInProcess As Boolean

        VisitInProcess = False
        If Not OpenWfWindow Is Nothing Then
            OpenWfWindow.Save()

        End If

        If VisitInProcess And _WfId > 0 Then
            Dim YesNoCancel As New YesNoCancel
            Dim result As DialogResult
            YesNoCancel.StartPosition = FormStartPosition.CenterScreen
            result = YesNoCancel.ShowDialog()
            If result = DialogResult.Cancel Then
                Exit Sub
            ElseIf result = DialogResult.No Then
                sqlStatement = "update visits set note_completed = 'N' where patient_id = " & _
                    swglobals.gnCurrentPatientId.ToString & " and visit_id = " & swglobals.gnCurrentVisitId.ToString
                Melralin.Solutions.[class].dbhelper.dbHelper.ExecuteNonQuery(swglobals.gDBConnection1, Data.CommandType.Text, sqlStatement)
            Else
                sqlStatement = "update visits set note_completed = 'Y' where patient_id = " & _
                    swglobals.gnCurrentPatientId.ToString & " and visit_id = " & swglobals.gnCurrentVisitId.ToString
                Melralin.Solutions.[class].dbhelper.dbHelper.ExecuteNonQuery(swglobals.gDBConnection1, Data.CommandType.Text, sqlStatement)
            End If


        End If
        Me.Close()

    End Sub

    ''' <summary>
    ''' Restores the shared row filter that the constructor may have cleared, so later users of
    ''' dsWorkFlow see wf_id &gt; 0 again.
    ''' </summary>
    Private Sub KioskFlow_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        swglobals.dsWorkFlow.Tables("workflows").DefaultView.RowFilter = "wf_id > 0"
    End Sub

    ''' <summary>
    ''' After confirmation, the form closes without calling Save on the open screen.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If MessageBox.Show("Are you sure you wish to cancel entering information for today's visit?", _
        "Cancel Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Looks at each workflow item with a negative category id. If gKioskOutcomeToRun contains that
    ''' id, the item's row type becomes "D"; otherwise it becomes "O". Items with category ids of 0
    ''' or more are left unchanged. For example, with gKioskOutcomeToRun holding -3, ids -3, -5 and
    ''' 4 give "D", "O" and no change.
    ''' </summary>
    Private Sub UpdateOutcomes()
        Dim intIndex As Integer

        For intIndex = 0 To WfTreeControl.WorkflowData.Length - 1
            If WfTreeControl.WorkflowData(intIndex).intCategoryId < 0 Then
                If swglobals.gKioskOutcomeToRun.Contains(WfTreeControl.WorkflowData(intIndex).intCategoryId) Then
                    WfTreeControl.WorkflowData(intIndex).strRowType = "D"

                Else
                    WfTreeControl.WorkflowData(intIndex).strRowType = "O"

                End If

            End If

        Next

    End Sub
End Class
