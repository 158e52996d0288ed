''' <summary>
''' The candidate's references: the text columns of its CandidateRefs row (keyed by the contact id),
''' edited in the window's data object and saved with the window. A candidate without one gets it
''' on OK.
''' </summary>
Public Class ContactRefs
    Inherits ContactEdit

    Public Sub New(ByVal Id As String)
        MyBase.New(CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent))
        Text = "References"
        Dim refs As DataTable = DataSource.GetDataSet.Tables("CandidateRefs")
        Row = refs.Rows.Find(Id)
        If Row Is Nothing Then
            Row = refs.NewRow
            Row(0) = Id
        End If
        ShowFields((From column As DataColumn In refs.Columns Skip 1 Select column.ColumnName).ToArray)
    End Sub

    Protected Overrides Function Accepted() As Boolean
        If Row.RowState = DataRowState.Detached Then Row.Table.Rows.Add(Row)
        Return MyBase.Accepted()
    End Function
End Class
