Imports System.Data.SqlClient
Imports melralin.solutions.swWindowControls

Namespace Global.melralin.solutions.globals

    ''' <summary>
    ''' State shared by the whole program: the connections, the current patient, case and visit,
    ''' the settings the main program reads, and the workflow window's panels and buttons.
    ''' </summary>
    Public Module swglobals
        Public gDBConnection1 As SqlConnection
        Public gDBConnection2 As SqlConnection
        Public dsWorkFlow As DataSet
        Public gnCurrentPatientId As Integer
        Public gnCurrentCaseId As Integer
        Public gnCurrentVisitId As Integer
        Public gCurrentVisitDate As Date
        Public gMdiWindowHandle As Form
        Public gMdiClientWindowHandle As Control
        ' Ends with a path separator: screen assembly names are appended to it.
        Public gApplicationExeDirectory As String
        Public gAskIfNotesComplete As String
        Public gAutoCheckOut As Boolean
        Public gEraseScreenAllowed As Boolean
        Public gDualTreatmentAreas As Boolean
        Public gQuixoteDestination As String
        Public gLastControl As Control
        Public gTempString1 As String
        Public gTempString2 As String
        Public gKioskOutcomeToRun As New ArrayList
        Public gKioskHeaderMessage As Label
        Public gKioskHeaderImageLeft As Image
        Public gKioskHeaderImageRight As Image
        Public gApplyDefaultsButton As Button
        Public gWfPnlMain As swPanel
        Public gWfPnlPrevNext As swPanel
        Public gWfPnlNavigation As swPanel
        Public gWfPnlTitle As swPanel
        Public gWfSplitter1 As Splitter
        Public gCmbWorkflows As ComboBox
        Public gBtnWfNext As Button
        Public gBtnWfPrev As Button
    End Module

End Namespace
