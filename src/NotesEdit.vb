Imports System.Data.SqlClient
Imports melralin.solutions.globals
Imports melralin.solutions.[class].dbhelper

Namespace Global.melralin.solutions.swfunctions

    ''' <summary>
    ''' The visit's note of one type in a multi-line box: OK saves it, Cancel discards the changes.
    ''' </summary>
    Public Class NotesEdit
        ''' <summary>
        ''' The four ids are kept so that NoteParameters can rebuild the key when OK is pressed;
        ''' patient and case are written only by the insert.
        ''' </summary>
        Private _PatientId As Integer
        Private _CaseId As Integer
        Private _VisitId As Integer
        Private _NoteType As Integer

        Public Sub New(ByVal PatientId As Integer, ByVal CaseId As Integer, ByVal VisitId As Integer, ByVal NoteType As Integer)
            MyBase.New()
            InitializeComponent()
            _PatientId = PatientId
            _CaseId = CaseId
            _VisitId = VisitId
            _NoteType = NoteType
            ' The note is keyed by visit and note type alone.
            Dim Reader As SqlDataReader = dbHelper.ExecuteReader(gDBConnection1, CommandType.Text, _
                "select note_text from visit_notes where visit_id = @visit_id and note_type = @note_type", NoteParameters())
            If Reader.Read Then txtNote.Text = sNullToEmpty(Reader(0))
            Reader.Close()
        End Sub

        ''' <summary>
        ''' A fresh array is built on each call because a SqlParameter can sit in only one command's
        ''' collection at a time. txtNote.Text is read when the call is made, so in the constructor
        ''' it still holds the designer text, not the saved note.
        ''' </summary>
        Private Function NoteParameters() As SqlParameter()
            Return New SqlParameter() {New SqlParameter("@visit_id", _VisitId), New SqlParameter("@note_type", _NoteType), _
                New SqlParameter("@patient_id", _PatientId), New SqlParameter("@case_id", _CaseId), _
                New SqlParameter("@note_text", txtNote.Text)}
        End Function

        Private Sub pbOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbOK.Click
            ' Update first: zero rows affected means the visit has no note of this type yet, so
            ' the same values are inserted. For example, the first OK on a new visit updates 0
            ' rows and inserts one, and a second OK updates that row (1) and inserts nothing.
            If dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text, _
                "update visit_notes set note_text = @note_text where visit_id = @visit_id and note_type = @note_type", NoteParameters()) = 0 Then
                dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text, _
                    "insert into visit_notes (visit_id, note_type, patient_id, case_id, note_text) values (@visit_id, @note_type, @patient_id, @case_id, @note_text)", _
                    NoteParameters())
            End If
        End Sub

    End Class

End Namespace
