Imports WorxFlowExample

''' <summary>
''' The patient kiosk as the example opens it for John Smith, owned by the main window.
''' </summary>
Public Class KioskFlowTests
    Inherits Fixture

    ''' <summary>
    ''' Workflow 3 opens the kiosk sized to the screen that holds the main window. It hides the
    ''' workflow tree and picker and starts on screen 1000 with Previous hidden. It also puts its
    ''' own panel into the shared gWfPnlMain.
    ''' </summary>
    <Fact>
    Public Sub OpeningGreetsThePatientFullScreenOnTheFirstScreen()
        Dim kiosk As KioskFlow = OpenKiosk(3)
        Assert.Equal("Welcome John Smith", kiosk.lblInstructions.Text)
        Assert.False(kiosk.WfTreeControl.Visible)
        Assert.False(kiosk.cmbWorkflows.Visible)
        Assert.Equal(Screen.GetBounds(Main).Size, kiosk.Size)
        Assert.Equal(1000, kiosk.OpenWfWindow.ZScreenId)
        Assert.False(kiosk.btnPrev.Visible)
        Assert.True(kiosk.btnCancel.Visible)
        Assert.Same(kiosk.PnlMain, gWfPnlMain)
    End Sub

    <Fact>
    Public Sub WorkflowTwoHidesCancelAndLeavesTheSharedPanels()
        ' gWfPnlMain is cleared first so that the Null check can show workflow 2 never sets it,
        ' unlike workflow 3 above.
        gWfPnlMain = Nothing
        Dim kiosk As KioskFlow = OpenKiosk(2)
        Assert.False(kiosk.btnCancel.Visible)
        Assert.Null(gWfPnlMain)
    End Sub

    <Fact>
    Public Sub NextAndPreviousMoveThroughTheSteps()
        ' In workflow 2, Next from the greeting lands on a KioskScreen, and Previous returns to
        ' screen 1000 and hides itself again.
        Dim kiosk As KioskFlow = OpenKiosk(2)
        kiosk.btnNext.PerformClick()
        Assert.IsType(Of KioskScreen)(kiosk.OpenWfWindow)
        Assert.True(kiosk.btnPrev.Visible)
        kiosk.btnPrev.PerformClick()
        Assert.Equal(1000, kiosk.OpenWfWindow.ZScreenId)
        Assert.False(kiosk.btnPrev.Visible)
    End Sub

    ''' <summary>
    ''' The check box named Choice on the first KioskScreen decides which outcome step follows
    ''' Medical History. The empty name matches no box, so no outcome step runs and Thank You
    ''' follows Medical History directly.
    ''' </summary>
    <Theory>
    <InlineData("chkBack", "Back Pain Questionnaire")>
    <InlineData("chkNeck", "Neck Disability Index")>
    <InlineData("", "Thank You")>
    Public Sub OnlyTheChosenOutcomeStepsRun(ByVal Choice As String, ByVal NextStep As String)
        Dim kiosk As KioskFlow = OpenKiosk(2)
        kiosk.btnNext.PerformClick()
        For Each box As CheckBox In kiosk.OpenWfWindow.Controls.OfType(Of CheckBox)().Where(Function(b) b.Name = Choice)
            box.Checked = True
        Next
        kiosk.btnNext.PerformClick()
        ' gTempString2 is read here as the title of the step now shown.
        Assert.Equal("Medical History", gTempString2)
        kiosk.btnNext.PerformClick()
        Assert.Equal(NextStep, gTempString2)
        kiosk.btnNext.PerformClick()
        Assert.Equal("Thank You", gTempString2)
        Assert.Equal("Finish", kiosk.btnNext.Text)
        kiosk.btnPrev.PerformClick()
        ' Previous from Thank You goes back to the outcome step that ran, or to Medical History
        ' when none was chosen, so a skipped step is skipped going back as well.
        Assert.Equal(If(Choice = "", "Medical History", NextStep), gTempString2)
    End Sub

    <Fact>
    Public Sub FinishSavesTheLastScreenAndClosesTheKiosk()
        Dim kiosk As KioskFlow = OpenKiosk(2)
        kiosk.btnNext.PerformClick()
        kiosk.btnNext.PerformClick()
        kiosk.btnNext.PerformClick()
        ' Notes of 4001 characters make the save fail. The error dialog is closed from inside its
        ' modal loop, and the kiosk must stay open.
        CType(kiosk.OpenWfWindow, PlainScreen).inkNotes.Text = New String("x"c, 4001)
        WhenDialog(Sub(dialog) dialog.Close())
        kiosk.btnNext.PerformClick()
        Assert.False(kiosk.IsDisposed)
        ' Once the notes are emptied the save succeeds, so Finish disposes the kiosk but not the
        ' main window that owns it, and the complaint is stored under screen 1003.
        CType(kiosk.OpenWfWindow, PlainScreen).inkNotes.Text = ""
        CType(kiosk.OpenWfWindow, PlainScreen).txtComplaint.Text = "Thanks"
        kiosk.btnNext.PerformClick()
        Assert.True(kiosk.IsDisposed)
        Assert.False(Main.IsDisposed)
        Assert.Equal("Thanks", Query("select control_value from screen_data where screen_id = 1003 and control_name = 'txtComplaint'"))
    End Sub

    <Fact>
    Public Sub NextOnScreen1010ClosesTheMainWindowToo()
        ' Under workflow 3, a single Next reaches screen 1010, and Next there disposes both the
        ' kiosk and the main window.
        Dim kiosk As KioskFlow = OpenKiosk(3)
        kiosk.btnNext.PerformClick()
        Assert.Equal(1010, kiosk.OpenWfWindow.ZScreenId)
        kiosk.btnNext.PerformClick()
        Assert.True(kiosk.IsDisposed)
        Assert.True(Main.IsDisposed)
    End Sub

    <Theory>
    <InlineData("Yes", True)>
    <InlineData("No", False)>
    Public Sub CancelAsksFirst(ByVal Response As String, ByVal Closed As Boolean)
        Dim kiosk As KioskFlow = OpenKiosk(3)
        ' Answer is armed before the click because the confirmation is modal. PerformClick blocks
        ' until that dialog closes, and the fixture's timer presses the button from inside its
        ' loop.
        Answer(Response)
        kiosk.btnCancel.PerformClick()
        Assert.Equal(Closed, kiosk.IsDisposed)
    End Sub

End Class
