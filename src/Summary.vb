Imports System.Data.SqlClient
Imports melralin.solutions.globals
Imports melralin.solutions.swfunctions
Imports melralin.solutions.[class].dbhelper

Namespace Global.melralin.solutions.summary

    ''' <summary>
    ''' The patient's name, the case's description and a line per visit of the case with whether
    ''' its notes are complete; the current visit is marked with "*".
    ''' </summary>
    Public Class Summary

        Public Sub New(ByVal PatientId As Integer, ByVal CaseId As Integer, ByVal VisitId As Integer)
            MyBase.New()
            InitializeComponent()
            Dim Reader As SqlDataReader
            ' The three reads run one after another on the shared gDBConnection1, and each reader
            ' is closed before the next command, since without MARS the connection takes no second
            ' command while a reader is open.
            Reader = dbHelper.ExecuteReader(gDBConnection1, CommandType.Text, _
                "select first_name, last_name from patients where patient_id = @patient_id", New SqlParameter("@patient_id", PatientId))
            If Reader.Read Then lblPatient.Text = sNullToEmpty(Reader(0)) & " " & sNullToEmpty(Reader(1))
            Reader.Close()
            ' The case is read by case id alone, unlike PatientCasesEdit, so its description shows
            ' even when the case is not PatientId's.
            Reader = dbHelper.ExecuteReader(gDBConnection1, CommandType.Text, _
                "select description from cases where case_id = @case_id", New SqlParameter("@case_id", CaseId))
            If Reader.Read Then lblCase.Text = sNullToEmpty(Reader(0))
            Reader.Close()
            ' Ordering by visit_date makes the list read oldest visit first.
            Reader = dbHelper.ExecuteReader(gDBConnection1, CommandType.Text, _
                "select visit_id, visit_date, note_completed from visits where case_id = @case_id order by visit_date", _
                New SqlParameter("@case_id", CaseId))
            Do While Reader.Read
                ' If VisitId is 12, the row for visit 12 with note_completed "Y" shows as "* ",
                ' its short date, then "   Notes complete: Yes". Any other value, NULL included,
                ' shows No, and the two-space prefix keeps the unmarked lines aligned. A NULL date
                ' shows as Date's default value.
                lstVisits.Items.Add(If(intNullToEmpty(Reader(0)) = VisitId, "* ", "  ") _
                    & dtNullToEmpty(Reader(1)).ToShortDateString _
                    & "   Notes complete: " & If(sNullToEmpty(Reader(2)) = "Y", "Yes", "No"))
            Loop
            Reader.Close()
        End Sub

    End Class

End Namespace
