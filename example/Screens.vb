Imports melralin.solutions.globals
Imports melralin.solutions.swfrmWfStandard

' The workflow screens that the sample data names; WorxFlow and KioskFlow load them from this
' assembly by reflection.

''' <summary>
''' A plain screen: a complaint, a follow-up check box and, on a second tab, ink notes.
''' </summary>
Public Class PlainScreen
    Inherits swfrmWfStandard
    Friend txtComplaint As New TextBox
    Friend chkFollowUp As New CheckBox
    Friend inkNotes As New inkcontrols.swInkEdit

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        Dim tabs As New TabControl
        tabs.Dock = DockStyle.Fill
        tabs.TabPages.Add("Complaint")
        tabs.TabPages.Add("Notes")
        txtComplaint.Name = "txtComplaint"
        txtComplaint.SetBounds(10, 10, 400, 20)
        chkFollowUp.Name = "chkFollowUp"
        chkFollowUp.Text = "Follow up"
        chkFollowUp.SetBounds(10, 40, 200, 20)
        inkNotes.Name = "inkNotes"
        inkNotes.SetBounds(10, 10, 400, 200)
        tabs.TabPages(0).Controls.Add(txtComplaint)
        tabs.TabPages(0).Controls.Add(chkFollowUp)
        tabs.TabPages(1).Controls.Add(inkNotes)
        Controls.Add(tabs)
    End Sub
End Class

''' <summary>
''' A screen keyed by its workflow item id rather than its screen id.
''' </summary>
Public Class ItemScreen
    Inherits PlainScreen

    Public Sub New()
        ZScreenId = 58
    End Sub
End Class

''' <summary>
''' The kiosk screen whose check boxes choose the outcome steps: each box's Tag is the category
''' id of the outcome step that it runs.
''' </summary>
Public Class KioskScreen
    Inherits swfrmWfStandard
    Friend chkNeck As New CheckBox
    Friend chkBack As New CheckBox

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        KioskFlowUpdate = True
        AddOutcome(chkNeck, "chkNeck", "Neck pain", -1, 10)
        AddOutcome(chkBack, "chkBack", "Back pain", -2, 40)
    End Sub

    Private Sub AddOutcome(ByVal box As CheckBox, ByVal name As String, ByVal text As String, ByVal categoryId As Integer, ByVal top As Integer)
        box.Name = name
        box.Text = text
        box.Tag = categoryId
        box.SetBounds(10, top, 300, 24)
        AddHandler box.CheckedChanged, AddressOf Outcome_CheckedChanged
        Controls.Add(box)
    End Sub

    Private Sub Outcome_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim box As CheckBox = CType(sender, CheckBox)
        gKioskOutcomeToRun.Remove(box.Tag)
        If box.Checked Then gKioskOutcomeToRun.Add(box.Tag)
    End Sub
End Class
