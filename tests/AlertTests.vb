Imports melralin.solutions.chirowrite.patient

''' <summary>
''' The alerts that WorxFlow launches when it opens on a visit: one viewer per alert due.
''' </summary>
Public Class AlertTests
    Inherits Fixture

    Private Function ShownAlerts() As String()
        Return Application.OpenForms.OfType(Of AlertViewer)().Select(Function(v) v.txtAlert.Text).OrderBy(Function(t) t).ToArray()
    End Function

    <Fact>
    Public Sub OpeningTheLatestVisitShowsEachAlertThatIsDue()
        OpenWorxFlow(1)
        ' Not shown: every second visit (three visits), a start date to come, a between without
        ' an end, a between in the past, and the inactive, patient-selected, typeless and other
        ' patient's alerts.
        Assert.Equal(New String() {"Allergic to latex", "Ask about the x-ray results", "Insurance renewed this year",
                                   "Progress report at visits 1, 3 and 12", "Re-examine every third visit",
                                   "Winter exercise plan"}, ShownAlerts())
    End Sub

    <Fact>
    Public Sub VisitCountAlertsNeedTheCaseLatestVisit()
        gnCurrentVisitId = 2
        OpenWorxFlow(1)
        Assert.Equal(New String() {"Allergic to latex", "Ask about the x-ray results", "Insurance renewed this year",
                                   "Winter exercise plan"}, ShownAlerts())
    End Sub

    <Fact>
    Public Sub DateAlertsShowFromTheirStartToTheirEnd()
        Dim justNow As Date = Date.Now.AddSeconds(-2)
        InsertAlert(20, "After ? Date", justNow, Nothing, "From just now")
        InsertAlert(21, "Between ? Dates", Date.Now.AddDays(-1), Date.Now.AddMinutes(1), "Until a minute from now")
        InsertAlert(22, "Between ? Dates", Date.Now.AddMinutes(1), Date.Now.AddDays(1), "From a minute from now")
        OpenWorxFlow(1)
        Assert.Contains("From just now", ShownAlerts())
        Assert.Contains("Until a minute from now", ShownAlerts())
        Assert.DoesNotContain("From a minute from now", ShownAlerts())
    End Sub

    Private Shared Sub InsertAlert(ByVal AlertId As Integer, ByVal Occurs As String, ByVal StartDate As Date, ByVal EndDate As Date?, ByVal Text As String)
        melralin.solutions.[class].dbhelper.dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text,
            "insert into patient_alerts values (@id, 1, 1, 1, 'Active', 'Visit Started', @occurs, 0, '', @start_dt, @end_dt, @text)",
            New SqlParameter("@id", AlertId), New SqlParameter("@occurs", Occurs), New SqlParameter("@start_dt", StartDate),
            New SqlParameter("@end_dt", If(EndDate.HasValue, CObj(EndDate.Value), DBNull.Value)), New SqlParameter("@text", Text))
    End Sub

End Class
