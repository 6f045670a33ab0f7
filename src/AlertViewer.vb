Imports System.Data.SqlClient
Imports melralin.solutions.globals
Imports melralin.solutions.swfunctions
Imports melralin.solutions.[class].dbhelper

Namespace Global.melralin.solutions.chirowrite.patient

    ''' <summary>
    ''' Shows the text of one of the patient's alerts.
    ''' </summary>
    Public Class AlertViewer

        ''' <summary>
        ''' Both ids must match, so an alert id that belongs to another patient reads no row and
        ''' txtAlert keeps the text the designer gave it.
        ''' </summary>
        Public Sub New(ByVal PatientId As Integer, ByVal AlertId As Integer, ByVal Mode As Integer)
            MyBase.New()
            InitializeComponent()
            Dim Reader As SqlDataReader = dbHelper.ExecuteReader(gDBConnection1, CommandType.Text, _
                "select alert_text from patient_alerts where alert_id = @alert_id and patient_id = @patient_id", _
                New SqlParameter("@alert_id", AlertId), New SqlParameter("@patient_id", PatientId))
            ' Only the first row is shown, and a NULL alert_text shows as an empty box through
            ' sNullToEmpty.
            If Reader.Read Then txtAlert.Text = sNullToEmpty(Reader(0))
            ' Closed at once because every form here shares gDBConnection1, and without MARS a
            ' connection with an open reader takes no other command.
            Reader.Close()
        End Sub

        Private Sub pbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbClose.Click
            Me.Close()
        End Sub

    End Class

End Namespace
