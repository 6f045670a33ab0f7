Imports WorxFlowExample

''' <summary>
''' WorxFlow as the example opens it for John Smith's visit 3 of 15 December 2026.
''' </summary>
Public Class WorxFlowTests
    Inherits Fixture

    ''' <summary>
    ''' The cast holds only while a plain screen such as screen 10 is open.
    ''' </summary>
    Private Shared Function Screen(ByVal Window As WorxFlow) As PlainScreen
        Return CType(Window.OpenWfWindow, PlainScreen)
    End Function

    ''' <summary>
    ''' Reads one control's stored value for visit 3; Query returns Nothing when no row matches.
    ''' </summary>
    Private Shared Function Saved(ByVal ScreenId As Integer, ByVal ControlName As String) As Object
        Return Query("select control_value from screen_data where visit_id = 3 and screen_id = @screen_id and control_name = @control_name",
                     New SqlParameter("@screen_id", ScreenId), New SqlParameter("@control_name", ControlName))
    End Function

    <Fact>
    Public Sub OpeningAWorkflowShowsTheVisitAndItsFirstScreen()
        Dim window As WorxFlow = OpenWorxFlow(1)
        Assert.Equal("Visit: " & New Date(2026, 12, 15).ToShortDateString, window.lblVisitDt.Text)
        Assert.Equal("Subjective", window.lblWfTitle.Text)
        Assert.Equal(10, window.OpenWfWindow.ZScreenId)
        ' The step window is hosted as the first control of PnlMain.
        Assert.Same(window.OpenWfWindow, window.PnlMain.Controls(0))
        Assert.True(window.pbEraseScreen.Visible)
    End Sub

    <Theory>
    <InlineData(0)>
    <InlineData(-1)>
    Public Sub ZeroAndMinusOneWaitForAStep(ByVal WfId As Integer)
        ' Ids 0 and -1 open no screen and leave the workflow picker enabled so a step can be
        ' chosen.
        Dim window As WorxFlow = OpenWorxFlow(WfId)
        Assert.Null(window.OpenWfWindow)
        Assert.True(window.cmbWorkflows.Enabled)
    End Sub

    <Fact>
    Public Sub AnIdBelowMinusOneLocksTheWorkflowAndHidesEditCase()
        ' An id of -2 opens the step titled History with the picker locked and Edit Case hidden.
        Dim window As WorxFlow = OpenWorxFlow(-2)
        Assert.Equal("History", window.lblWfTitle.Text)
        Assert.False(window.cmbWorkflows.Enabled)
        Assert.False(window.pbEditCase.Visible)
    End Sub

    <Fact>
    Public Sub AClosedConnectionIsOpenedAgain()
        ' The shared connection is closed first, so reading the visit date proves WorxFlow reopens
        ' it.
        gDBConnection1.Close()
        Assert.Equal("Visit: " & New Date(2026, 12, 15).ToShortDateString, OpenWorxFlow(1).lblVisitDt.Text)
    End Sub

    <Fact>
    Public Sub DestinationFiveLandsFourStepsOnOnce()
        ' With destination "5" WorxFlow lands on Progress Notes instead of Subjective. The global
        ' is then reset to "1", so the jump happens once.
        gQuixoteDestination = "5"
        Dim window As WorxFlow = OpenWorxFlow(1)
        Assert.Equal("Progress Notes", window.lblWfTitle.Text)
        Assert.Equal("1", gQuixoteDestination)
    End Sub

    <Fact>
    Public Sub EraseScreenIsHiddenUnlessAllowed()
        ' With the flag cleared before opening, the Erase Screen button that is otherwise shown
        ' stays hidden.
        gEraseScreenAllowed = False
        Assert.False(OpenWorxFlow(1).pbEraseScreen.Visible)
    End Sub

    <Fact>
    Public Sub ChoosingAnotherWorkflowFillsTheTreeWithItsSteps()
        Dim window As WorxFlow = OpenWorxFlow(1)
        ' Setting SelectedValue is enough to rebuild the tree: one root named for the workflow,
        ' with its steps as children in order.
        window.cmbWorkflows.SelectedValue = 3
        Assert.Equal("Kiosk Sign-Out", window.WfTreeControl.Nodes(0).Text)
        Assert.Equal(New String() {"Welcome", "Goodbye"}, window.WfTreeControl.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
    End Sub

    <Fact>
    Public Sub NextAndPreviousSaveTheScreenAndShowTheChosenOne()
        Dim window As WorxFlow = OpenWorxFlow(1)
        Screen(window).txtComplaint.Text = "Low back pain"
        Screen(window).chkFollowUp.Checked = True
        ' Next saves the open screen before moving: text is stored as typed and a ticked box as
        ' "1".
        window.btnNext.PerformClick()
        Assert.Equal("Objective", window.lblWfTitle.Text)
        Assert.Equal(11, window.OpenWfWindow.ZScreenId)
        Assert.Equal("Low back pain", Saved(10, "txtComplaint"))
        Assert.Equal("1", Saved(10, "chkFollowUp"))

        ' Previous reloads the stored values, so both fields come back as saved.
        window.btnPrev.PerformClick()
        Assert.Equal("Subjective", window.lblWfTitle.Text)
        Assert.Equal("Low back pain", Screen(window).txtComplaint.Text)
        Assert.True(Screen(window).chkFollowUp.Checked)
    End Sub

    <Fact>
    Public Sub ClickingAStepShowsItAndKeysAnItemScreenByItsItem()
        Dim window As WorxFlow = OpenWorxFlow(1)
        ' Selecting the third step in the tree switches to it without Next, and that step opens as
        ' an ItemScreen with ZScreenId 103.
        window.WfTreeControl.SelectedNode = window.WfTreeControl.Nodes(0).Nodes(2)
        Assert.Equal("Assessment", window.lblWfTitle.Text)
        Assert.IsType(Of ItemScreen)(window.OpenWfWindow)
        Assert.Equal(103, window.OpenWfWindow.ZScreenId)
    End Sub

    <Fact>
    Public Sub AScreenThatCannotBeSavedStaysOpen()
        Dim window As WorxFlow = OpenWorxFlow(1)
        Dim first As Form = window.OpenWfWindow
        Screen(window).txtComplaint.Text = "Saved before"
        Screen(window).inkNotes.Text = "Saved notes"
        ' A successful save first sets the stored values the failed save must leave untouched.
        window.OpenWfWindow.Save()
        Screen(window).txtComplaint.Text = "Changed"
        Screen(window).chkFollowUp.Checked = True
        Screen(window).inkNotes.Text = New String("x"c, 4001)
        Dim message As String = Nothing
        WhenDialog(Sub(dialog)
                       message = dialog.Text
                       dialog.Close()
                   End Sub)
        ' The failing save shows a modal titled Error and the same screen stays open. Nothing from
        ' this attempt is stored, not even the fields that would fit, which is why chkFollowUp is
        ' still "0".
        window.btnNext.PerformClick()
        Assert.Equal("Error", message)
        Assert.Same(first, window.OpenWfWindow)
        Assert.Equal("Subjective", window.lblWfTitle.Text)
        Assert.Equal("Saved before", Saved(10, "txtComplaint"))
        Assert.Equal("0", Saved(10, "chkFollowUp"))
        Assert.Equal("Saved notes", Saved(10, "inkNotes"))
        ' With "N" exit asks nothing, but it still tries to save, fails on the notes and keeps
        ' WorxFlow open.
        gAskIfNotesComplete = "N"
        WhenDialog(Sub(dialog) dialog.Close())
        window.btnHideWorkflow.PerformClick()
        Assert.False(window.IsDisposed)

        ' Reset discards the unsaved edits by reloading what was stored before the failure.
        window.pbButtonReset.PerformClick()
        Assert.Equal("Saved before", Screen(window).txtComplaint.Text)
        Assert.False(Screen(window).chkFollowUp.Checked)
        Assert.Equal("Saved notes", Screen(window).inkNotes.Text)
    End Sub

    <Fact>
    Public Sub ResetReloadsTheSavedValues()
        Dim window As WorxFlow = OpenWorxFlow(1)
        ' Exactly 4000 characters save without error, while the 4001 used elsewhere fail.
        Dim saved As New String("n"c, 4000)
        Screen(window).inkNotes.Text = saved
        window.OpenWfWindow.Save()
        Screen(window).inkNotes.Text = "Changed"
        Screen(window).chkFollowUp.Checked = True
        window.pbButtonReset.PerformClick()
        Assert.Equal(saved, Screen(window).inkNotes.Text)
        ' The box returns unticked because it was unticked when the screen was saved.
        Assert.False(Screen(window).chkFollowUp.Checked)
    End Sub

    <Theory>
    <InlineData("Yes", "")>
    <InlineData("No", "Kept")>
    Public Sub EraseScreenEmptiesEveryTabOnlyAfterBothConfirmations(ByVal SecondAnswer As String, ByVal Expected As String)
        Dim window As WorxFlow = OpenWorxFlow(1)
        Screen(window).txtComplaint.Text = "Kept"
        Screen(window).inkNotes.Text = "Kept"
        window.OpenWfWindow.Save()
        ' Erase asks twice. The callback arms Answer for the second dialog before pressing Yes on
        ' the first, because the second opens while that click is still running.
        WhenDialog(Sub(dialog)
                       Answer(SecondAnswer)
                       ButtonOf(dialog, "Yes").PerformClick()
                   End Sub)
        window.pbEraseScreen.PerformClick()
        Assert.Equal(Expected, Screen(window).txtComplaint.Text)
        Assert.Equal(Expected, Screen(window).inkNotes.Text)
        ' After both confirmations the stored notes row is gone, so Query gives Nothing; after No
        ' the saved text stays.
        Assert.Equal(If(Expected = "", Nothing, Expected), Saved(10, "inkNotes"))
    End Sub

    <Fact>
    Public Sub EraseContentsEmptiesTheLastField()
        Dim window As WorxFlow = OpenWorxFlow(1)
        Screen(window).txtComplaint.Text = "Neck"
        Screen(window).inkNotes.Text = "Ink"
        ' Focus decides the target: BtnClear empties only the field that last had focus.
        Screen(window).txtComplaint.Focus()
        window.BtnClear.PerformClick()
        Assert.Equal("", Screen(window).txtComplaint.Text)
        Assert.Equal("Ink", Screen(window).inkNotes.Text)
    End Sub

    <Fact>
    Public Sub ApplyDefaultsFillsTheScreenDefaults()
        ' This stored row is what Apply Defaults copies into screen 10's complaint box.
        melralin.solutions.[class].dbhelper.dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text,
            "insert into screen_data values (0, 10, 'txtComplaint', 'No complaint')")
        Dim window As WorxFlow = OpenWorxFlow(1)
        window.btnDefaults.PerformClick()
        Assert.Equal("No complaint", Screen(window).txtComplaint.Text)
    End Sub

    <Theory>
    <InlineData("A", 2, "Yes", "Y", "CheckedOut")>
    <InlineData("A", 2, "No", "N", "CheckedIn")>
    <InlineData("Y", 3, "Yes", "Y", "CheckedOut")>
    Public Sub ExitAsksWhetherTheNotesAreComplete(ByVal Ask As String, ByVal VisitId As Integer, ByVal Response As String, ByVal Completed As String, ByVal Status As String)
        ' The question answered Yes sets note_completed to Y and checks the patient out. Answered
        ' No, it sets N and leaves the patient checked in.
        gAskIfNotesComplete = Ask
        gnCurrentVisitId = VisitId
        Dim window As WorxFlow = OpenWorxFlow(1)
        Answer(Response)
        window.btnHideWorkflow.PerformClick()
        Assert.True(window.IsDisposed)
        Assert.Equal(Completed, Query("select note_completed from visits where visit_id = @visit_id", New SqlParameter("@visit_id", VisitId)))
        Assert.Equal(Status, Query("select status from checked_in where patient_id = 1"))
    End Sub

    <Fact>
    Public Sub CancelKeepsWorxFlowOpen()
        Dim window As WorxFlow = OpenWorxFlow(1)
        ' Cancel in the question keeps WorxFlow open and leaves note_completed at N.
        Answer("Cancel")
        window.btnHideWorkflow.PerformClick()
        Assert.False(window.IsDisposed)
        Assert.Equal("N", Query("select note_completed from visits where visit_id = 3"))
    End Sub

    <Theory>
    <InlineData("Y", 2, 1)>
    <InlineData("N", 3, 1)>
    <InlineData("A", 3, 0)>
    Public Sub ExitClosesWithoutAskingOtherwise(ByVal Ask As String, ByVal VisitId As Integer, ByVal WfId As Integer)
        ' Y with visit 2, N, and A with no screen open (id 0) all close without the question.
        gAskIfNotesComplete = Ask
        gnCurrentVisitId = VisitId
        Dim window As WorxFlow = OpenWorxFlow(WfId)
        Dim asked As Boolean = False
        WhenDialog(Sub(dialog)
                       asked = True
                       dialog.Close()
                   End Sub)
        window.btnHideWorkflow.PerformClick()
        Assert.False(asked)
        Assert.True(window.IsDisposed)
        ' In each of these cases exit leaves the workflows view filtered back to wf_id > 0.
        Assert.Equal("wf_id > 0", dsWorkFlow.Tables("workflows").DefaultView.RowFilter)
    End Sub

End Class
