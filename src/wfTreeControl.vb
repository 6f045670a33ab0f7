Imports melralin.solutions.swfunctions

Namespace Global.melralin.solutions.workflow

    ''' <summary>
    ''' A workflow's steps as a tree: a root node with the workflow's name and one child node per
    ''' step. Selecting a step, by hand or with wfNextItem and wfPrevItem, raises WfClicked.
    ''' </summary>
    Public Class wfTreeControl
        Inherits TreeView

        Public Event WfClicked(ByVal x As wfdata)
        ' The steps in seq_no order, one per child node of the root.
        Public WorkflowData() As wfdata = {}
        ' While True, Next and Previous pass over the steps whose strRowType is "O".
        Public gRunningAsKiosk As Boolean

        ''' <summary>
        ''' Fills the tree with the rows of ds.Tables(ItemTable) whose wf_id is WorkflowRow's.
        ''' </summary>
        Public Sub Populate(ByVal ds As DataSet, ByVal ItemTable As Integer, ByVal WorkflowRow As DataRow)
            Dim Rows() As DataRow = ds.Tables(ItemTable).Select("wf_id = " & WorkflowRow("wf_id").ToString, "seq_no")
            Dim Root As TreeNode
            Dim intIndex As Integer

            BeginUpdate()
            Nodes.Clear()
            Root = Nodes.Add(sNullToEmpty(WorkflowRow("name")))
            ReDim WorkflowData(Rows.Length - 1)
            For intIndex = 0 To Rows.Length - 1
                WorkflowData(intIndex) = New wfdata With { _
                    .intWfItemID = intNullToEmpty(Rows(intIndex)("wf_item_id")), _
                    .intScreenID = intNullToEmpty(Rows(intIndex)("screen_id")), _
                    .strName = sNullToEmpty(Rows(intIndex)("name")), _
                    .strAssemblyName = sNullToEmpty(Rows(intIndex)("assembly_name")), _
                    .strNamespace = sNullToEmpty(Rows(intIndex)("module_name")), _
                    .sParams = sNullToEmpty(Rows(intIndex)("params")), _
                    .intCategoryId = intNullToEmpty(Rows(intIndex)("category_id")), _
                    .strRowType = sNullToEmpty(Rows(intIndex)("row_type"))}
                Root.Nodes.Add(WorkflowData(intIndex).strName).Tag = WorkflowData(intIndex)
            Next
            EndUpdate()
        End Sub

        Public Sub wfNextItem()
            SelectStep(1)
        End Sub

        Public Sub wfPrevItem()
            SelectStep(-1)
        End Sub

        ''' <summary>
        ''' Selects the step Direction away from the current one, or the first step when no step is
        ''' current. Past either end nothing changes.
        ''' </summary>
        Private Sub SelectStep(ByVal Direction As Integer)
            Dim intIndex As Integer = -1
            If SelectedNode Is Nothing OrElse Not TypeOf SelectedNode.Tag Is wfdata Then
                Direction = 1
            Else
                intIndex = Array.IndexOf(WorkflowData, SelectedNode.Tag)
            End If
            Do
                intIndex += Direction
                If intIndex < 0 Or intIndex >= WorkflowData.Length Then Exit Sub
            Loop While gRunningAsKiosk And WorkflowData(intIndex).strRowType = "O"
            SelectedNode = Nodes(0).Nodes(intIndex)
            ' A tree without a handle, such as the kiosk's hidden one, raises no AfterSelect.
            If Not IsHandleCreated Then RaiseEvent WfClicked(WorkflowData(intIndex))
        End Sub

        Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            If TypeOf e.Node.Tag Is wfdata Then RaiseEvent WfClicked(CType(e.Node.Tag, wfdata))
        End Sub

    End Class

End Namespace
