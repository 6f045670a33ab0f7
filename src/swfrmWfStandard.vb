Imports System.Data.SqlClient
Imports melralin.solutions.globals
Imports melralin.solutions.swfunctions
Imports melralin.solutions.[class].dbhelper

Namespace Global.melralin.solutions.swfrmWfStandard

    ''' <summary>
    ''' Base of every workflow screen. What is entered in its input controls (text boxes and check
    ''' boxes, by Name, on every tab) is kept in screen_data under the current visit and ZScreenId.
    ''' The rows saved under visit 0 are the screen's defaults.
    ''' </summary>
    Public Class swfrmWfStandard
        Inherits Form

        ' A screen whose constructor sets 58 is keyed by its workflow item id.
        Public Property ZScreenId As Integer
        ' Set by a kiosk screen whose answers choose the outcome steps.
        Public Property KioskFlowUpdate As Boolean

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            For Each oControl As Control In InputControls(Me)
                AddHandler oControl.Enter, AddressOf InputControl_Enter
            Next
            If Not gApplyDefaultsButton Is Nothing Then AddHandler gApplyDefaultsButton.Click, AddressOf ApplyDefaults
            FillControls(gnCurrentVisitId)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing And Not gApplyDefaultsButton Is Nothing Then RemoveHandler gApplyDefaultsButton.Click, AddressOf ApplyDefaults
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Replaces the visit's saved rows for this screen with what its controls hold, all of them or none.
        ''' </summary>
        Public Function Save() As Boolean
            Try
                dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text, "begin transaction")
                DeleteSavedRows()
                For Each oControl As Control In InputControls(Me)
                    dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text, _
                        "insert into screen_data (visit_id, screen_id, control_name, control_value) values (@visit_id, @screen_id, @control_name, @control_value)", _
                        New SqlParameter("@visit_id", gnCurrentVisitId), New SqlParameter("@screen_id", ZScreenId), _
                        New SqlParameter("@control_name", oControl.Name), New SqlParameter("@control_value", ControlValue(oControl)))
                Next
                dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text, "commit transaction")
                Return True
            Catch ex As Exception
                dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text, "rollback transaction")
                GlobalErrorHandler(ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Cancels the changes: the controls show the saved values again.
        ''' </summary>
        Public Function ResetForm() As Boolean
            ClearControls()
            FillControls(gnCurrentVisitId)
            Return True
        End Function

        ''' <summary>
        ''' Erases all information from this screen, including any other tabs, and its saved rows.
        ''' </summary>
        Public Function FormDataErase() As Boolean
            Try
                ClearControls()
                DeleteSavedRows()
                Return True
            Catch ex As Exception
                GlobalErrorHandler(ex)
                Return False
            End Try
        End Function

        Private Sub ApplyDefaults(ByVal sender As Object, ByVal e As EventArgs)
            FillControls(0)
        End Sub

        Private Sub InputControl_Enter(ByVal sender As Object, ByVal e As EventArgs)
            gLastControl = CType(sender, Control)
        End Sub

        Private Sub DeleteSavedRows()
            dbHelper.ExecuteNonQuery(gDBConnection1, CommandType.Text, _
                "delete from screen_data where visit_id = @visit_id and screen_id = @screen_id", KeyParameters(gnCurrentVisitId))
        End Sub

        Private Function KeyParameters(ByVal VisitId As Integer) As SqlParameter()
            Return New SqlParameter() {New SqlParameter("@visit_id", VisitId), New SqlParameter("@screen_id", ZScreenId)}
        End Function

        Private Sub FillControls(ByVal VisitId As Integer)
            Dim Reader As SqlDataReader = dbHelper.ExecuteReader(gDBConnection1, CommandType.Text, _
                "select control_name, control_value from screen_data where visit_id = @visit_id and screen_id = @screen_id", KeyParameters(VisitId))
            Do While Reader.Read
                For Each oControl As Control In Controls.Find(sNullToEmpty(Reader(0)), True)
                    If TypeOf oControl Is CheckBox Then
                        CType(oControl, CheckBox).Checked = (sNullToEmpty(Reader(1)) = "1")
                    ElseIf TypeOf oControl Is TextBoxBase Then
                        oControl.Text = sNullToEmpty(Reader(1))
                    End If
                Next
            Loop
            Reader.Close()
        End Sub

        Private Sub ClearControls()
            For Each oControl As Control In InputControls(Me)
                If TypeOf oControl Is CheckBox Then
                    CType(oControl, CheckBox).Checked = False
                Else
                    oControl.Text = ""
                End If
            Next
        End Sub

        Private Shared Function ControlValue(ByVal oControl As Control) As String
            If TypeOf oControl Is CheckBox Then Return If(CType(oControl, CheckBox).Checked, "1", "0")
            Return oControl.Text
        End Function

        Private Shared Function InputControls(ByVal Parent As Control) As List(Of Control)
            Dim Found As New List(Of Control)
            For Each oControl As Control In Parent.Controls
                If TypeOf oControl Is TextBoxBase Or TypeOf oControl Is CheckBox Then Found.Add(oControl)
                Found.AddRange(InputControls(oControl))
            Next
            Return Found
        End Function

    End Class

End Namespace
