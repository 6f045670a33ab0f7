Imports System.Configuration
Imports System.Data.SqlClient
Imports melralin.solutions.globals
Imports melralin.solutions.worxflow
Imports melralin.solutions.[class].dbhelper

''' <summary>
''' Plays the main program: opens the connections, loads the workflows, sets the globals for a
''' visit, then opens WorxFlow in its MDI main window, or the patient kiosk owned by it.
''' Usage: WorxFlowExample patientId caseId visitId wfId [kiosk]
''' </summary>
Public Module Program

    <STAThread()> _
    Public Sub Main(ByVal args() As String)
        Dim main As Form = StartMainWindow(CInt(args(0)), CInt(args(1)), CInt(args(2)))
        OpenWorkflow(main, CInt(args(3)), args.Length > 4 AndAlso args(4) = "kiosk")
        Application.Run(main)
    End Sub

    ''' <summary>
    ''' Connects, loads dsWorkFlow, sets the globals from App.config and shows the main window.
    ''' </summary>
    Public Function StartMainWindow(ByVal PatientId As Integer, ByVal CaseId As Integer, ByVal VisitId As Integer) As Form
        Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(GetType(Program).Assembly.Location)
        Dim settings As KeyValueConfigurationCollection = config.AppSettings.Settings
        Dim connectionString As String = config.ConnectionStrings.ConnectionStrings("worxflow").ConnectionString

        gDBConnection1 = New SqlConnection(connectionString)
        gDBConnection1.Open()
        gDBConnection2 = New SqlConnection(connectionString)
        gDBConnection2.Open()
        ' "workflows" first, "workflow_items" second: WorxFlow reads them as tables 0 and 1.
        dsWorkFlow = New DataSet
        Call New SqlDataAdapter("select wf_id, name from workflows order by wf_id", gDBConnection1).Fill(dsWorkFlow, "workflows")
        Call New SqlDataAdapter("select * from workflow_items", gDBConnection1).Fill(dsWorkFlow, "workflow_items")

        gnCurrentPatientId = PatientId
        gnCurrentCaseId = CaseId
        gnCurrentVisitId = VisitId
        gApplicationExeDirectory = IO.Path.GetDirectoryName(GetType(Program).Assembly.Location) & IO.Path.DirectorySeparatorChar
        gAskIfNotesComplete = settings("AskIfNotesComplete").Value
        gAutoCheckOut = CBool(settings("AutoCheckOut").Value)
        gEraseScreenAllowed = CBool(settings("EraseScreenAllowed").Value)
        gDualTreatmentAreas = CBool(settings("DualTreatmentAreas").Value)
        gQuixoteDestination = settings("QuixoteDestination").Value

        Dim main As New Form
        main.IsMdiContainer = True
        main.Text = "WorxFlow example"
        main.Bounds = Screen.PrimaryScreen.WorkingArea
        main.Show()
        gMdiWindowHandle = main
        gMdiClientWindowHandle = main.Controls.OfType(Of MdiClient)().First()
        Return main
    End Function

    ''' <summary>
    ''' Opens workflow WfId for the current patient: WorxFlow as an MDI child of main, or the
    ''' kiosk owned by main.
    ''' </summary>
    Public Function OpenWorkflow(ByVal main As Form, ByVal WfId As Integer, ByVal Kiosk As Boolean) As Form
        Dim window As Form
        If Kiosk Then
            Dim reader As SqlDataReader = dbHelper.ExecuteReader(gDBConnection1, CommandType.Text, _
                "select first_name, last_name from patients where patient_id = @patient_id", New SqlParameter("@patient_id", gnCurrentPatientId))
            reader.Read()
            window = New KioskFlow(WfId, reader.GetString(0), reader.GetString(1))
            reader.Close()
            window.Show(main)
        Else
            window = New WorxFlow(WfId)
            window.MdiParent = main
            window.Show()
        End If
        Return window
    End Function

End Module
