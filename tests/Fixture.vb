Imports melralin.solutions.[class].dbhelper

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the example's main window on freshly loaded sample data, as the program starts, for
''' visit 3 of John Smith's case 1; afterwards closes every window it left open.
''' </summary>
Public MustInherit Class Fixture
    Implements IDisposable

    Protected ReadOnly Main As Form
    Private ReadOnly Timers As New List(Of Timer)

    Protected Sub New()
        Main = WorxFlowExample.Program.StartMainWindow(1, 1, 3)
        dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text, IO.File.ReadAllText(gApplicationExeDirectory & "sample.sql"))
        gKioskOutcomeToRun.Clear()
    End Sub

    Protected Function OpenWorxFlow(ByVal WfId As Integer) As WorxFlow
        Return CType(WorxFlowExample.Program.OpenWorkflow(Main, WfId, False), WorxFlow)
    End Function

    Protected Function OpenKiosk(ByVal WfId As Integer) As KioskFlow
        Return CType(WorxFlowExample.Program.OpenWorkflow(Main, WfId, True), KioskFlow)
    End Function

    ''' <summary>
    ''' Hands the next modal dialog to Answer, from inside its modal loop.
    ''' </summary>
    Protected Sub WhenDialog(ByVal Answer As Action(Of Form))
        Dim timer As New Timer
        timer.Interval = 50
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   Answer(dialog)
                               End Sub
        Timers.Add(timer)
        timer.Start()
    End Sub

    ''' <summary>
    ''' Answers the next modal dialog with the button whose text starts with Text.
    ''' </summary>
    Protected Sub Answer(ByVal Text As String)
        WhenDialog(Sub(dialog) ButtonOf(dialog, Text).PerformClick())
    End Sub

    Protected Shared Function ButtonOf(ByVal Parent As Control, ByVal Text As String) As Button
        Return Buttons(Parent).First(Function(b) b.Text.Replace("&", "").Trim().StartsWith(Text))
    End Function

    Private Shared Function Buttons(ByVal Parent As Control) As IEnumerable(Of Button)
        Return Parent.Controls.OfType(Of Button)().Concat(Parent.Controls.Cast(Of Control)().SelectMany(AddressOf Buttons))
    End Function

    Protected Shared Function Query(ByVal Sql As String, ByVal ParamArray Parameters() As SqlParameter) As Object
        Dim reader As SqlDataReader = dbHelper.ExecuteReader(gDBConnection1, CommandType.Text, Sql, Parameters)
        Dim value As Object = If(reader.Read(), reader(0), Nothing)
        reader.Close()
        Return value
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Timers.ForEach(Sub(t) t.Dispose())
        For Each window As Form In Application.OpenForms.Cast(Of Form)().ToList()
            window.Dispose()
        Next
        gDBConnection1.Close()
        gDBConnection2.Close()
    End Sub

End Class
