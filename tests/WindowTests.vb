Imports melralin.solutions.chirowrite.patient
Imports melralin.solutions.summary
Imports melralin.solutions.swfunctions

''' <summary>
''' The windows of the rest of the program that WorxFlow's buttons open.
''' </summary>
Public Class WindowTests
    Inherits Fixture

    Private Shared Function Note() As Object
        Return Query("select note_text from visit_notes where visit_id = 3 and note_type = 100")
    End Function

    ' Types Text into the visit notes that WorxFlow opens and presses Button; returns the note shown.
    Private Function EditNote(ByVal Window As WorxFlow, ByVal Text As String, ByVal Button As String) As String
        ' shown is captured in the callback before the text is replaced, so it holds the note as
        ' NotesEdit loaded it.
        Dim shown As String = Nothing
        WhenDialog(Sub(dialog)
                       Dim notes As NotesEdit = CType(dialog, NotesEdit)
                       shown = notes.txtNote.Text
                       notes.txtNote.Text = Text
                       ButtonOf(notes, Button).PerformClick()
                   End Sub)
        ' The click blocks inside the modal NotesEdit until the callback presses Button, so
        ' EditNote returns only after the dialog has closed.
        Window.pbVisitNotes.PerformClick()
        Return shown
    End Function

    <Fact>
    Public Sub VisitNotesStoresTheNoteAndCancelStoresNothing()
        Dim window As WorxFlow = OpenWorxFlow(1)
        ' The first edit finds no note yet. OK stores the text as the type-100 note of visit 3,
        ' the next edit shows it, and Cancel leaves the stored note unchanged.
        Assert.Equal("", EditNote(window, "Improving", "OK"))
        Assert.Equal("Improving", Note())
        Assert.Equal("Improving", EditNote(window, "Much improved", "OK"))
        Assert.Equal("Much improved", EditNote(window, "Discarded", "Cancel"))
        Assert.Equal("Much improved", Note())
    End Sub

    <Fact>
    Public Sub DisplaySummaryShowsThePatientCaseAndVisits()
        Dim window As WorxFlow = OpenWorxFlow(1)
        Dim summary As Summary = Nothing
        Dim visits As String() = Nothing
        ' Summary is modal, so its list is copied inside the callback before pbClose closes it.
        ' The labels are read afterwards from the kept reference.
        WhenDialog(Sub(dialog)
                       summary = CType(dialog, Summary)
                       visits = summary.lstVisits.Items.Cast(Of String)().ToArray()
                       summary.pbClose.PerformClick()
                   End Sub)
        window.btnDisplaySummary.PerformClick()
        Assert.Equal("John Smith", summary.lblPatient.Text)
        Assert.Equal("Low back pain after lifting", summary.lblCase.Text)
        ' Visits are listed oldest first, each as a marker, a date and the notes-complete flag.
        ' The asterisk falls on the visit the fixture opened.
        Assert.Equal(New String() {
            "  " & New Date(2026, 12, 1).ToShortDateString & "   Notes complete: Yes",
            "  " & New Date(2026, 12, 8).ToShortDateString & "   Notes complete: Yes",
            "* " & New Date(2026, 12, 15).ToShortDateString & "   Notes complete: No"}, visits)
    End Sub

    <Theory>
    <InlineData("Save", "Lumbar strain")>
    <InlineData("Cancel", "Low back pain after lifting")>
    Public Sub EditCaseStoresTheDescriptionOnSave(ByVal Button As String, ByVal Expected As String)
        Dim window As WorxFlow = OpenWorxFlow(1)
        ' PatientCasesEdit opens as an MDI child of the main window rather than modally, so the
        ' click returns at once and the form can be found in OpenForms.
        window.pbEditCase.PerformClick()
        Dim edit As PatientCasesEdit = Application.OpenForms.OfType(Of PatientCasesEdit)().Single()
        Assert.Same(Main, edit.MdiParent)
        Assert.Equal("Low back pain after lifting", edit.txtDescription.Text)
        edit.txtDescription.Text = "Lumbar strain"
        ButtonOf(edit, Button).PerformClick()
        ' Save and Cancel both dispose the form, but only Save writes the edited description to
        ' the cases row.
        Assert.True(edit.IsDisposed)
        Assert.Equal(Expected, Query("select description from cases where case_id = 1"))
    End Sub

End Class
