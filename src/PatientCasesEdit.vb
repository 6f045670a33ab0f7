Imports System.Data.SqlClient
Imports melralin.solutions.globals
Imports melralin.solutions.swfunctions
Imports melralin.solutions.[class].dbhelper

Namespace Global.melralin.solutions.chirowrite.patient

    ''' <summary>
    ''' Edits the description of one of the patient's cases. Save stores it and closes; Cancel
    ''' closes.
    ''' </summary>
    Public Class PatientCasesEdit
        ''' <summary>
        ''' Kept from the constructor so that Save writes back to the same case it read, keyed by
        ''' both ids.
        ''' </summary>
        Private _PatientId As Integer
        Private _CaseId As Integer

        Public Sub New(ByVal PatientId As Integer, ByVal CaseId As Integer)
            MyBase.New()
            InitializeComponent()
            _PatientId = PatientId
            _CaseId = CaseId
            ' Because the patient id is required too, a case id that belongs to another patient
            ' reads no row and the box keeps its designer text.
            Dim Reader As SqlDataReader = dbHelper.ExecuteReader(gDBConnection1, CommandType.Text, _
                "select description from cases where case_id = @case_id and patient_id = @patient_id", _
                New SqlParameter("@case_id", CaseId), New SqlParameter("@patient_id", PatientId))
            If Reader.Read Then txtDescription.Text = sNullToEmpty(Reader(0))
            Reader.Close()
        End Sub

        Private Sub pbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbSave.Click
            ' The same pair of ids limits the update. If the case is not this patient's, no row
            ' changes and the form still closes whatever the row count is.
            dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text, _
                "update cases set description = @description where case_id = @case_id and patient_id = @patient_id", _
                New SqlParameter("@description", txtDescription.Text), New SqlParameter("@case_id", _CaseId), _
                New SqlParameter("@patient_id", _PatientId))
            Me.Close()
        End Sub

        Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
            Me.Close()
        End Sub

    End Class

End Namespace
