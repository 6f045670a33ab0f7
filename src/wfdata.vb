Namespace Global.melralin.solutions.workflow

    ''' <summary>
    ''' One step of a workflow: a row of workflow_items.
    ''' </summary>
    Public Class wfdata
        Public intWfItemID As Integer
        Public intScreenID As Integer
        Public strName As String
        ' The file of the screen's assembly, in the application directory.
        Public strAssemblyName As String
        ' The screen's namespace-qualified type name.
        Public strNamespace As String
        Public sParams As String
        ' Negative for a kiosk outcome step.
        Public intCategoryId As Integer
        ' "O" marks a step that the kiosk passes over.
        Public strRowType As String
    End Class

End Namespace
