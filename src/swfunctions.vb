Imports melralin.solutions.globals

Namespace Global.melralin.solutions.swfunctions

    Public Module swfunctions

        Public Function sNullToEmpty(ByVal Value As Object) As String
            If Value Is Nothing OrElse IsDBNull(Value) Then Return ""
            Return CStr(Value)
        End Function

        Public Function intNullToEmpty(ByVal Value As Object) As Integer
            If Value Is Nothing OrElse IsDBNull(Value) Then Return 0
            Return CInt(Value)
        End Function

        Public Function dtNullToEmpty(ByVal Value As Object) As Date
            If Value Is Nothing OrElse IsDBNull(Value) Then Return Nothing
            Return CDate(Value)
        End Function

        Public Sub GlobalErrorHandler(ByVal ex As Exception)
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        ''' <summary>
        ''' Makes the form an MDI child of the main window, centred in its client area.
        ''' </summary>
        Public Sub CenterMdiWindow(ByVal oForm As Form)
            oForm.MdiParent = gMdiWindowHandle
            oForm.StartPosition = FormStartPosition.Manual
            oForm.Location = New Point(Math.Max(0, (gMdiClientWindowHandle.ClientSize.Width - oForm.Width) \ 2), _
                Math.Max(0, (gMdiClientWindowHandle.ClientSize.Height - oForm.Height) \ 2))
        End Sub

        ''' <summary>
        ''' Edits the visit's note of NoteType in a dialog owned by Owner; OK saves it.
        ''' </summary>
        Public Sub DisplayNotesEdit(ByVal PatientId As Integer, ByVal CaseId As Integer, ByVal VisitId As Integer, ByVal NoteType As Integer, ByVal Owner As Form)
            Dim oForm As New NotesEdit(PatientId, CaseId, VisitId, NoteType)
            oForm.ShowDialog(Owner)
            oForm.Dispose()
        End Sub

    End Module

End Namespace
